''' <summary>
''' Declares the table object for currency-rate audit records, holding sCode, sSource, old and new
''' values of two rates, dtDateTimeChanged and sWho. Its one key is compound, sCode followed by
''' dtDateTimeChanged, set through SearchByKey0, the same-signature SearchByCodetDateTimeChanged, or
''' PopulateKey0 after filling those fields; the Find functions then move along it without a key
''' argument. Open is the only member given a data path, and the table operations report only a
''' Boolean.
''' </summary>
Public Interface IMTAFCAUD
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' CurrencyAuditTable Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property sCode() As String
    Property sSource() As String
    ''' <summary>
    ''' The four rates are Double, so values such as 0.1 are approximations, and an old and a new
    ''' rate that print alike can still differ in their last bits.
    ''' </summary>
    Property dblOldBaseRate() As Double
    Property dblNewBaseRate() As Double
    Property dblOldEuroRate() As Double
    Property dblNewEuroRate() As Double
    ''' <summary>
    ''' dtDateTimeChanged is a Double, not a Date; as the second part of key 0 it is passed to the
    ''' search subs in that same Double form.
    ''' </summary>
    Property dtDateTimeChanged() As Double
    Property sWho() As String

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAFCAUD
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
    ''' Omitted optional arguments in a call through this interface take the defaults declared here,
    ''' not those of the implementing class.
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
    Overloads Sub SearchByKey0(ByVal sCode As String, ByVal dtDateTimeChanged As Double)
    Overloads Sub SearchByCodetDateTimeChanged(ByVal sCode As String, ByVal dtDateTimeChanged As Double)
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
    ''' Takes the concrete CurrencyAuditTable class, so only that class or a subclass can be given
    ''' here.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As CurrencyAuditTable) As Boolean
    Function Zap() As Boolean

End Interface
