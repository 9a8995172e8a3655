''' <summary>
''' Declares table access for a record with an Integer scheme ID, a scheme name, a two-index Integer
''' grid and two strings. It defines two keys, one on ID and one on name. The remaining members
''' follow the shared table pattern, and Clone returns IMTACSCH.
''' </summary>
Public Interface IMTACSCH
    Property lSchemeID As Integer
    Property sSchemeName As String
    ''' <summary>
    ''' lEvenColour takes two Integer indices, x and y, and each pair addresses one Integer value.
    ''' The declaration sets no bounds on the indices.
    ''' </summary>
    Property lEvenColour(ByVal x As Integer, ByVal y As Integer) As Integer
    Property sSystemScheme As String
    Property sUnused As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACSCH
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(lSchemeID As Integer)
    ''' <summary>
    ''' Key 0 is lSchemeID alone.
    ''' </summary>
    Sub SearchBySchemeID(lSchemeID As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(sSchemeName As String)
    ''' <summary>
    ''' Key 1 lets a scheme be found by its String name instead of its ID.
    ''' </summary>
    Sub SearchBySchemeName(sSchemeName As String)
    Sub PopulateKey1()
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
    ''' Requires a concrete MTACSCH instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACSCH) As Boolean
    Function Zap() As Boolean
End Interface
