''' <summary>
''' Declares a table object over ten-field records: the current record's values are read and written
''' through properties, alongside members to open, close, count, reindex, search, find and write.
''' Each of its three keys has a numbered Search sub, a named twin with the same parameters, and a
''' PopulateKey sub that takes no arguments. The Find functions take only a lock type, so any key
''' they use comes from state the object holds, which the Search subs set from their arguments.
''' </summary>
Public Interface ICashFlowTable

    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sIO() As String
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sSource() As String
    Property sCode() As String
    Property cAmt() As Decimal
    Property sDesc() As String
    Property sWho() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As ICashFlowTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 runs lNLAcct, then sNLDept, then dBatchDate, and SearchByNLAcctNLDeptBatchDate takes
    ''' the same three values in the same order.
    ''' </summary>
    Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer)
    Sub SearchByNLAcctNLDeptBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Keys 1 and 2 both start with sIO; key 1 follows it with lNLAcct and sNLDept, and key 2 with
    ''' sSource alone.
    ''' </summary>
    Sub SearchByKey1(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub SearchByIONLAcctNLDept(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sIO As String, ByVal sSource As String)
    Sub SearchByIOSource(ByVal sIO As String, ByVal sSource As String)
    Sub PopulateKey2()
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete MTWFLOW type, not ICashFlowTable or IMTWFLOWRecord.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTWFLOW) As Boolean
    Function Zap() As Boolean

End Interface
