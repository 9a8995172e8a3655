''' <summary>
''' Declares the contract for an object that reads and writes one currency-settings table a record
''' at a time, with every field passed as a String property. Open is the only member given a data
''' path, so the other table members can only act on whatever Open attached. A lookup sets key 0
''' through SearchByKey0, SearchByKey or PopulateKey0, and then calls a Find function, which takes
''' no key value of its own. ReIndex, Open, Close, the Find functions and the data-manipulation
''' functions all report their outcome only as a Boolean.
''' </summary>
Public Interface ICurrencyInfoTable
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' CurrencyInfoTable Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property sKey() As String
    ''' <summary>
    ''' All eight fields, sKey included, are typed String, so whatever they hold is read and written
    ''' as text, with no numeric or Boolean conversion done by the interface.
    ''' </summary>
    Property sBaseCurrency() As String
    Property sUseTriangulation() As String
    Property sBaseLocked() As String
    Property sSecCurrency() As String
    Property sPrintCurrencyName() As String
    Property sPrintCurrencyMessage() As String
    Property sUnused() As String

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As ICurrencyInfoTable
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
    ''' Called through this interface, an omitted FileName, OpenMode or TrxID takes the default
    ''' declared here, because Visual Basic fills optional arguments from the member the call binds
    ''' to, not from the implementing class.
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
    Overloads Sub SearchByKey0(ByVal sKey As String)
    ''' <summary>
    ''' SearchByKey has the same single String parameter as SearchByKey0; PopulateKey0 takes none,
    ''' so the key it fills can only come from values already set on the object.
    ''' </summary>
    Overloads Sub SearchByKey(ByVal sKey As String)
    Sub PopulateKey0()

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
    ''' Takes the concrete CurrencyInfoTable class rather than ICurrencyInfoTable, so only that
    ''' class or a subclass can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As CurrencyInfoTable) As Boolean
    Function Zap() As Boolean

End Interface
