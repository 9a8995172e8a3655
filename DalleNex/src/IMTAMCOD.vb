''' <summary>
''' Declares a table contract and a record contract over the same fields. These include a code with
''' its group and summary, integer-typed dates, an order count, sales and cost totals, and several
''' flag strings. There are also notes, per-period figures and year-to-date totals. The per-period
''' figures are two-index properties, and their year-to-date totals are separate scalars. Three keys
''' exist: code alone, group then code, and summary then group then code, so key 1 prepends group to
''' code and key 2 prepends summary to that.
''' </summary>
Public Interface IMTAMCOD
	Property sCode() As String
	Property sGroup() As String
	Property sSummary() As String
	Property sDesc() As String
	''' <summary>
	''' dEntered, dFirstSale and dLastSale are declared as Integer, not Date, so any conversion to a
	''' calendar date happens outside this interface.
	''' </summary>
	Property dEntered() As Integer
	Property dFirstSale() As Integer
	Property dLastSale() As Integer
	Property lOrders() As Integer
	Property cNetSales() As Decimal
	Property cNetCosts() As Decimal
	Property cFixCosts() As Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property CalendarYear() As String
	Property sNotes() As String
	''' <summary>
	''' Per-period properties take two Integer indexes, x and y. Their bounds belong to the
	''' implementation, so callers should not assume zero-based or fixed sizes.
	''' </summary>
	Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal
	''' <summary>
	''' The year-to-date totals are plain scalars. Nothing in this interface ties them to the sum of
	''' the x, y properties above.
	''' </summary>
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As Decimal
	Property cYTDFinCosts() As Decimal
	Property cYTDFinFixed() As Decimal
	Property lActivityType() As Integer
	Property sMediaCode() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAMCOD
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' Key 0 is the code alone; SearchByCode takes the same single argument.
	''' </summary>
	Sub SearchByKey0(ByVal sCode As String)
	Sub SearchByCode(ByVal sCode As String)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 takes group first, then code; SearchByGroupCode takes the same arguments.
	''' </summary>
	Sub SearchByKey1(ByVal sGroup As String, ByVal sCode As String)
	Sub SearchByGroupCode(ByVal sGroup As String, ByVal sCode As String)
	Sub PopulateKey1()
	''' <summary>
	''' Key 2 extends key 1 with summary in front, giving the order summary, group, code.
	''' </summary>
	Sub SearchByKey2(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String)
	Sub SearchBySummaryGroupCode(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String)
	Sub PopulateKey2()
	''' <summary>
	''' Each Find method takes an optional btrLock that defaults to btrLock.None and reports its
	''' outcome as a Boolean.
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
	''' Typed to the concrete MTAMCOD class rather than this interface.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMCOD) As Boolean
	Function Zap() As Boolean
	
End Interface

''' <summary>
''' Field-only counterpart of IMTAMCOD, listing the same properties in the same order, with its
''' Clone typed to IMTAMCODRecord.
''' </summary>
Public Interface IMTAMCODRecord
	Property sCode() As String
	Property sGroup() As String
	Property sSummary() As String
	Property sDesc() As String
	Property dEntered() As Integer
	Property dFirstSale() As Integer
	Property dLastSale() As Integer
	Property lOrders() As Integer
	Property cNetSales() As Decimal
	Property cNetCosts() As Decimal
	Property cFixCosts() As Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property CalendarYear() As String
	Property sNotes() As String
	Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As Decimal
	Property cYTDFinCosts() As Decimal
	Property cYTDFinFixed() As Decimal
	Property lActivityType() As Integer
	Property sMediaCode() As String
	Function Clone() As IMTAMCODRecord
	
End Interface
