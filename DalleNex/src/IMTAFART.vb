''' <summary>
''' Declares the table object for records of seven fields with two single-field Integer keys,
''' lUniqueID and lAssetID. A key is set through a SearchBy sub or its PopulateKey sub, and the Find
''' functions then move along it, since they take no key value themselves. Open is the only member
''' given a data path, so the other table members depend on what it attached, and each table
''' operation reports only a Boolean.
''' </summary>
Public Interface IMTAFART
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' MTAFART Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property lUniqueID() As Integer
    Property lAssetID() As Integer
    Property sJnlDesc() As String
    Property lBatch() As Integer
    ''' <summary>
    ''' cJnlAMT is a Decimal, exact in base ten, so 0.1 + 0.2 totals exactly 0.3.
    ''' </summary>
    Property cJnlAMT() As Decimal
    ''' <summary>
    ''' dBatchDate is an Integer, not a Date, so it compares as a number and nothing here converts
    ''' it.
    ''' </summary>
    Property dBatchDate() As Integer
    Property lJnlType() As Integer

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone returns the interface type, so callers can duplicate the object without knowing its
    ''' concrete class.
    ''' </summary>
    Function Clone() As IMTAFART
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
    ''' Called through the interface, omitted optional arguments take the defaults declared here
    ''' whatever the implementing class declares.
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
    ''' SearchByKey1 and SearchByAssetID take the same single Integer parameter, as SearchByKey0 and
    ''' SearchByUniqueID do for key 0.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal lAssetID As Integer)
    Overloads Sub SearchByAssetID(ByVal lAssetID As Integer)
    ''' <summary>
    ''' PopulateKey0 and PopulateKey1 take no arguments, so each key can only be built from fields
    ''' already set on the object.
    ''' </summary>
    Sub PopulateKey1()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAVIGATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Each Find function defaults LockType to btrLock.None, so no lock is requested unless one is
    ''' passed.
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
    ''' Takes the concrete MTAFART class, so only that class or a subclass can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFART) As Boolean
    Function Zap() As Boolean

End Interface
