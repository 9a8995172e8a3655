''' <summary>
''' Declares the table object for asset records of forty-seven fields with five keys, lUniqueID,
''' sCode, lAssetCategory, dDateNextDeprec and sAssetNumber, each a single field. Every key has a
''' numbered search sub, a named one with the same signature and a parameterless PopulateKey sub,
''' and the Find functions then move along the chosen key without taking a key value. Open is the
''' only member given a data path, and ReIndex, Open, Close, the Find functions and the
''' data-manipulation functions all report only a Boolean.
''' </summary>
Public Interface IMTAFADSP
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' MTAFADSP Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sDescription() As String
    Property lAssetCategory() As Integer
    ''' <summary>
    ''' The five date fields are Integers, not Date values, so they compare as plain numbers and
    ''' nothing here converts them.
    ''' </summary>
    Property dDateAcquired() As Integer
    Property dDateDisposed() As Integer
    Property dDateNextDeprec() As Integer
    Property dDateWarrantyExp() As Integer
    Property dDateInsuranceRenewal() As Integer
    Property sWarrantyStatus() As String
    ''' <summary>
    ''' cCostPrice and the other c-prefixed fields are Decimal and exact in base ten, while
    ''' sngDepreciationRate is a Single; a Single times a Decimal yields a Single of about seven
    ''' significant digits, which needs CDec to go back into a Decimal field under Option Strict.
    ''' </summary>
    Property cCostPrice() As Decimal
    Property sSupplierCode() As String
    Property lPurchaseBatch() As Integer
    Property cEstDisposalValue() As Decimal
    Property cActualDisposalValue() As Decimal
    Property cProfitOnDisposal() As Decimal
    Property cLifetimeCost() As Decimal
    Property cBookValue() As Decimal
    ''' <summary>
    ''' Each account is an Integer and each department a String, so an account and its department
    ''' are two properties set separately; sNLExpenseDept is declared lower in the list, beside
    ''' lNLCostAcct and sNLCostDept.
    ''' </summary>
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property sNLProvisionDept() As String
    Property lDeprecMethod() As Integer
    Property lParamDefaultID() As Integer
    Property lAssetLifetime() As Integer
    Property sngDepreciationRate() As Single
    Property lLocationID() As Integer
    Property lDeptID() As Integer
    Property lUserID() As Integer
    Property sInsurerCode() As String
    Property sPolicyNumber() As String
    Property sAssetNumber() As String
    Property sCustomField1() As String
    Property sCustomField2() As String
    Property sCustomField3() As String
    Property sDisposalCustCode() As String
    Property lDisposalBatch() As Integer
    Property sImagePath() As String
    Property lCurrentDeprecPoint() As Integer
    Property lDepreciationIntervalID() As Integer
    Property sNLExpenseDept() As String
    Property lNLCostAcct() As Integer
    Property sNLCostDept() As String
    Property lDisposalMethod() As Integer
    Property lOriginalAssetID() As Integer
    Property cInitialBookValue() As Decimal
    Property lInitialDepreciationPoint() As Integer

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFADSP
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
    Overloads Sub SearchByKey0(ByVal lUniqueID As Integer)
    Overloads Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Keys 1 and 4 take Strings and keys 0, 2 and 3 take Integers; none of the five keys is
    ''' compound.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal sCode As String)
    Overloads Sub SearchByCode(ByVal sCode As String)
    ''' <summary>
    ''' Each PopulateKey sub takes no parameters, so it can only use field values already set on the
    ''' object.
    ''' </summary>
    Sub PopulateKey1()
    Overloads Sub SearchByKey2(ByVal lAssetCategory As Integer)
    Overloads Sub SearchByAssetCategory(ByVal lAssetCategory As Integer)
    Sub PopulateKey2()
    ''' <summary>
    ''' dDateNextDeprec is key 3, so a search by that date passes the same Integer form the property
    ''' holds.
    ''' </summary>
    Overloads Sub SearchByKey3(ByVal dDateNextDeprec As Integer)
    Overloads Sub SearchByDateNextDeprec(ByVal dDateNextDeprec As Integer)
    Sub PopulateKey3()
    Overloads Sub SearchByKey4(ByVal sAssetNumber As String)
    Overloads Sub SearchByAssetNumber(ByVal sAssetNumber As String)
    Sub PopulateKey4()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAVIGATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' LockType defaults to btrLock.None on every Find function, so no lock is requested unless one
    ''' is passed.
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
    ''' Takes the concrete MTAFADSP class, so only that class or a subclass can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFADSP) As Boolean
    Function Zap() As Boolean

End Interface
