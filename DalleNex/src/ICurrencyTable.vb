''' <summary>
''' Declares the table object for currency records: one record's fields as properties, two keys,
''' lock-aware navigation and record writes. Key 0 takes sCode alone and key 1 takes sIsEZ followed
''' by sCode, and each key has two search subs with the same signature plus a PopulateKey sub. The
''' Find functions take no key argument, so a search sub or PopulateKey call sets the key on the
''' object first. Open is the only member given a data path, so the other table members work on what
''' Open attached.
''' </summary>
Public Interface ICurrencyTable
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' CurrencyTable Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property sCode() As String
    Property sName() As String
    ''' <summary>
    ''' The two rates are Double, binary floating point, so a value such as 0.1 is held only
    ''' approximately and 0.1 + 0.2 gives 0.30000000000000004 rather than 0.3.
    ''' </summary>
    Property dblBase() As Double
    Property dblEuro() As Double
    Property sDataSource() As String
    Property sWho() As String
    Property lTimesUsed() As Integer
    ''' <summary>
    ''' The update date and time are plain Integers, so nothing in this interface converts them to
    ''' or from a Date.
    ''' </summary>
    Property dDateUpdated() As Integer
    Property tTimeUpdated() As Integer
    Property sIsEZ() As String
    Property sTri() As String
    Property sECCode() As String
    ''' <summary>
    ''' iDecPlaces is a Short, a 16-bit value from -32768 to 32767.
    ''' </summary>
    Property iDecPlaces() As Short
    Property sUnit() As String
    Property sDivision() As String
    Property sSymbol() As String
    Property sReserved() As String

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As ICurrencyTable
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
    ''' Through this interface, omitted optional arguments take the defaults declared here whatever
    ''' defaults an implementing class gives, since Visual Basic binds them at the call site.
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
    Overloads Sub SearchByKey0(ByVal sCode As String)
    Overloads Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 is the only two-part key here; SearchByKey1 and SearchByIsEZCode take the same pair in
    ''' the same order, sIsEZ before sCode.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal sIsEZ As String, ByVal sCode As String)
    Overloads Sub SearchByIsEZCode(ByVal sIsEZ As String, ByVal sCode As String)
    ''' <summary>
    ''' PopulateKey0 and PopulateKey1 take no arguments, so each can build its key only from field
    ''' values already set on the object.
    ''' </summary>
    Sub PopulateKey1()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAVIGATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Each Find function's LockType defaults to btrLock.None, so no lock is asked for unless one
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
    ''' Accepts only the concrete CurrencyTable class or a subclass, not any ICurrencyTable.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As CurrencyTable) As Boolean
    Function Zap() As Boolean

End Interface
