''' <summary>
''' Declares a to-do table object keyed four ways: by lUniqueID, by dDueDate, by sOnHold, sComplete
''' and dDueDate together, and by lBatch. Dates are Integers and the flags are Strings. SearchByKeyN
''' and its named twin share one parameter list. The Find methods take only an optional lock, so
''' they work from the object's state rather than from an argument.
''' </summary>
Public Interface IMTATODO

    ' Fields
    Property lUniqueID() As Integer
    Property dDueDate() As Integer
    Property lBatch() As Integer
    Property sComplete() As String
    Property sOnHold() As String
    Property sNotes() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTATODO
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()

    Sub SearchByKey1(ByVal dDueDate As Integer)
    ''' <summary>
    ''' Keys 1 and 2 both carry dDueDate. Key 1 holds it alone, while key 2 puts it after the two
    ''' flags.
    ''' </summary>
    Sub SearchByDueDate(ByVal dDueDate As Integer)
    Sub PopulateKey1()

    ''' <summary>
    ''' sOnHold comes before sComplete here, the reverse of their property order. Both are Strings,
    ''' so swapping them still compiles and silently searches on the wrong values.
    ''' </summary>
    Sub SearchByKey2(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer)
    Sub SearchByOnHoldCompleteDueDate(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer)
    Sub PopulateKey2()

    Sub SearchByKey3(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey3()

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
    Function InsertFromSimilarTable(ByVal Table As MTATODO) As Boolean
    Function Zap() As Boolean

End Interface
