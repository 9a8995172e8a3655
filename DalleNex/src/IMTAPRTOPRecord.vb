Option Strict On

''' <summary>
''' Field-only view of a top product row. Quantities are Single and values are Decimal, matching the
''' key types in IMTAPRTOP.
''' </summary>
Public Interface IMTAPRTOPRecord

    '***
    '*     Interface:        IMTAPRTOPRecord
    '*     FileName:         MTAPRTOP
    '*     Description:      Top Product Sales
    '***

    '*** PR Code
    Property sPRCode() As String

    '*** YTD QTY
    Property sngYTDQty() As Single

    '*** YTD Value
    Property cYTDValue() As Decimal

    '*** Lifetime Qty
    Property sngLifetimeQty() As Single

    '*** Lifetime Value
    Property cLifetimeValue() As Decimal

    '*** Unused
    Property sUnused() As String

    '** End of Fields. **

    Function Clone() As IMTAPRTOPRecord

End Interface
