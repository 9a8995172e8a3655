' Wraps an MrpOrderTable behind the IOrderPrintTable interface and exposes one order-print record
' at a time through typed properties. The constructor creates the table and takes its record
' object. After that, the properties read and write that Record, while Open, the key-setting subs,
' the Find methods, Update and Insert go to the table. Every Find method and the insert path fetch
' Record again from the table after the call, so property values describe the record the table
' holds after the last such operation. The SearchBy and PopulateKey calls act only on the table,
' so no property value changes until a Find fetches Record again.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAMRP
	Implements IOrderPrintTable
	
#Region " Private data "
	''' <summary>
	''' The underlying table, to which every data and navigation call is forwarded. It is created
	''' once in the constructor and never reassigned.
	''' </summary>
	Private _MTAMRP As MrpOrderTable
	''' <summary>
	''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record. It is
	''' replaced, not modified in place, after each Find and insert, so any reference held elsewhere
	''' keeps pointing at the old object.
	''' </summary>
	Friend Record As MrpOrderRecord
#End Region

#Region " Constructor "
	Public Sub New
		' A failure while creating the table or casting its record is thrown on to the caller, so
		' no instance is returned.
		Try
			_MTAMRP = New MrpOrderTable
			' Option Strict requires this explicit cast. CType throws InvalidCastException if
			' GetRecord returns some other record type.
			Record = CType(_MTAMRP.GetRecord(), MrpOrderRecord)
		Catch ex as Exception
			Throw ex
		End Try	
	End Sub
#End Region

#Region " Properties "
	''' <summary>
	''' All the record properties are plain pass-throughs to Record, with no validation or trimming
	''' here. Any rules on lengths or values are those of MrpOrderRecord.
	''' </summary>
	Public Property OrderNumber() As Integer Implements IOrderPrintTable.OrderNumber
		Get
			Return Record.OrderNumber
		End Get
		Set(ByVal Value As Integer)
			Record.OrderNumber = Value
		End Set
	End Property
	Public Property sStatus() As String Implements IOrderPrintTable.sStatus
		Get
			Return Record.sStatus
		End Get
		Set(ByVal Value As String)
			Record.sStatus = Value
		End Set
	End Property
	Public Property sPrintDocket() As String Implements IOrderPrintTable.sPrintDocket
		Get
			Return Record.sPrintDocket
		End Get
		Set(ByVal Value As String)
			Record.sPrintDocket = Value
		End Set
	End Property
	Public Property sPrintInvoice() As String Implements IOrderPrintTable.sPrintInvoice
		Get
			Return Record.sPrintInvoice
		End Get
		Set(ByVal Value As String)
			Record.sPrintInvoice = Value
		End Set
	End Property
	Public Property sPostInvoice() As String Implements IOrderPrintTable.sPostInvoice
		Get
			Return Record.sPostInvoice
		End Get
		Set(ByVal Value As String)
			Record.sPostInvoice = Value
		End Set
	End Property
	''' <summary>
	''' The value is a Double, not a DateTime, and is passed through unconverted. It is also the
	''' second part of the key that SearchByKey2 sets.
	''' </summary>
	Public Property dtDateTime() As Double Implements IOrderPrintTable.dtDateTime
		Get
			Return Record.dtDateTime
		End Get
		Set(ByVal Value As Double)
			Record.dtDateTime = Value
		End Set
	End Property
	Public Property sPostPaymentOnly() As String Implements IOrderPrintTable.sPostPaymentOnly
		Get
			Return Record.sPostPaymentOnly
		End Get
		Set(ByVal Value As String)
			Record.sPostPaymentOnly = Value
		End Set
	End Property
	Public Property sUnused() As String Implements IOrderPrintTable.sUnused
		Get
			Return Record.sUnused
		End Get
		Set(ByVal Value As String)
			Record.sUnused = Value
		End Set
	End Property
#End Region

#Region " Public Methods "
	''' <summary>
	''' Returns true only when the table's Length equals the value Record.GetPosition() returns. A
	''' caller can use it to check that the record object and the table agree on size before relying
	''' on them.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IOrderPrintTable.RecordLengthIsValid
		Return _MTAMRP.Length = Record.GetPosition()
	End Function
	Public Function GetLastError() As Integer Implements IOrderPrintTable.GetLastError
		Return _MTAMRP.GetLastError
	End Function
	''' <summary>
	''' The copy builds its own MrpOrderTable, which is not opened here, and receives only the
	''' record buffer through CopyFrom. The open state and position stay with this instance.
	''' </summary>
	Public Function Clone() As IOrderPrintTable Implements IOrderPrintTable.Clone
		Dim TableCopy As MTAMRP
		TableCopy = New MTAMRP
		TableCopy.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
		Return TableCopy
	End Function
	''' <summary>
	''' Returns Record.GetRecordSize(); no checksum is computed in this method.
	''' </summary>
	Public Function CRC() As Integer Implements IOrderPrintTable.CRC
		Return Record.GetRecordSize()
	End Function
#End Region

#Region " Standard Properties "
	Public ReadOnly Property TableName() As String Implements IOrderPrintTable.TableName
		Get
			Return _MTAMRP.TableName
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements IOrderPrintTable.Count
		Get
			Return _MTAMRP.Count
		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IOrderPrintTable.Length
		Get
			Return _MTAMRP.Length
		End Get
	End Property
	Public Function ReIndex() As Boolean Implements IOrderPrintTable.ReIndex
		Return _MTAMRP.ReIndex()
	End Function
#End Region

#Region " Standard Methods "
	''' <summary>
	''' The optional arguments pass straight through to OpenTransaction, so its defaults are the
	''' ones declared in this signature. The Boolean result is the table's, unchanged.
	''' </summary>
	Public Function Open(ByVal DataPath As String,Optional ByVal FileName As String = "",Optional ByVal OpenMode As btrOpen = btrOpen.Normal,Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IOrderPrintTable.Open
		Return _MTAMRP.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function
	Public Function Close() As Boolean Implements IOrderPrintTable.Close
		Return _MTAMRP.Close()
	End Function
	''' <summary>
	''' SearchByKey0 and SearchByStatusOrdNo are two names for the same SetStatusOrder call, so if
	''' one is changed the other must change with it. The key is set on the table only, and Record
	''' stays as it is until a Find.
	''' </summary>
	Public Sub SearchByKey0(ByVal sStatus As String, ByVal lOrdNo As Integer) Implements IOrderPrintTable.SearchByKey0
		_MTAMRP.SetStatusOrder(sStatus,lOrdNo)
	End Sub
	Public Sub SearchByStatusOrdNo(ByVal sStatus As String, ByVal lOrdNo As Integer) Implements IOrderPrintTable.SearchByStatusOrdNo
		_MTAMRP.SetStatusOrder(sStatus,lOrdNo)
	End Sub
	''' <summary>
	''' Takes no arguments, so LoadStatusOrder works from state the table already holds rather than
	''' from values passed here.
	''' </summary>
	Public Sub PopulateKey0() Implements IOrderPrintTable.PopulateKey0
		_MTAMRP.LoadStatusOrder()
	End Sub
	''' <summary>
	''' SearchByKey1 and SearchByOrdNo both set the order-number key through SetOrderNo.
	''' </summary>
	Public Sub SearchByKey1(ByVal lOrdNo As Integer) Implements IOrderPrintTable.SearchByKey1
		_MTAMRP.SetOrderNo(lOrdNo)
	End Sub
	Public Sub SearchByOrdNo(ByVal lOrdNo As Integer) Implements IOrderPrintTable.SearchByOrdNo
		_MTAMRP.SetOrderNo(lOrdNo)
	End Sub
	Public Sub PopulateKey1() Implements IOrderPrintTable.PopulateKey1
		_MTAMRP.LoadOrderNo()
	End Sub
	''' <summary>
	''' Both this sub and SearchByStatustDateTime call SetStatusDate with the status and the Double
	''' date value, in that order.
	''' </summary>
	Public Sub SearchByKey2(ByVal sStatus As String, ByVal dtDateTime As Double) Implements IOrderPrintTable.SearchByKey2
		_MTAMRP.SetStatusDate(sStatus,dtDateTime)
	End Sub
	Public Sub SearchByStatustDateTime(ByVal sStatus As String, ByVal dtDateTime As Double) Implements IOrderPrintTable.SearchByStatustDateTime
		_MTAMRP.SetStatusDate(sStatus,dtDateTime)
	End Sub
	Public Sub PopulateKey2() Implements IOrderPrintTable.PopulateKey2
		_MTAMRP.LoadStatusDate()
	End Sub
	''' <summary>
	''' Each Find stores the table's result first and then fetches Record again, on success and on
	''' failure alike. After a failed search the properties therefore show whatever GetRecord
	''' returns at that point, so check the result first. LockType defaults to btrLock.None.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindLessOrEqual
		FindLessOrEqual = _MTAMRP.FindLessOrEqual(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindLessThan
		FindLessThan = _MTAMRP.FindLessThan(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindLast
		FindLast = _MTAMRP.FindLast(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindPrevious
		FindPrevious = _MTAMRP.FindPrevious(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindExact
		FindExact = _MTAMRP.FindExact(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindNext
		FindNext = _MTAMRP.FindNext(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindFirst
		FindFirst = _MTAMRP.FindFirst(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IOrderPrintTable.FindNearest
		FindNearest = _MTAMRP.FindNearest(LockType)
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	''' <summary>
	''' No record is passed; the update acts on the table's current record as the table holds it.
	''' </summary>
	Public Function Update() As Boolean Implements IOrderPrintTable.Update
		Return _MTAMRP.Update()
	End Function
	''' <summary>
	''' Insert is InsertFromSimilarTable with this instance as the source.
	''' </summary>
	Public Function Insert() As Boolean Implements IOrderPrintTable.Insert
		Return InsertFromSimilarTable(Me)
	End Function
	''' <summary>
	''' Only Table.Record is read, so the source instance need not be open. A clone of that record
	''' is handed to SetRecord, and after the insert Record is fetched again from this table.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTAMRP) As Boolean Implements IOrderPrintTable.InsertFromSimilarTable
		_MTAMRP.SetRecord(Table.Record.Clone())
		InsertFromSimilarTable = _MTAMRP.Insert()
		Record = CType(_MTAMRP.GetRecord(),MrpOrderRecord)
	End Function
	Public Function Zap() As Boolean Implements IOrderPrintTable.Zap
		Return _MTAMRP.Zap()
	End Function
#End Region

End Class
