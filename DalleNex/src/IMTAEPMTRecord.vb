''' <summary>
''' Holds the same fifteen fields as IPaymentTable's properties in the same order, with Amount where
''' IPaymentTable has cAmt, and adds only Clone.
''' </summary>
Public Interface IMTAEPMTRecord
    Property lBatch() As Integer
    Property dPmtDate() As Integer
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sStatus() As String
    Property Amount() As Decimal
    Property sCode() As String
    Property sByteAlign() As String
    Property dSentOn() As Integer
    Property sSentBy() As String
    Property sOnHold() As String
    Property dOnHoldOn() As Integer
    Property dCreatedOn() As Integer
    Property sOnHoldBy() As String
    Property sCreatedBy() As String

    Function Clone() As IMTAEPMTRecord
End Interface
