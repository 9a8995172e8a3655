''' <summary>
''' Declares a table object whose records hold two Short fields, iInstance and iItemNum, together
''' with a code, a text field and four Integer data slots. Its single key is iInstance followed by
''' iItemNum, set through SearchByKey0 or its twin SearchByInstanceItemNum. PopulateKey0 takes no
''' arguments. Positioning goes through the Find functions, each with an optional btrLock that
''' defaults to btrLock.None.
''' </summary>
Public Interface IParameterTable

    Property iInstance() As Short
    Property iItemNum() As Short
    Property sItemCode() As String
    Property sData() As String
    Property lData1() As Integer
    Property lData2() As Integer
    Property lData3() As Integer
    Property lData4() As Integer
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IParameterTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; the other three parameters have defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal iInstance As Short, ByVal iItemNum As Short)
    Sub SearchByInstanceItemNum(ByVal iInstance As Short, ByVal iItemNum As Short)
    Sub PopulateKey0()
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete PlayTable type; IMTWPLAYTRecord declares the same eight fields as this
    ''' interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As PlayTable) As Boolean
    Function Zap() As Boolean

End Interface
