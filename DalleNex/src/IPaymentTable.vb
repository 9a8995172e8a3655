''' <summary>
''' Declares the table object for payment records with four keys: lBatch alone; sStatus, lNLAcct,
''' sNLDept and dPmtDate together; sCode alone; and lNLAcct with sNLDept. Each key has a numbered
''' and a named search sub with the same parameters, plus a parameterless PopulateKey sub, and the
''' Find functions then move along whichever key was set, taking only a lock type. Open is the only
''' member given a data path, and ReIndex, Open, Close, the Find functions and the data-manipulation
''' functions all return only Booleans.
''' </summary>
Public Interface IPaymentTable
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' PaymentTable Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property lBatch() As Integer
    ''' <summary>
    ''' dPmtDate, dSentOn, dOnHoldOn and dCreatedOn are Integers, so they compare as plain numbers
    ''' and nothing here converts them to Date.
    ''' </summary>
    Property dPmtDate() As Integer
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sStatus() As String
    ''' <summary>
    ''' cAmt is a Decimal, exact in base ten: 0.1 + 0.2 totals exactly 0.3, where a Double would
    ''' give 0.30000000000000004.
    ''' </summary>
    Property cAmt() As Decimal
    Property sCode() As String
    Property sByteAlign() As String
    Property dSentOn() As Integer
    Property sSentBy() As String
    Property sOnHold() As String
    Property dOnHoldOn() As Integer
    Property dCreatedOn() As Integer
    Property sOnHoldBy() As String
    Property sCreatedBy() As String

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IPaymentTable
    Function CRC() As Integer

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' File Specs
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Table Handling
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Through this interface, omitted optional arguments take the defaults declared here, not the
    ''' implementing class's.
    ''' </summary>
    Function Open(ByVal DataPath As String, _
                     Optional ByVal FileName As String = "", _
                     Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, _
                     Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) _
                     As Boolean
    Function Close() As Boolean

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Seeking By Key[0-255]
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Overloads Sub SearchByKey0(ByVal lBatch As Integer)
    Overloads Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 is the widest key, four values in the order sStatus, lNLAcct, sNLDept, dPmtDate, and
    ''' key 3 repeats its middle pair, lNLAcct then sNLDept.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal sStatus As String, _
                               ByVal lNLAcct As Integer, _
                               ByVal sNLDept As String, _
                               ByVal dPmtDate As Integer)
    Overloads Sub SearchByStatusNLAcctNLDeptPmtDate(ByVal sStatus As String, _
                                                    ByVal lNLAcct As Integer, _
                                                    ByVal sNLDept As String, _
                                                    ByVal dPmtDate As Integer)
    ''' <summary>
    ''' PopulateKey1 takes no arguments, so the four key 1 values can come only from fields already
    ''' set on the object.
    ''' </summary>
    Sub PopulateKey1()
    Overloads Sub SearchByKey2(ByVal sCode As String)
    Overloads Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey2()
    ''' <summary>
    ''' lNLAcct is an Integer but sNLDept a String, so the two parts of key 3 are passed with
    ''' different types.
    ''' </summary>
    Overloads Sub SearchByKey3(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Overloads Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub PopulateKey3()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAVIGATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' LockType defaults to btrLock.None on every Find function, so no lock is requested unless the
    ''' caller passes one.
    ''' </summary>
    Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' DATA MANIPULATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete PaymentTable class, so only that class or a subclass can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As PaymentTable) As Boolean
    Function Zap() As Boolean

End Interface
