''' <summary>
''' Carries the same eleven row properties as IMTAIR35P without any table, key or find members, so a
''' row can be held apart from an open table; Clone returns another IMTAIR35PRecord.
''' </summary>
Public Interface IMTAIR35PRecord

    Property sCurrent As String
    Property lTaxYear As Integer
    Property iPeriod As Short
    Property sType As String
    Property dDate As Integer
    Property lPmtBatch As Integer
    Property iPmtAllocLine As Short
    Property lTrxBatch As Integer
    Property lSubmitYear As Integer
    Property cPmtAmt As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cDiscAmt As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Function Clone() As IMTAIR35PRecord

End Interface
