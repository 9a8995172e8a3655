''' <summary>
''' Declares the table object for a record set keyed only by lBatch: properties for one record's
''' fields, a single key with two search subs of the same signature and PopulateKey0, Find functions
''' for moving along that key, and Update, Insert and Zap. Since the Find functions take no key
''' value, SearchByKey0, SearchByBatch or PopulateKey0 sets the key beforehand. Open is the only
''' member given a data path, so the rest of the table members depend on it.
''' </summary>
Public Interface IMTADISC
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' MTADISC Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property lBatch() As Integer
    Property sSource() As String
    Property sDiscType() As String
    ''' <summary>
    ''' The two amounts are Decimal, exact in base ten, while sngDiscPerc is a Single with about
    ''' seven significant digits, so 12.3456789 would be held as about 12.34568; a Single times a
    ''' Decimal yields a Single, which needs CDec to go back into a Decimal field under Option
    ''' Strict.
    ''' </summary>
    Property cDiscAblAmt() As Decimal
    Property cDiscAmt() As Decimal
    Property sngDiscPerc() As Single
    Property dDiscDue() As Integer
    ''' <summary>
    ''' iDiscDays is a Short, limited to -32768 through 32767.
    ''' </summary>
    Property iDiscDays() As Short
    ''' <summary>
    ''' dApprovedOn is indexed by x, so each access picks one of several Integer values, and the
    ''' signature sets no range for x.
    ''' </summary>
    Property dApprovedOn(x As Integer) As Integer

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTADISC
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
    ''' Optional arguments omitted in a call made through this interface take the defaults declared
    ''' here, not those of the implementing class.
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
    ''' <summary>
    ''' SearchByKey0 and SearchByBatch share one Integer parameter; PopulateKey0 takes none, so it
    ''' can only use values already on the object.
    ''' </summary>
    Overloads Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey0()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAVIGATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' LockType defaults to btrLock.None on each Find function, so no lock is requested unless the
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
    ''' Takes the concrete MTADISC class, so only that class or a subclass can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTADISC) As Boolean
    Function Zap() As Boolean

End Interface
