''' <summary>
''' Declares the table object for currency transaction records, with four keys over batch, date,
''' ledger and source code. A caller sets a key through one of the SearchBy subs, or fills the
''' fields and calls the matching PopulateKey sub, and then moves with a Find function, which has no
''' key parameter of its own. Amounts are Decimal values reached by index, while rates are Double.
''' Open is the only member given a data path, so every other table member relies on what it
''' attached.
''' </summary>
Public Interface ICurrencyTransactionTable
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' CurrencyTransactionTable Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property lBatch() As Integer
    Property dDate() As Integer
    Property sLedger() As String
    Property sCode() As String
    Property sSrcCode() As String
    ''' <summary>
    ''' Rates are Double and amounts Decimal; in Visual Basic a Decimal times a Double yields a
    ''' Double, so a converted amount has to be turned back with CDec before it goes into cEuroAmt
    ''' or cBaseAmt under Option Strict.
    ''' </summary>
    Property dblSrcRate() As Double
    Property dblEuroRate() As Double
    ''' <summary>
    ''' cEuroAmt and cBaseAmt are indexed properties: every get and set names a slot with the
    ''' Integer x, and the signature puts no bound on x.
    ''' </summary>
    Property cEuroAmt(x As Integer) As Decimal
    Property sTriangulated() As String
    Property sBaseCode() As String
    Property cBaseAmt(x As Integer) As Decimal
    Property sLocked() As String
    Property sNotes() As String

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As ICurrencyTransactionTable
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
    ''' When called through the interface, any omitted FileName, OpenMode or TrxID takes the default
    ''' declared here, regardless of the implementing class's own defaults.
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
    ''' dDate appears in keys 1, 2 and 3 and lBatch in keys 0 and 3, so one value can be searched
    ''' under several keys, each with its own parameter list.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal dDate As Integer)
    Overloads Sub SearchByDate(ByVal dDate As Integer)
    ''' <summary>
    ''' Each PopulateKey sub is parameterless, so its key can only be built from the fields already
    ''' set on the object.
    ''' </summary>
    Sub PopulateKey1()
    Overloads Sub SearchByKey2(ByVal sLedger As String, ByVal dDate As Integer)
    Overloads Sub SearchByLedgerDate(ByVal sLedger As String, ByVal dDate As Integer)
    Sub PopulateKey2()
    ''' <summary>
    ''' Key 3 is the only three-part key, taking sSrcCode, then dDate, then lBatch, the same order
    ''' in SearchBySrcCodeDateBatch.
    ''' </summary>
    Overloads Sub SearchByKey3(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer)
    Overloads Sub SearchBySrcCodeDateBatch(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer)
    Sub PopulateKey3()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAVIGATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Every Find function defaults LockType to btrLock.None, so a caller gets no lock unless it
    ''' passes one.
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
    ''' Takes the concrete CurrencyTransactionTable class, so only that class or a subclass can be
    ''' passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As CurrencyTransactionTable) As Boolean
    Function Zap() As Boolean

End Interface
