''' <summary>
''' Declares table access for a record holding an Integer NamID, an Integer-typed active date and a
''' String status. Its one key combines NamID and active date. Field properties sit beside the
''' shared Open, Close, Find, Insert, Update and Zap members, and Clone returns IMTACISTS.
''' </summary>
Public Interface IMTACISTS
    Property lNamID As Integer
    Property dActiveDate As Integer
    Property sStatus As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISTS
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(lNamID As Integer, dActiveDate As Integer)
    ''' <summary>
    ''' Key 0 is composite, NamID first and active date second. Both are Integers, so swapped
    ''' arguments compile without complaint and search on the wrong values.
    ''' </summary>
    Sub SearchByNamIDActiveDate(lNamID As Integer, dActiveDate As Integer)
    ''' <summary>
    ''' PopulateKey0 takes no parameters, unlike the two SearchBy methods above it.
    ''' </summary>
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
    ''' Requires a concrete MTACISTS instance as the source table.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACISTS) As Boolean
    Function Zap() As Boolean
End Interface
