''' <summary>
''' Declares a table object over three-field records: dBatchDate, lBatch and sDelBBF. Each of its
''' two keys is a single field, with key 0 on dBatchDate and key 1 on lBatch. sDelBBF belongs to
''' neither key, so no declared search filters on it. Each key has a numbered Search sub, a named
''' twin with the same parameter, and a PopulateKey sub that takes no arguments.
''' </summary>
Public Interface IClearedBatchTable

    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sDelBBF() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IClearedBatchTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal dBatchDate As Integer)
    Sub SearchByBatchDate(ByVal dBatchDate As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' Every Find function takes an optional btrLock, defaulting to btrLock.None, and returns only
    ''' a Boolean; GetLastError is the member that gives back an Integer code.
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
    Function InsertFromSimilarTable(ByVal Table As MTWCLR) As Boolean
    Function Zap() As Boolean

End Interface
