''' <summary>
''' Declares the table object for records of ten fields keyed only by lUniqueID, with properties for
''' one record, a single key, lock-aware Find functions and Boolean write operations. The key is set
''' with SearchByKey0, the same-signature SearchByUniqueID, or PopulateKey0 after setting the
''' fields, because the Find functions take no key value. Open is the only member given a data path,
''' so the other table members rely on it.
''' </summary>
Public Interface IMTAFADEF
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' MTAFADEF Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property lUniqueID() As Integer
    Property sDescription() As String
    Property lDeprecMethod() As Integer
    Property lAssetLifetime() As Integer
    ''' <summary>
    ''' sngDeprecRate is a Single with about seven significant digits, so 12.3456789 would be held
    ''' as about 12.34568.
    ''' </summary>
    Property sngDeprecRate() As Single
    ''' <summary>
    ''' Each account is an Integer while each department is a String, so an account and its
    ''' department are two separate properties set independently.
    ''' </summary>
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property lPostingIntervalID() As Integer
    Property sNLProvisionDept() As String
    Property sNLExpenseDept() As String

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone returns the interface type, so a caller can duplicate the object without knowing its
    ''' concrete class.
    ''' </summary>
    Function Clone() As IMTAFADEF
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
    ''' regardless of the implementing class's own defaults.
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
    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID share one Integer parameter; PopulateKey0 takes none, so
    ''' it can only use values already on the object.
    ''' </summary>
    Overloads Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' NAVIGATION Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Every Find function defaults LockType to btrLock.None, so no lock is requested unless the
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
    ''' Takes the concrete MTAFADEF class, so only that class or a subclass can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTAFADEF) As Boolean
    Function Zap() As Boolean

End Interface
