''' <summary>
''' Declares a table contract and a record contract for records keyed by summary alone. They hold a
''' description, an order count, sales and cost totals, flag strings, notes, per-period figures and
''' year-to-date totals. Unlike the group and code interfaces, there are no date fields and no
''' per-period order property. Only the sales, costs and fixed amounts are indexed by x and y, while
''' lYTDFinOrders stays a scalar. lGroups takes the place that lCodes holds at the group level.
''' </summary>
Public Interface IMTAMSUM

	Property sSummary() As String
	Property sDesc() As String
	Property lOrders() As Integer
	Property cNetSales() As Decimal
	Property cNetCosts() As Decimal
	Property cFixCosts() As Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property sUnused() As String
	Property sNotes() As String
	''' <summary>
	''' Each per-period figure takes two Integer indexes; their ranges come from the implementing
	''' class.
	''' </summary>
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property sRecalc() As String
	Property lYTDFinOrders() As Integer
	''' <summary>
	''' The year-to-date totals are separate scalars. Nothing here derives them from the x, y
	''' figures.
	''' </summary>
	Property cYTDFinSales() As Decimal
	Property cYTDFinCosts() As Decimal
	Property cYTDFinFixed() As Decimal
	Property lGroups() As Integer
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAMSUM
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' The only key is the summary, so there is no PopulateKey1 or second search method.
	''' </summary>
	Sub SearchByKey0(ByVal sSummary As String)
	Sub SearchBySummary(ByVal sSummary As String)
	Sub PopulateKey0()
	''' <summary>
	''' Each Find method takes an optional btrLock that defaults to btrLock.None and returns a
	''' Boolean.
	''' </summary>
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
	''' Typed to the concrete MTAMSUM class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMSUM) As Boolean
	Function Zap() As Boolean
	
End Interface

''' <summary>
''' Field-only counterpart of IMTAMSUM with the same properties in the same order, with its Clone
''' typed to IMTAMSUMRecord.
''' </summary>
Public Interface IMTAMSUMRecord

	Property sSummary() As String
	Property sDesc() As String
	Property lOrders() As Integer
	Property cNetSales() As Decimal
	Property cNetCosts() As Decimal
	Property cFixCosts() As Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property sUnused() As String
	Property sNotes() As String
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property sRecalc() As String
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As Decimal
	Property cYTDFinCosts() As Decimal
	Property cYTDFinFixed() As Decimal
	Property lGroups() As Integer
	Function Clone() As IMTAMSUMRecord
	
End Interface
