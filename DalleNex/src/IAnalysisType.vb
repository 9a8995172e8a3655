''' <summary>
''' Declares the contract for an analysis-type table object whose only data field is sType,
''' alongside file handling, keyed search, record navigation and write operations. Key values go in
''' through SearchByKey0 or its twin SearchByType, which share one parameter list. No Find method
''' takes a key value, so the Find methods can only work from object state that those searches set.
''' Each Find method takes an optional LockType that defaults to btrLock.None.
''' </summary>
Public Interface IAnalysisType

    ' Fields
    Property sType() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IAnalysisType
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. If FileName, OpenMode and TrxID are left out, OpenMode falls back
    ''' to btrOpen.Normal and TrxID to TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal sType As String)
    Sub SearchByType(ByVal sType As String)
    Sub PopulateKey0()

    ' Methods
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ' Methods
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As AnalysisTypeTable) As Boolean
    Function Zap() As Boolean

End Interface
