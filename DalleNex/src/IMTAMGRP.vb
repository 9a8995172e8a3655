''' <summary>
''' Declares a table contract, IGroupTable, and a record contract, IMTAMGRPRecord, over the same
''' fields keyed by group. The fields include summary, description, integer-typed dates, totals,
''' flag strings, notes, two-index per-period figures and year-to-date totals. Unlike the code-level
''' interfaces in IMTAMCOD, it has no code field. It adds a one-index cCostAmts, sRecalc and lCodes.
''' Keys are group alone, or summary then group.
''' </summary>
Public Interface IGroupTable
	 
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
	''' <summary>
	''' cCostAmts takes a single Integer index, unlike the two-index per-period properties below.
	''' Its bounds come from the implementing class.
	''' </summary>
	Property cCostAmts(ByVal x As Integer) As Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property CalendarYear() As String
	Property sNotes() As String
	''' <summary>
	''' Each per-period property takes two Integer indexes, x and y, the same shape as in the
	''' code-level interfaces.
	''' </summary>
	Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal
	Property sRecalc() As String
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As Decimal
	Property cYTDFinCosts() As Decimal
	Property cYTDFinFixed() As Decimal
	Property lCodes() As Integer
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IGroupTable
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' Key 0 is the group alone; SearchByGroup takes the same argument.
	''' </summary>
	Sub SearchByKey0(ByVal sGroup As String)
	Sub SearchByGroup(ByVal sGroup As String)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 puts summary ahead of group, the same leading pair as key 2 of IMTAMCOD but without
	''' the code.
	''' </summary>
	Sub SearchByKey1(ByVal sSummary As String, ByVal sGroup As String)
	Sub SearchBySummaryGroup(ByVal sSummary As String, ByVal sGroup As String)
	Sub PopulateKey1()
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
	''' Takes AnalysisGroupTable, a concrete class whose name differs from this interface, so
	''' implementations are bound to that type.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As AnalysisGroupTable) As Boolean
	Function Zap() As Boolean

End Interface

''' <summary>
''' Field-only counterpart of IGroupTable, including cCostAmts, sRecalc and lCodes, with its Clone
''' typed to IMTAMGRPRecord.
''' </summary>
Public Interface IMTAMGRPRecord
	 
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
	Property cCostAmts(ByVal x As Integer) As Decimal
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
	Property sRecalc() As String
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As Decimal
	Property cYTDFinCosts() As Decimal
	Property cYTDFinFixed() As Decimal
	Property lCodes() As Integer
	Function Clone() As IMTAMGRPRecord

	
End Interface
