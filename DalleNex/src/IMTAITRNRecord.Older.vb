''' <summary>
''' Holds the thirteen IMTAITRN row values apart from any table, with matching names and types,
''' including the Currency-marshalled balance and interest amount. Clone returns another
''' IMTAITRNRecord, and no key, find or write members are declared.
''' </summary>
Public Interface IMTAITRNRecord

    Property lBatch As Integer
    Property dCalcDate As Integer
    Property XXXsInvNum As String
    Property dInvDate As Integer
    Property lInvBatch As Integer
    Property cInvOSBal As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property sngInterestRate As Single
    Property cInterestAmt As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property dDateFrom As Integer
    Property dDateTo As Integer
    Property iNoDays As Short
    Property iLinum As Short
    Property sTrxRef As String
    Function Clone() As IMTAITRNRecord

End Interface
