''' <summary>
''' Declares the table object for records of sCode, lBatch, sNotes, dDate and sWho fields, with two
''' keys: lBatch alone, and sCode followed by lBatch. A key is set through a SearchBy sub or, after
''' filling the properties, through the matching PopulateKey sub, and a Find function then moves
''' along it without taking a key value. Open is the only member given a data path, and ReIndex,
''' Open, Close, the Find functions and the data-manipulation functions all return only a Boolean.
''' </summary>
Public Interface IMTADISP
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' MTADISP Data Object
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Properties
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Property sCode() As String
    Property lBatch() As Integer
    Property sNotes() As String
    ''' <summary>
    ''' dDate is an Integer, not a Date, so no calendar conversion happens through this property.
    ''' </summary>
    Property dDate() As Integer
    Property sWho() As String

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Public Methods
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Function RecordLengthIsValid() As Boolean
    ''' <summary>
    ''' GetLastError and CRC are the only methods here returning an Integer, and neither takes an
    ''' argument, so each can only draw on state the object already holds.
    ''' </summary>
    Function GetLastError() As Integer
    Function Clone() As IMTADISP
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
    ''' Called through the interface, omitted optional arguments take these declared defaults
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
    Overloads Sub SearchByKey0(ByVal lBatch As Integer)
    Overloads Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' lBatch appears in both keys; SearchByKey1 and SearchByCodeBatch take sCode first, then
    ''' lBatch.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal sCode As String, ByVal lBatch As Integer)
    Overloads Sub SearchByCodeBatch(ByVal sCode As String, ByVal lBatch As Integer)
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
    ''' Takes the concrete MTADISP class, so only that class or a subclass can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTADISP) As Boolean
    Function Zap() As Boolean

End Interface
