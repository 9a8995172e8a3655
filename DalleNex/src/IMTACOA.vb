''' <summary>
''' Declares table access for a record with an ID, category, NL account and department, descriptive
''' strings, an analysis type and a Double timestamp. It also holds four Decimal amount grids
''' indexed by accounting year and period. It defines six keys that combine sCat, lNLAcct, sNLDept,
''' sDesc and lUniqueID in different orders. The rest follows the shared table pattern, and Clone
''' returns IMTACOA.
''' </summary>
Public Interface IMTACOA
    Property lUniqueID As Integer
    Property sCat As String
    Property lNLAcct As Integer
    Property sNLDept As String
    Property sDesc As String
    Property sType As String
    Property sDC As String
    Property sClosed As String
    Property sCSIStatus As String
    Property lAnalType As Integer
    ''' <summary>
    ''' dtLastUpdate is a Double, unlike the Integer-typed date fields in the other interfaces.
    ''' </summary>
    Property dtLastUpdate As Double
    ''' <summary>
    ''' The four amount properties each take a tasAccountingYear and a tasAccountingPeriod, so each
    ''' read or write addresses one Decimal per year and period pair, not a single total.
    ''' </summary>
    Property cCrAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cDrAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cMinAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cMaxAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACOA
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(sCat As String, lNLAcct As Integer, sNLDept As String)
    ''' <summary>
    ''' Key 0 is the three-part composite of category, NL account and NL department.
    ''' </summary>
    Sub SearchByCatNLAcctNLDept(sCat As String, lNLAcct As Integer, sNLDept As String)
    Sub PopulateKey0()
    Sub SearchByKey1(lNLAcct As Integer)
    ''' <summary>
    ''' Key 1 uses lNLAcct alone.
    ''' </summary>
    Sub SearchByNLAcct(lNLAcct As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(lNLAcct As Integer, sNLDept As String)
    ''' <summary>
    ''' Key 2 orders by NLAcct then NLDept.
    ''' </summary>
    Sub SearchByNLAcctNLDept(lNLAcct As Integer, sNLDept As String)
    Sub PopulateKey2()
    Sub SearchByKey3(sDesc As String)
    Sub SearchByDesc(sDesc As String)
    Sub PopulateKey3()
    Sub SearchByKey4(sNLDept As String, lNLAcct As Integer)
    ''' <summary>
    ''' Key 4 reverses that order, NLDept then NLAcct, so the same two fields can be scanned grouped
    ''' by department instead of by account.
    ''' </summary>
    Sub SearchByNLDeptNLAcct(sNLDept As String, lNLAcct As Integer)
    Sub PopulateKey4()
    Sub SearchByKey5(lUniqueID As Integer)
    ''' <summary>
    ''' Key 5 is lUniqueID alone. Here it is the last key, whereas IMTACISST makes the unique ID key
    ''' 0.
    ''' </summary>
    Sub SearchByUniqueID(lUniqueID As Integer)
    Sub PopulateKey5()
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
    ''' Requires a concrete MTACOA instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACOA) As Boolean
    Function Zap() As Boolean
End Interface
