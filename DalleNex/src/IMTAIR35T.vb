''' <summary>
''' Declares the contract for a table object whose row has a tax year, period, type, date and batch
''' number. Key 0 is built from lTaxYear, iPeriod, sType and dDate together, while key 1 uses lBatch
''' alone. Each key has a numbered search sub, a named twin with the same parameters, and a
''' PopulateKey sub. The parameterless Find functions each take only an optional lock, so they rely
''' on key state set beforehand by one of those subs.
''' </summary>
Public Interface IMTAIR35T

    Property lTaxYear As Integer
    Property iPeriod As Short
    Property sType As String
    Property dDate As Integer
    Property lBatch As Integer
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAIR35T
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0( ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer)
    Sub SearchByTaxYearPeriodTypeDate( ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1( ByVal lBatch As Integer)
    Sub SearchByBatch( ByVal lBatch As Integer)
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
    ''' <summary>
    ''' InsertFromSimilarTable takes the concrete MTAIR35T class, not this interface, so a caller
    ''' must hold that class to use it.
    ''' </summary>
    Function InsertFromSimilarTable( ByVal Table As MTAIR35T) As Boolean
    Function Zap() As Boolean

End Interface
