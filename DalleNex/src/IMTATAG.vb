''' <summary>
''' Declares a tag table object with a code, a description, an alignment string, four Decimal NET
''' and VAT in and out amounts, an Integer closed date and a closed flag, plus file, key, navigation
''' and write members. Two keys are declared, and the second orders on dClosedDate before sTagCode.
''' Key values enter through the SearchBy subs. The Find methods take no key value of their own, so
''' a search call has to come before the Find it sets up.
''' </summary>
Public Interface IMTATAG

    ' Fields
    Property sTagCode() As String
    Property sDescription() As String
    Property sByteAlign() As String
    Property cNETIn() As Decimal
    Property cNETOut() As Decimal
    Property cVatIn() As Decimal
    Property cVatOut() As Decimal
    ''' <summary>
    ''' dClosedDate is an Integer rather than a date type, so callers pass and compare it as a whole
    ''' number.
    ''' </summary>
    Property dClosedDate() As Integer
    Property sClosed() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTATAG
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal sTagCode As String)
    Sub SearchByTagCode(ByVal sTagCode As String)
    Sub PopulateKey0()

    ''' <summary>
    ''' The parameters run dClosedDate then sTagCode, the reverse of the property declarations, so
    ''' arguments must follow this order.
    ''' </summary>
    Sub SearchByKey1(ByVal dClosedDate As Integer, ByVal sTagCode As String)
    Sub SearchByClosedDateTagCode(ByVal dClosedDate As Integer, ByVal sTagCode As String)
    Sub PopulateKey1()

    ' Methods
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ' Methods
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As MTATAG) As Boolean
    Function Zap() As Boolean

End Interface
