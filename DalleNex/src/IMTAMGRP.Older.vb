' Declares the contract for a keyed table of group records, where one object exposes a row's
' fields as properties and also opens, searches, positions, updates and inserts rows in the table.
' Key values are supplied through the SearchBy and PopulateKey members. The Find members each take
' an optional lock type and return Boolean, and GetLastError returns an Integer status. Option
' Strict Off here permits late binding and implicit narrowing in this file.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAMGRP
	Property sGroup() As String
	Property sSummary() As String
	Property sDesc() As String
	''' <summary>
	''' The d-prefixed date fields are typed Integer, not Date, so callers work with the integer
	''' form the table stores.
	''' </summary>
	Property dEntered() As Integer
	Property dFirstSale() As Integer
	Property dLastSale() As Integer
	Property lOrders() As Integer
	''' <summary>
	''' Money fields are Decimal in .NET but marshal as an unmanaged Currency value, a 64-bit
	''' integer scaled by 10,000, so at most four decimal places survive across the interop
	''' boundary.
	''' </summary>
	Property cNetSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cNetCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFixCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	''' <summary>
	''' cCostAmts is the only property with a single index; the financial properties below take two.
	''' </summary>
	Property cCostAmts(ByVal x As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sClosed() As String
	Property sReport() As String
	Property sIncBBF() As String
	Property sRunBal() As String
	Property sCalYr() As String
	Property sNotes() As String
	''' <summary>
	''' lFinOrders, cFinSales, cFinCosts and cFinFixed form four parallel grids addressed by the
	''' same x and y, and the lYTD and cYTD properties below hold one scalar for each of those four
	''' measures.
	''' </summary>
	Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
	Property cFinSales(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sRecalc() As String
	Property lYTDFinOrders() As Integer
	Property cYTDFinSales() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinCosts() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cYTDFinFixed() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property lCodes() As Integer
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAMGRP
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	''' <summary>
	''' FileName defaults to an empty string, the open mode to btrOpen.Normal and the transaction id
	''' to eTrxNone, so Open with only a data path is a valid call.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTI.CONSTANTS.btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' SearchByKey0 and SearchByGroup share one signature, each taking only the group value.
	''' </summary>
	Sub SearchByKey0(ByVal sGroup As String)
	Sub SearchByGroup(ByVal sGroup As String)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 takes summary before group; both are String, so swapped arguments compile without
	''' complaint and must be avoided.
	''' </summary>
	Sub SearchByKey1(ByVal sSummary As String, ByVal sGroup As String)
	Sub SearchBySummaryGroup(ByVal sSummary As String, ByVal sGroup As String)
	Sub PopulateKey1()
	''' <summary>
	''' Every Find member takes an optional btrLock that defaults to None, so no lock is requested
	''' unless the caller passes one.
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
	''' Takes the concrete MTAMGRP class rather than this interface, so only that type can be
	''' passed.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMGRP) As Boolean
	Function Zap() As Boolean
End Interface
