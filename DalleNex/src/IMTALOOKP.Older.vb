''' <summary>
''' Declares the contract for a table object whose row holds an index number, a key number, a user
''' code and an x-indexed set of Short widths. Its single key 0 joins iIndex, iKey and sUserCode,
''' and is set through SearchByKey0, its named twin, or PopulateKey0. The Find functions take no key
''' values, only an optional lock defaulting to btrLock.None, so they rely on that key state being
''' set first.
''' </summary>
Public Interface IMTALOOKP

    Property iIndex As Short
    Property iKey As Short
    Property sUserCode As String
    ''' <summary>
    ''' iWidth is a parameterized property, and the range of x it accepts is fixed by the
    ''' implementing class.
    ''' </summary>
    Property iWidth( ByVal x As Integer) As Short
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTALOOKP
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0( ByVal iIndex As Short,  ByVal iKey As Short,  ByVal sUserCode As String)
    Sub SearchByIndexKeyUserCode( ByVal iIndex As Short,  ByVal iKey As Short,  ByVal sUserCode As String)
    Sub PopulateKey0()

    Function FindExact( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLessOrEqual( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLessThan( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindLast( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindPrevious( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindNext( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindFirst( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function FindNearest( Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None ) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable( ByVal Table As MTALOOKP) As Boolean
    Function Zap() As Boolean

End Interface
