''' <summary>
''' Declares a table object over four-field records: lBatch, dBatchDate, sSlsp and sCustCode. Its
''' only key runs sSlsp, then sCustCode, then dBatchDate, so lBatch is not part of it even though it
''' is declared first. SearchByKey0 and SearchBySlspCustCodeBatchDate take those three values in
''' that order, and PopulateKey0 takes none. Reads go through the Find functions, and writes go
''' through Update, Insert, InsertFromSimilarTable and Zap.
''' </summary>
Public Interface ISalespersonBatchTable

    Property lBatch() As Integer
    Property dBatchDate() As Integer
    Property sSlsp() As String
    Property sCustCode() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As ISalespersonBatchTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; FileName, OpenMode and TrxID have defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
    Sub SearchBySlspCustCodeBatchDate(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Each Find function takes an optional btrLock, with btrLock.None as the default.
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
    ''' Takes the concrete MILANIX242 class, not an interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MILANIX242) As Boolean
    Function Zap() As Boolean

End Interface
