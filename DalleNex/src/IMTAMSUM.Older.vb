' Declares a keyed table of summary records, combining one row's fields with the same open,
' search, positioning and write members as the group table. Its field set is narrower, with no
' entry or sale dates, no indexed cost amounts and no order grid, and it has lGroups where the
' group table has lCodes. It has a single key, on sSummary alone.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAMSUM
	Property sSummary() As String
	Property sDesc() As String
	Property lOrders() As Integer
	Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	''' <summary>
	''' sUnused sits where the group table carries sCalYr; it is still a String property that every
	''' implementer must supply.
	''' </summary>
	Property sUnused() As String
	Property sNotes() As String
	''' <summary>
	''' Only three two-index grids exist here, for sales, costs and fixed amounts, yet lYTDFinOrders
	''' below still keeps a year-to-date order total.
	''' </summary>
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sRecalc() As String
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lGroups() As Integer
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAMSUM
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	''' <summary>
	''' Open uses the same defaults as the other tables: an empty FileName, btrOpen.Normal and
	''' eTrxNone.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTI.CONSTANTS.btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' With only one key, SearchByKey0 and SearchBySummary both take just the summary value, and
	''' PopulateKey0 takes no arguments.
	''' </summary>
	Sub SearchByKey0(ByVal sSummary As String)
	Sub SearchBySummary(ByVal sSummary As String)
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
	''' Accepts only the concrete MTAMSUM class, not the interface.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMSUM) As Boolean
	Function Zap() As Boolean
End Interface
