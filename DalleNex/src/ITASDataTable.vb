''' <summary>
''' Represents methods and properties that are required
''' for table operation
''' </summary>
Public Interface ITASDataTable

    Function GetLastError() As Integer
    ''' <summary>
    ''' CRC is a read-only property here but a function in IMTWPRINT, IMTWSLIN, IMTWTRAD and
    ''' IReconcileTable. Those interfaces declare every other member below with the same signature.
    ''' </summary>
    ReadOnly Property CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Open, Clone and the search methods are not part of this contract, so a caller holding only
    ''' ITASDataTable cannot open the table or set a key through it.
    ''' </summary>
    Function Close() As Boolean

    '*** Find Methods for Data Tables not Related to Btrieve ***
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    '*** Data Maintenance ***
    Function Update() As Boolean
    Function Insert() As Boolean
    Function Zap() As Boolean

End Interface
