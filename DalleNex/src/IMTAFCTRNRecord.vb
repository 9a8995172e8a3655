''' <summary>
''' Mirrors ICurrencyTransactionTable's thirteen fields with the same names and types, including the
''' indexed cEuroAmt and cBaseAmt, plus Clone.
''' </summary>
Public Interface IMTAFCTRNRecord
    Property lBatch() As Integer
    Property dDate() As Integer
    Property sLedger() As String
    Property sCode() As String
    Property sSrcCode() As String
    Property dblSrcRate() As Double
    Property dblEuroRate() As Double
    Property cEuroAmt(x As Integer) As Decimal
    Property sTriangulated() As String
    Property sBaseCode() As String
    Property cBaseAmt(x As Integer) As Decimal
    Property sLocked() As String
    Property sNotes() As String

    Function Clone() As IMTAFCTRNRecord
End Interface
