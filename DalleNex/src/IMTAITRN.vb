''' <summary>
''' Declares the contract for a table object whose row carries invoice fields, an interest rate and
''' amount, a date range with a day count, plus batch, line number and transaction reference. Three
''' keys are declared: key 0 on lBatch and iLinum, key 1 on lInvBatch alone, and key 2 on dCalcDate
''' followed by the key 0 fields. Each key has a numbered SearchByKey sub, a named twin and a
''' PopulateKey sub. The Find functions take only an optional lock defaulting to btrLock.None and
''' work from the key state those subs leave.
''' </summary>
Public Interface IMTAITRN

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
    ''' <summary>
    ''' iNoDays is a Short, so a day count above 32767 cannot be stored in it.
    ''' </summary>
    Property iNoDays As Short
    Property iLinum As Short
    Property sTrxRef As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAITRN
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0( ByVal lBatch As Integer,  ByVal iLinum As Short)
    Sub SearchByBatchLinum( ByVal lBatch As Integer,  ByVal iLinum As Short)
    Sub PopulateKey0()
    Sub SearchByKey1( ByVal lInvBatch As Integer)
    Sub SearchByInvBatch( ByVal lInvBatch As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 repeats lBatch and iLinum after dCalcDate, so within one dCalcDate the remaining key
    ''' parts are the same pair that forms key 0.
    ''' </summary>
    Sub SearchByKey2( ByVal dCalcDate As Integer,  ByVal lBatch As Integer,  ByVal iLinum As Short)
    Sub SearchByCalcDateBatchLinum( ByVal dCalcDate As Integer,  ByVal lBatch As Integer,  ByVal iLinum As Short)
    Sub PopulateKey2()

    Function FindExact( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLessOrEqual( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLessThan( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLast( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindPrevious( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindNext( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindFirst( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindNearest( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable( ByVal Table As MTAITRN) As Boolean
    Function Zap() As Boolean

End Interface
