''' <summary>
''' Declares table access for records that carry a unique ID, a CISSSID, a NamID, a Short tax year
''' and month, and three Decimal amounts. Alongside the field properties it offers Open and Close,
''' record-length and CRC checks, and three keys chosen through SearchBy and PopulateKey methods. It
''' also offers Find methods that return Boolean, and Insert, Update and Zap. Clone returns
''' IMTACISST, so a copy keeps the full table contract and not only the record fields.
''' </summary>
Public Interface IMTACISST
    Property lUniqueID As Integer
    Property lCISSSID As Integer
    Property lNamID As Integer
    Property iTaxYear As Short
    Property iTaxMonth As Short
    Property cTotal As Decimal
    Property cWithheld As Decimal
    Property cPaid As Decimal
    ''' <summary>
    ''' RecordLengthIsValid and CRC return plain values, Boolean and Integer. GetLastError returns
    ''' the Integer status that callers read after a Find or write method returns False.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISST
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. An omitted FileName passes an empty string, OpenMode defaults to
    ''' btrOpen.Normal, and TrxID defaults to TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(lUniqueID As Integer)
    ''' <summary>
    ''' SearchByUniqueID takes exactly the same parameter as SearchByKey0. Every key below follows
    ''' this pattern: one numbered SearchByKeyN method, a named twin with an identical parameter
    ''' list, and a parameterless PopulateKeyN.
    ''' </summary>
    Sub SearchByUniqueID(lUniqueID As Integer)
    ''' <summary>
    ''' PopulateKey0 takes no arguments, unlike its two SearchBy partners, so whatever key values it
    ''' uses cannot come from parameters.
    ''' </summary>
    Sub PopulateKey0()
    Sub SearchByKey1(lCISSSID As Integer)
    Sub SearchByCISSSID(lCISSSID As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 is composite, ordered NamID, tax year, tax month. Year and month are both Short, so if
    ''' a caller swaps them the call still compiles.
    ''' </summary>
    Sub SearchByKey2(lNamID As Integer, iTaxYear As Short, iTaxMonth As Short)
    Sub SearchByNamIDTaxYearTaxMonth(lNamID As Integer, iTaxYear As Short, iTaxMonth As Short)
    Sub PopulateKey2()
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
    ''' Takes the concrete MTACISST class, not IMTACISST, so the argument must be an MTACISST
    ''' instance rather than any implementer of the interface.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACISST) As Boolean
    Function Zap() As Boolean
End Interface
