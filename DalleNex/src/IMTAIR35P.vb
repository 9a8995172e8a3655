''' <summary>
''' Declares the contract for a table object whose current row is exposed as the eleven properties,
''' and which is driven through keyed searches, positioning finds and write calls. Four keys are
''' declared, numbered 0 to 3. Each key has a numbered SearchByKeyN sub, a named twin that takes the
''' same parameters in the same order, and a PopulateKeyN sub. The Find functions take no key
''' values, only an optional lock that defaults to btrLock.None, so any key they use must come from
''' state the implementing object keeps, such as what a SearchBy or PopulateKey call sets. Open
''' takes a data path plus an optional file name, open mode and transaction id, and Close pairs with
''' it.
''' </summary>
Public Interface IMTAIR35P

    Property sCurrent As String
    Property lTaxYear As Integer
    Property iPeriod As Short
    Property sType As String
    Property dDate As Integer
    Property lPmtBatch As Integer
    Property iPmtAllocLine As Short
    Property lTrxBatch As Integer
    Property lSubmitYear As Integer
    ''' <summary>
    ''' The Currency marshalling hands this Decimal to unmanaged code as an eight-byte scaled
    ''' integer with four decimal places, so values outside that range or with finer fractions do
    ''' not fit there unchanged; cDiscAmt below is marshalled the same way.
    ''' </summary>
    Property cPmtAmt As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Property cDiscAmt As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAIR35P
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0( ByVal sCurrent As String,  ByVal lPmtBatch As Integer,  ByVal iPmtAllocLine As Short)
    Sub SearchByCurrentPmtBatchPmtAllocLine( ByVal sCurrent As String,  ByVal lPmtBatch As Integer,  ByVal iPmtAllocLine As Short)
    Sub PopulateKey0()
    Sub SearchByKey1( ByVal lSubmitYear As Integer,  ByVal lTrxBatch As Integer,  ByVal dDate As Integer)
    Sub SearchBySubmitYearTrxBatchDate( ByVal lSubmitYear As Integer,  ByVal lTrxBatch As Integer,  ByVal dDate As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2( ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer)
    Sub SearchByTaxYearPeriodTypeDate( ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3( ByVal lTrxBatch As Integer,  ByVal dDate As Integer)
    Sub SearchByTrxBatchDate( ByVal lTrxBatch As Integer,  ByVal dDate As Integer)
    Sub PopulateKey3()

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
    ''' InsertFromSimilarTable takes the concrete MTAIR35P class rather than this interface.
    ''' </summary>
    Function InsertFromSimilarTable( ByVal Table As MTAIR35P) As Boolean
    Function Zap() As Boolean

End Interface
