''' <summary>
''' Declares table access for a record that holds an Integer-typed active date and two Single
''' percentages. It follows the shared table pattern: Open and Close, validity and CRC checks, and
''' one key reached through SearchByKey0, SearchByActiveDate or PopulateKey0. It also has Boolean
''' Find methods that take an optional lock, and Insert, Update and Zap.
''' </summary>
Public Interface IMTACISTR
    Property dActiveDate As Integer
    Property sngLRPerc As Single
    Property sngHRPerc As Single
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISTR
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(dActiveDate As Integer)
    ''' <summary>
    ''' Key 0 is the only key declared here, so the two percentage fields cannot be searched through
    ''' a key.
    ''' </summary>
    Sub SearchByActiveDate(dActiveDate As Integer)
    Sub PopulateKey0()
    ''Find Methods
    Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Each Find method takes an optional LockType. Callers that leave it out pass btrLock.None.
    ''' </summary>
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
    ''' Expects the concrete MTACISTR class, not IMTACISTR.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACISTR) As Boolean
    Function Zap() As Boolean
End Interface
