''' <summary>
''' Carries the same six fields as IMTASPTOP, with no file or key members, and Clone returns this
''' record type.
''' </summary>
Public Interface IMTASPTOPRecord

    ' Fields
    Property sSlsPCode() As String
    Property cYTDSales() As Decimal
    Property cYTDMargin() As Decimal
    Property cLifetimeSales() As Decimal
    Property cLifetimeMargin() As Decimal
    Property sUnused() As String

    Function Clone() As IMTASPTOPRecord

End Interface
