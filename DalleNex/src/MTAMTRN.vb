' Wraps an MtrnTable as an ITransactionTable, giving typed access to one AmountTransactionRecord
' at a time. Unlike the order and summary wrappers, it obtains the record through CurrentRecord:
' in the constructor, after every Find and after an insert. Properties therefore describe the
' table's record as of the last such call. Four keys are offered, each through a SearchByKeyN sub
' and a descriptively named twin that make the same call. They are code and date; group, date and
' code; summary, date, group and code; and the ID alone. The PopulateKeyN subs take no arguments
' and act on the table's own state.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAMTRN
	Implements ITransactionTable
	
#Region " Private data "
	''' <summary>
	''' Set once in the constructor; every open, key, navigation and write call is forwarded to it.
	''' </summary>
	Private _MTAMTRN As MtrnTable
	''' <summary>
	''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record. It is
	''' reassigned from CurrentRecord after each Find and insert.
	''' </summary>
	Friend TransactionRecord As AmountTransactionRecord
#End Region

#Region " Constructor "
	Public Sub New
		Try
			_MTAMTRN = New MtrnTable
			' Option Strict requires the explicit CType, which throws if CurrentRecord returns
			' another record type. The exception then reaches the caller through the rethrow.
			TransactionRecord = CType(_MTAMTRN.CurrentRecord(), AmountTransactionRecord)
		Catch ex as Exception
			Throw ex
		End Try	
	End Sub
#End Region

#Region " Properties "
	Public Property sCode() As String Implements ITransactionTable.sCode
		Get
			Return TransactionRecord.sCode
		End Get
		Set(ByVal Value As String)
			TransactionRecord.sCode = Value
		End Set
	End Property
	Public Property sGroup() As String Implements ITransactionTable.sGroup
		Get
			Return TransactionRecord.sGroup
		End Get
		Set(ByVal Value As String)
			TransactionRecord.sGroup = Value
		End Set
	End Property
	Public Property sSummary() As String Implements ITransactionTable.sSummary
		Get
			Return TransactionRecord.sSummary
		End Get
		Set(ByVal Value As String)
			TransactionRecord.sSummary = Value
		End Set
	End Property
	''' <summary>
	''' Id is the sole field of key 3, which SearchByKey3 or SearchByID set for searching. Assigning
	''' it here changes only the record.
	''' </summary>
	Public Property Id() As Integer Implements ITransactionTable.Id
		Get
			Return TransactionRecord.Id
		End Get
		Set(ByVal Value As Integer)
			TransactionRecord.Id = Value
		End Set
	End Property
	''' <summary>
	''' Dates are Integer values passed through unconverted. dDate is part of keys 0, 1 and 2.
	''' </summary>
	Public Property dDate() As Integer Implements ITransactionTable.dDate
		Get
			Return TransactionRecord.dDate
		End Get
		Set(ByVal Value As Integer)
			TransactionRecord.dDate = Value
		End Set
	End Property
	Public Property sDesc() As String Implements ITransactionTable.sDesc
		Get
			Return TransactionRecord.sDesc
		End Get
		Set(ByVal Value As String)
			TransactionRecord.sDesc = Value
		End Set
	End Property
	''' <summary>
	''' Decimal amounts pass through unchanged, with no rounding in this wrapper.
	''' </summary>
	Public Property cCost1() As Decimal Implements ITransactionTable.cCost1
		Get
			Return TransactionRecord.cCost1
		End Get
		Set(ByVal Value As Decimal)
			TransactionRecord.cCost1 = Value
		End Set
	End Property
	Public Property cCost2() As Decimal Implements ITransactionTable.cCost2
		Get
			Return TransactionRecord.cCost2
		End Get
		Set(ByVal Value As Decimal)
			TransactionRecord.cCost2 = Value
		End Set
	End Property
	''' <summary>
	''' Operator is a reserved word in Visual Basic, so the property name is bracketed. The record
	''' member after the dot needs no brackets.
	''' </summary>
	Public Property [Operator]() As String Implements ITransactionTable.Operator
		Get
			Return TransactionRecord.Operator
		End Get
		Set(ByVal Value As String)
			TransactionRecord.Operator = Value
		End Set
	End Property
	Public Property dChgDate() As Integer Implements ITransactionTable.dChgDate
		Get
			Return TransactionRecord.dChgDate
		End Get
		Set(ByVal Value As Integer)
			TransactionRecord.dChgDate = Value
		End Set
	End Property
	Public Property sUnused() As String Implements ITransactionTable.sUnused
		Get
			Return TransactionRecord.sUnused
		End Get
		Set(ByVal Value As String)
			TransactionRecord.sUnused = Value
		End Set
	End Property
#End Region

#Region " Public Methods "
	''' <summary>
	''' Returns true only when the table's Length equals TransactionRecord.GetPosition(). This lets
	''' callers detect a record object and table that disagree on size.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements ITransactionTable.RecordLengthIsValid
		Return _MTAMTRN.Length = TransactionRecord.GetPosition()
	End Function
	Public Function GetLastError() As Integer Implements ITransactionTable.GetLastError
		Return _MTAMTRN.GetLastError
	End Function
	''' <summary>
	''' The copy builds its own MtrnTable, which is left unopened, and takes over only the record
	''' buffer through CopyFrom.
	''' </summary>
	Public Function Clone() As ITransactionTable Implements ITransactionTable.Clone
		Dim TableCopy As MTAMTRN
		TableCopy = New MTAMTRN
		TableCopy.TransactionRecord._recordBuffer2.CopyFrom(TransactionRecord._recordBuffer2)
		Return TableCopy
	End Function
	''' <summary>
	''' Unlike the order and summary wrappers, which call GetRecordSize, this method calls
	''' RecordLength on the record.
	''' </summary>
	Public Function CRC() As Integer Implements ITransactionTable.CRC
		' Returns the record's buffer checksum, which RecordLength computes.
		Return TransactionRecord.RecordLength()
	End Function
#End Region

#Region " Standard Properties "
	Public ReadOnly Property TableName() As String Implements ITransactionTable.TableName
		Get
			Return _MTAMTRN.TableName
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements ITransactionTable.Count
		Get
			Return _MTAMTRN.Count
		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements ITransactionTable.Length
		Get
			Return _MTAMTRN.Length
		End Get
	End Property
	Public Function ReIndex() As Boolean Implements ITransactionTable.ReIndex
		Return _MTAMTRN.ReIndex()
	End Function
#End Region

#Region " Standard Methods "
	''' <summary>
	''' Arguments pass unchanged to OpenForTransaction, and the result is the table's.
	''' </summary>
	Public Function Open(ByVal DataPath As String,Optional ByVal FileName As String = "",Optional ByVal OpenMode As btrOpen = btrOpen.Normal,Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ITransactionTable.Open
		Return _MTAMTRN.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function
	Public Function Close() As Boolean Implements ITransactionTable.Close
		Return _MTAMTRN.Close()
	End Function
	''' <summary>
	''' Key 0: SearchByKey0 and SearchByCodeDate both call WriteCodeRecord with code then date, so
	''' the two must stay in step.
	''' </summary>
	Public Sub SearchByKey0(ByVal sCode As String, ByVal dDate As Integer) Implements ITransactionTable.SearchByKey0
		_MTAMTRN.WriteCodeRecord(sCode,dDate)
	End Sub
	Public Sub SearchByCodeDate(ByVal sCode As String, ByVal dDate As Integer) Implements ITransactionTable.SearchByCodeDate
		_MTAMTRN.WriteCodeRecord(sCode,dDate)
	End Sub
	''' <summary>
	''' The PopulateKey subs take no arguments, so each works from state the table already holds.
	''' TransactionRecord is not fetched again afterward.
	''' </summary>
	Public Sub PopulateKey0() Implements ITransactionTable.PopulateKey0
		_MTAMTRN.WriteCurrentRecord()
	End Sub
	''' <summary>
	''' Key 1 is group, date and code, and the arguments go to WriteDateCodeRecord in that order.
	''' Swapping them changes the key that is built.
	''' </summary>
	Public Sub SearchByKey1(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String) Implements ITransactionTable.SearchByKey1
		_MTAMTRN.WriteDateCodeRecord(sGroup,dDate,sCode)
	End Sub
	Public Sub SearchByGroupDateCode(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String) Implements ITransactionTable.SearchByGroupDateCode
		_MTAMTRN.WriteDateCodeRecord(sGroup,dDate,sCode)
	End Sub
	Public Sub PopulateKey1() Implements ITransactionTable.PopulateKey1
		_MTAMTRN.PutGroupRecord()
	End Sub
	''' <summary>
	''' Key 2 takes summary, date, group and code in that order. Both this sub and
	''' SearchBySummaryDateGroupCode call WriteSummaryRecord.
	''' </summary>
	Public Sub SearchByKey2(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String) Implements ITransactionTable.SearchByKey2
		_MTAMTRN.WriteSummaryRecord(sSummary,dDate,sGroup,sCode)
	End Sub
	Public Sub SearchBySummaryDateGroupCode(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String) Implements ITransactionTable.SearchBySummaryDateGroupCode
		_MTAMTRN.WriteSummaryRecord(sSummary,dDate,sGroup,sCode)
	End Sub
	Public Sub PopulateKey2() Implements ITransactionTable.PopulateKey2
		_MTAMTRN.WriteFullSummary()
	End Sub
	''' <summary>
	''' Key 3 is the ID alone, shared with SearchByID through WriteIdRecord.
	''' </summary>
	Public Sub SearchByKey3(ByVal lID As Integer) Implements ITransactionTable.SearchByKey3
		_MTAMTRN.WriteIdRecord(lID)
	End Sub
	Public Sub SearchByID(ByVal lID As Integer) Implements ITransactionTable.SearchByID
		_MTAMTRN.WriteIdRecord(lID)
	End Sub
	Public Sub PopulateKey3() Implements ITransactionTable.PopulateKey3
		_MTAMTRN.PutCurrentId()
	End Sub
	''' <summary>
	''' The table's Boolean result is stored first, and then TransactionRecord is fetched again
	''' whether or not the search succeeded. Check the result before reading the properties.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindLessOrEqual
		FindLessOrEqual = _MTAMTRN.FindLessOrEqual(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindLessThan
		FindLessThan = _MTAMTRN.FindLessThan(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindLast
		FindLast = _MTAMTRN.FindLast(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindPrevious
		FindPrevious = _MTAMTRN.FindPrevious(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindExact
		FindExact = _MTAMTRN.FindExact(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindNext
		FindNext = _MTAMTRN.FindNext(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindFirst
		FindFirst = _MTAMTRN.FindFirst(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ITransactionTable.FindNearest
		FindNearest = _MTAMTRN.FindNearest(LockType)
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	''' <summary>
	''' Update sends no record; it works on the table's current record.
	''' </summary>
	Public Function Update() As Boolean Implements ITransactionTable.Update
		Return _MTAMTRN.Update()
	End Function
	''' <summary>
	''' Insert is InsertFromSimilarTable with this instance as the source.
	''' </summary>
	Public Function Insert() As Boolean Implements ITransactionTable.Insert
		Return InsertFromSimilarTable(Me)
	End Function
	''' <summary>
	''' Only Table.TransactionRecord is read, so the source may be an instance that was never
	''' opened, such as a Clone. A clone of its record goes to SetRecord, and the record is then
	''' fetched again so this instance reflects the table after the insert.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTAMTRN) As Boolean Implements ITransactionTable.InsertFromSimilarTable
		_MTAMTRN.SetRecord(Table.TransactionRecord.Clone())
		InsertFromSimilarTable = _MTAMTRN.Insert()
		TransactionRecord = CType(_MTAMTRN.CurrentRecord(),AmountTransactionRecord)
	End Function
	''' <summary>
	''' Returns the table's Zap result as is.
	''' </summary>
	Public Function Zap() As Boolean Implements ITransactionTable.Zap
		Return _MTAMTRN.Zap()
	End Function
#End Region

End Class
