''' <summary>
''' Declares table access for a record with contact-style strings, two Integer-typed usage dates, a
''' usage count and an ID. Its only key orders by type, then SLCode, then DCode. The rest follows
''' the shared table pattern, and Clone returns IMTADEL.
''' </summary>
Public Interface IMTADEL
    Property sSLCode As String
    Property sDCode As String
    Property sName As String
    Property sPostCode As String
    Property sCountry As String
    Property sContact As String
    Property sEMail As String
    Property stel As String
    Property sFax As String
    Property sECCode As String
    ''' <summary>
    ''' dFirstUsed and dLastUsed are Integers, as is the lTimesUsed counter that follows them.
    ''' </summary>
    Property dFirstUsed As Integer
    Property dLastUsed As Integer
    Property lTimesUsed As Integer
    Property sType As String
    ''' <summary>
    ''' lUniqueID belongs to no key in this interface, unlike in IMTACISST and IMTACOA.
    ''' </summary>
    Property lUniqueID As Integer
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTADEL
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(sType As String, sSLCode As String, sDCode As String)
    ''' <summary>
    ''' Key 0 puts sType ahead of SLCode and DCode, so entries group by type before code. All three
    ''' parameters are Strings, so argument order is not checked by the compiler.
    ''' </summary>
    Sub SearchByTypeSLCodeDCode(sType As String, sSLCode As String, sDCode As String)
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
    ''' Requires a concrete MTADEL instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTADEL) As Boolean
    Function Zap() As Boolean
End Interface
