''' <summary>
''' Declares the contract for a table object whose row has a unique id, a type id and a description.
''' Key 0 is lUniqueID alone, and key 1 combines lTypeID with sDesc, so lookups can be made by id or
''' by type plus description. Each key comes with a numbered search sub, a named twin and a
''' PopulateKey sub. The Find functions take only an optional lock defaulting to btrLock.None, so
''' they depend on key state set by those subs.
''' </summary>
Public Interface IMTALISTS

    Property lUniqueID As Integer
    Property lTypeID As Integer
    Property sDesc As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTALISTS
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' The transaction id here is of type DalleNex.eTrxIDs and defaults to eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.eTrxIDs = DalleNex.eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0( ByVal lUniqueID As Integer)
    Sub SearchByUniqueID( ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1( ByVal lTypeID As Integer,  ByVal sDesc As String)
    Sub SearchByTypeIDDesc( ByVal lTypeID As Integer,  ByVal sDesc As String)
    Sub PopulateKey1()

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
    Function InsertFromSimilarTable( ByVal Table As MTALISTS) As Boolean
    Function Zap() As Boolean

End Interface
