''' <summary>
''' Holds the same nine fields as IMTATAG, including the Integer dClosedDate. Clone is its only
''' method, and it has no file or key access.
''' </summary>
Public Interface IMTATAGRecord

    ' Fields
    Property sTagCode() As String
    Property sDescription() As String
    Property sByteAlign() As String
    Property cNETIn() As Decimal
    Property cNETOut() As Decimal
    Property cVatIn() As Decimal
    Property cVatOut() As Decimal
    Property dClosedDate() As Integer
    Property sClosed() As String

    Function Clone() As IMTATAGRecord

End Interface
