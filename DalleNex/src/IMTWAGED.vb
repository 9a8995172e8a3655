''' <summary>
''' Declares a table object over three-field records (sUserCode, lBatch and cRemBal) with the usual
''' open, search, find and write members. Key 0 is lBatch alone, and key 1 puts sUserCode before
''' lBatch. cRemBal is in neither key. Each key has a numbered Search sub, a named twin with
''' identical parameters, and a PopulateKey sub with none.
''' </summary>
Public Interface IMTWAGED

    Property sUserCode() As String
    Property lBatch() As Integer
    Property cRemBal() As Decimal
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTWAGED
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0 and SearchByBatch share one signature, and SearchByKey1 and
    ''' SearchByUserCodeBatch share another.
    ''' </summary>
    Sub SearchByKey0(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sUserCode As String, ByVal lBatch As Integer)
    Sub SearchByUserCodeBatch(ByVal sUserCode As String, ByVal lBatch As Integer)
    Sub PopulateKey1()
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
    ''' Takes the concrete MTWAGED type, not IMTWAGED or IMTWAGEDRecord.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTWAGED) As Boolean
    Function Zap() As Boolean

End Interface
