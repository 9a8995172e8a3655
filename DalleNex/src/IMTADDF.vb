''' <summary>
''' Declares table access for a record of two String codes and a Single percentage. Its only key
''' combines SLCode and PCode. The rest follows the shared Open, Close, Find, Insert, Update and Zap
''' pattern, and Clone returns IMTADDF.
''' </summary>
Public Interface IMTADDF
    Property sSLCode As String
    Property sPCode As String
    ''' <summary>
    ''' sngDiscPer is a Single, not a Decimal.
    ''' </summary>
    Property sngDiscPer As Single
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTADDF
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(sSLCode As String, sPCode As String)
    ''' <summary>
    ''' Key 0 orders by SLCode then PCode. Both parameters are Strings, so swapped arguments compile
    ''' and search on the wrong values.
    ''' </summary>
    Sub SearchBySLCodePCode(sSLCode As String, sPCode As String)
    Sub PopulateKey0()
    ''Find Methods
    Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''Insert, Update And Delete
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Requires a concrete MTADDF instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTADDF) As Boolean
    Function Zap() As Boolean
End Interface
