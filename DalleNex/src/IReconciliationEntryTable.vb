''' <summary>
''' Declares a table object over nine-field records: lBatch, dBatchDate, sCode, sSource, sInvNum,
''' sDesc, cAmt, sReconRef and sReconciled. Its only key is sReconRef, so SearchByKey0 and its twin
''' SearchByReconRef take just that one String, and PopulateKey0 takes none. Fields such as lBatch
''' and dBatchDate appear in no key here. The Find functions take only an optional lock type,
''' defaulting to btrLock.None.
''' </summary>
Public Interface IReconciliationEntryTable

    Property lBatch() As Integer
    Property dBatchDate() As Integer
    Property sCode() As String
    Property sSource() As String
    Property sInvNum() As String
    Property sDesc() As String
    Property cAmt() As Decimal
    Property sReconRef() As String
    Property sReconciled() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IReconciliationEntryTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sReconRef As String)
    Sub SearchByReconRef(ByVal sReconRef As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' The Find and write members return only a Boolean, while GetLastError, CRC, Count and Length
    ''' return an Integer.
    ''' </summary>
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
    ''' Takes the concrete MILANIX441 class, not an interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MILANIX441) As Boolean
    Function Zap() As Boolean

End Interface
