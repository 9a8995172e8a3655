' Exposes a MonthlySummaryRecord held by a SummaryTable through the IMTAMSUM interface, one
' summary record at a time. The scalar properties and the two-index properties read and write
' SummaryRecord directly. Opening, keying, navigation, update and insert go to the table. Each
' Find method and InsertFromSimilarTable replace SummaryRecord with the table's record after the
' call, so values read afterward come from the table rather than from the earlier object. The
' table offers a single key, the summary string, which SearchByKey0 or SearchBySummary sets.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAMSUM
	Implements IMTAMSUM
	
#Region " Private data "
	''' <summary>
	''' Created once in the constructor and never reassigned; every table operation goes through it.
	''' </summary>
	Private _MTAMSUM As SummaryTable
	''' <summary>
	''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record. It is
	''' replaced after every Find and insert, so read the properties again afterward instead of
	''' keeping the old object.
	''' </summary>
	Friend SummaryRecord As MonthlySummaryRecord
#End Region

#Region " Constructor "
	Public Sub New
		' Exceptions from creating the table or casting its record propagate to the caller with
		' their type unchanged.
		Try
			_MTAMSUM = New SummaryTable
			' Option Strict requires the explicit CType, which throws InvalidCastException if
			' GetRecord returns another record type.
			SummaryRecord = CType(_MTAMSUM.GetRecord(), MonthlySummaryRecord)
		Catch ex as Exception
			Throw ex
		End Try	
	End Sub
#End Region

#Region " Properties "
	''' <summary>
	''' This is also the value the single key is built from. Setting it here does not set the search
	''' key; only SearchByKey0 or SearchBySummary does that, on the table.
	''' </summary>
	Public Property sSummary() As String Implements IMTAMSUM.sSummary
		Get
			Return SummaryRecord.sSummary
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sSummary = Value
		End Set
	End Property
	Public Property sDesc() As String Implements IMTAMSUM.sDesc
		Get
			Return SummaryRecord.sDesc
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sDesc = Value
		End Set
	End Property
	''' <summary>
	''' These are pass-through properties with no validation; any ranges and lengths are whatever
	''' MonthlySummaryRecord enforces.
	''' </summary>
	Public Property lOrders() As Integer Implements IMTAMSUM.lOrders
		Get
			Return SummaryRecord.lOrders
		End Get
		Set(ByVal Value As Integer)
			SummaryRecord.lOrders = Value
		End Set
	End Property
	''' <summary>
	''' Money values stay Decimal from end to end, so this wrapper adds no floating-point rounding.
	''' </summary>
	Public Property cNetSales() As Decimal Implements IMTAMSUM.cNetSales
		Get
			Return SummaryRecord.cNetSales
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cNetSales = Value
		End Set
	End Property
	Public Property cNetCosts() As Decimal Implements IMTAMSUM.cNetCosts
		Get
			Return SummaryRecord.cNetCosts
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cNetCosts = Value
		End Set
	End Property
	Public Property cFixCosts() As Decimal Implements IMTAMSUM.cFixCosts
		Get
			Return SummaryRecord.cFixCosts
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cFixCosts = Value
		End Set
	End Property
	Public Property sClosed() As String Implements IMTAMSUM.sClosed
		Get
			Return SummaryRecord.sClosed
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sClosed = Value
		End Set
	End Property
	Public Property sReport() As String Implements IMTAMSUM.sReport
		Get
			Return SummaryRecord.sReport
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sReport = Value
		End Set
	End Property
	Public Property sIncBBF() As String Implements IMTAMSUM.sIncBBF
		Get
			Return SummaryRecord.sIncBBF
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sIncBBF = Value
		End Set
	End Property
	Public Property sRunBal() As String Implements IMTAMSUM.sRunBal
		Get
			Return SummaryRecord.sRunBal
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sRunBal = Value
		End Set
	End Property
	Public Property sUnused() As String Implements IMTAMSUM.sUnused
		Get
			Return SummaryRecord.sUnused
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sUnused = Value
		End Set
	End Property
	Public Property sNotes() As String Implements IMTAMSUM.sNotes
		Get
			Return SummaryRecord.sNotes
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sNotes = Value
		End Set
	End Property
	''' <summary>
	''' Unlike the cFin properties after it, this property has no Implements clause. It can
	''' therefore be reached only through an MTAMSUM reference, not through IMTAMSUM. The x and y
	''' indexes go to the record unchecked.
	''' </summary>
	Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
		Get
			Return SummaryRecord.lFinOrders(x, y)
		End Get
		Set(ByVal Value As Integer)
			SummaryRecord.lFinOrders(x, y) = Value
		End Set
	End Property
	''' <summary>
	''' Both indexes pass straight to the record; any range check on the pair happens there, not in
	''' this wrapper.
	''' </summary>
	Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IMTAMSUM.cFinSales
		Get
			Return SummaryRecord.cFinSales(x, y)
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cFinSales(x, y) = Value
		End Set
	End Property
	Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IMTAMSUM.cFinCosts
		Get
			Return SummaryRecord.cFinCosts(x, y)
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cFinCosts(x, y) = Value
		End Set
	End Property
	Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IMTAMSUM.cFinFixed
		Get
			Return SummaryRecord.cFinFixed(x, y)
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cFinFixed(x, y) = Value
		End Set
	End Property
	Public Property sRecalc() As String Implements IMTAMSUM.sRecalc
		Get
			Return SummaryRecord.sRecalc
		End Get
		Set(ByVal Value As String)
			SummaryRecord.sRecalc = Value
		End Set
	End Property
	''' <summary>
	''' The year-to-date totals are separately stored fields. Nothing in this class derives them
	''' from the indexed cFin or lFinOrders values.
	''' </summary>
	Public Property lYTDFinOrders() As Integer Implements IMTAMSUM.lYTDFinOrders
		Get
			Return SummaryRecord.lYTDFinOrders
		End Get
		Set(ByVal Value As Integer)
			SummaryRecord.lYTDFinOrders = Value
		End Set
	End Property
	Public Property cYTDFinSales() As Decimal Implements IMTAMSUM.cYTDFinSales
		Get
			Return SummaryRecord.cYTDFinSales
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cYTDFinSales = Value
		End Set
	End Property
	Public Property cYTDFinCosts() As Decimal Implements IMTAMSUM.cYTDFinCosts
		Get
			Return SummaryRecord.cYTDFinCosts
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cYTDFinCosts = Value
		End Set
	End Property
	Public Property cYTDFinFixed() As Decimal Implements IMTAMSUM.cYTDFinFixed
		Get
			Return SummaryRecord.cYTDFinFixed
		End Get
		Set(ByVal Value As Decimal)
			SummaryRecord.cYTDFinFixed = Value
		End Set
	End Property
	Public Property lGroups() As Integer Implements IMTAMSUM.lGroups
		Get
			Return SummaryRecord.lGroups
		End Get
		Set(ByVal Value As Integer)
			SummaryRecord.lGroups = Value
		End Set
	End Property
#End Region

#Region " Public Methods "
	''' <summary>
	''' Returns true only when the table's Length equals SummaryRecord.GetPosition(). A false result
	''' tells the caller that the record object and the table disagree on size.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTAMSUM.RecordLengthIsValid
		Return _MTAMSUM.Length = SummaryRecord.GetPosition()
	End Function
	Public Function GetLastError() As Integer Implements IMTAMSUM.GetLastError
		Return _MTAMSUM.GetLastError
	End Function
	''' <summary>
	''' The copy gets its own SummaryTable, which this method does not open. Only the record buffer
	''' is carried over, through CopyFrom.
	''' </summary>
	Public Function Clone() As IMTAMSUM Implements IMTAMSUM.Clone
		Dim TableCopy As MTAMSUM
		TableCopy = New MTAMSUM
		' The copy's record comes from its own table's GetRecord in the constructor. CopyFrom
		' overwrites that record's buffer rather than replacing the object.
		TableCopy.SummaryRecord._recordBuffer2.CopyFrom(SummaryRecord._recordBuffer2)
		Return TableCopy
	End Function
	''' <summary>
	''' Returns SummaryRecord.GetRecordSize(); no checksum is computed in this method.
	''' </summary>
	Public Function CRC() As Integer Implements IMTAMSUM.CRC
		Return SummaryRecord.GetRecordSize()
	End Function
#End Region

#Region " Standard Properties "
	Public ReadOnly Property TableName() As String Implements IMTAMSUM.TableName
		Get
			Return _MTAMSUM.TableName
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements IMTAMSUM.Count
		Get
			Return _MTAMSUM.Count
		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTAMSUM.Length
		Get
			Return _MTAMSUM.Length
		End Get
	End Property
	Public Function ReIndex() As Boolean Implements IMTAMSUM.ReIndex
		Return _MTAMSUM.ReIndex()
	End Function
#End Region

#Region " Standard Methods "
	''' <summary>
	''' Passes every argument, defaults included, to OpenWithTransaction and returns its result
	''' unchanged.
	''' </summary>
	Public Function Open(ByVal DataPath As String,Optional ByVal FileName As String = "",Optional ByVal OpenMode As btrOpen = btrOpen.Normal,Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAMSUM.Open
		Return _MTAMSUM.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function
	Public Function Close() As Boolean Implements IMTAMSUM.Close
		Return _MTAMSUM.Close()
	End Function
	''' <summary>
	''' SearchByKey0 and SearchBySummary make the same SetSummaryKey call, so they are
	''' interchangeable. SummaryRecord is left untouched until a Find.
	''' </summary>
	Public Sub SearchByKey0(ByVal sSummary As String) Implements IMTAMSUM.SearchByKey0
		_MTAMSUM.SetSummaryKey(sSummary)
	End Sub
	Public Sub SearchBySummary(ByVal sSummary As String) Implements IMTAMSUM.SearchBySummary
		_MTAMSUM.SetSummaryKey(sSummary)
	End Sub
	''' <summary>
	''' Takes no arguments, so WriteSummaryKey works from whatever state the table already holds.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTAMSUM.PopulateKey0
		_MTAMSUM.WriteSummaryKey()
	End Sub
	''' <summary>
	''' Each Find assigns the table's result to the function name before fetching SummaryRecord
	''' again. That fetch happens even when the search fails, so check the return value before
	''' trusting the properties.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindLessOrEqual
		FindLessOrEqual = _MTAMSUM.FindLessOrEqual(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindLessThan
		FindLessThan = _MTAMSUM.FindLessThan(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindLast
		FindLast = _MTAMSUM.FindLast(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindPrevious
		FindPrevious = _MTAMSUM.FindPrevious(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindExact
		FindExact = _MTAMSUM.FindExact(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindNext
		FindNext = _MTAMSUM.FindNext(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindFirst
		FindFirst = _MTAMSUM.FindFirst(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMSUM.FindNearest
		FindNearest = _MTAMSUM.FindNearest(LockType)
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	''' <summary>
	''' No record is passed; the table updates from its own current record.
	''' </summary>
	Public Function Update() As Boolean Implements IMTAMSUM.Update
		Return _MTAMSUM.Update()
	End Function
	''' <summary>
	''' Insert reuses the similar-table path with this instance as the source.
	''' </summary>
	Public Function Insert() As Boolean Implements IMTAMSUM.Insert
		Return InsertFromSimilarTable(Me)
	End Function
	''' <summary>
	''' Only Table.SummaryRecord is read, so the source can be an MTAMSUM that was never opened,
	''' such as one made by Clone. A clone of that record is given to SetRecord, and after the
	''' insert SummaryRecord is fetched again from this table.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTAMSUM) As Boolean Implements IMTAMSUM.InsertFromSimilarTable
		_MTAMSUM.SetRecord(Table.SummaryRecord.Clone())
		InsertFromSimilarTable = _MTAMSUM.Insert()
		SummaryRecord = CType(_MTAMSUM.GetRecord(),MonthlySummaryRecord)
	End Function
	''' <summary>
	''' Returns the table's Zap result directly.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTAMSUM.Zap
		Return _MTAMSUM.Zap()
	End Function
#End Region

End Class
