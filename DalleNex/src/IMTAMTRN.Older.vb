' Declares a keyed table of transaction rows. Each row is tagged with a code, a group, a summary,
' an Integer id and an Integer date, and it carries two Currency amounts plus a changed-by and
' change-date pair. Four keys order the rows: code then date; group then date then code; summary
' then date then group then code; and id alone. As with the other tables, one object holds the
' row's fields and also opens, searches, positions and writes the table, with Option Strict Off in
' effect.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Public Interface IMTAMTRN
	Property sCode() As String
	Property sGroup() As String
	Property sSummary() As String
	Property lId() As Integer
	Property dDate() As Integer
	Property sDesc() As String
	''' <summary>
	''' cCost1 and cCost2 are the only money fields, and they marshal as unmanaged Currency, which
	''' caps them at four decimal places.
	''' </summary>
	Property cCost1() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property cCost2() As <MarshalAs(UnmanagedType.Currency)> Decimal
	Property sWho() As String
	Property dChgDate() As Integer
	Property sUnused() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTAMTRN
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTI.CONSTANTS.btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' In keys 0 to 2 the date comes right after the leading field, so rows for one code, group or
	''' summary run in date order. Arguments must follow the declared order because several of them
	''' are String.
	''' </summary>
	Sub SearchByKey0(ByVal sCode As String, ByVal dDate As Integer)
	Sub SearchByCodeDate(ByVal sCode As String, ByVal dDate As Integer)
	Sub PopulateKey0()
	Sub SearchByKey1(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String)
	Sub SearchByGroupDateCode(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String)
	Sub PopulateKey1()
	Sub SearchByKey2(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String)
	Sub SearchBySummaryDateGroupCode(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String)
	Sub PopulateKey2()
	''' <summary>
	''' Key 3 is the only key made of a single Integer segment.
	''' </summary>
	Sub SearchByKey3(ByVal lId As Integer)
	Sub SearchById(ByVal lId As Integer)
	Sub PopulateKey3()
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
	''' Takes the concrete MTAMTRN class, not the interface.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMTRN) As Boolean
	Function Zap() As Boolean
End Interface
