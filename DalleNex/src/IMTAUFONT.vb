''' <summary>
''' Declares a font-settings table object. For a given user, program, report number, type and
''' element, it stores a font name, a Single size, an Integer colour and a Short style. Only key 0
''' is declared, and it spans those five identifying fields in that order. The Find methods take no
''' key value and work from what SearchByKey0 or its twin set.
''' </summary>
Public Interface IMTAUFONT

    ' Fields
    Property sUser() As String
    Property sProg() As String
    Property iRepNo() As Short
    Property sType() As String
    Property iElement() As Short
    Property sName() As String
    Property sngSize() As Single
    ''' <summary>
    ''' lColour is a plain Integer, so any conversion to a colour type happens in the code that
    ''' reads it.
    ''' </summary>
    Property lColour() As Integer
    Property iStyle() As Short

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAUFONT
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short)
    ''' <summary>
    ''' Parameters follow the key order sUser, sProg, iRepNo, sType, iElement. sUser, sProg and
    ''' sType are all Strings, so misplacing one of them still compiles.
    ''' </summary>
    Sub SearchByUserProgRepNoTypeElement(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short)
    Sub PopulateKey0()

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
    Function InsertFromSimilarTable(ByVal Table As MTAUFONT) As Boolean
    Function Zap() As Boolean

End Interface
