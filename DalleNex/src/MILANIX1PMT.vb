' Wraps a payment-allocation table and its current record, exposing pay batch, pay date,
' reconciliation flag, invoice batch, allocated amount, remaining balance and a balance flag
' through IPaymentAllocationTableOne. The properties read and write _paymentRecord, while every
' file, search and write call goes to ORM. After each Find and each insert, the table's current
' record is read again and cast to PaymentRecord, so the properties follow the row just reached.
' Two keys are offered: key 0 on the pay batch and key 1 on the invoice batch. Each key has a
' SearchByKeyN method, a named alias making the same call, and a PopulateKeyN method that takes no
' values. The Find methods take only a lock type, so key values come from those calls.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Public Class MILANIX1PMT
    Implements IPaymentAllocationTableOne
    ''' <summary>
    ''' Table object for every file, search and write call. It is assigned only in the constructor
    ''' and never replaced.
    ''' </summary>
    Private ORM As W1PaymentTable
    ''' <summary>
    ''' Record behind the properties. It is reassigned after each Find and after
    ''' InsertFromSimilarTable, so a reference held from before may not match the table's current
    ''' row.
    ''' </summary>
    Friend _paymentRecord As PaymentRecord

    ''' <summary>
    ''' Creates the table and casts its current record to PaymentRecord before any Open. If the cast
    ''' or the construction fails, the Catch rethrows and no instance is returned.
    ''' </summary>
    Public Sub New()
        Try
            Me.ORM = New W1PaymentTable
            Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Pay batch; it is the value key 0 searches on.
    ''' </summary>
    Property lPayBatch As Integer Implements IPaymentAllocationTableOne.lPayBatch
        Get
            Return _paymentRecord.lPayBatch
        End Get
        Set(ByVal value As Integer)
            _paymentRecord.lPayBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Pay date, held as an Integer and passed through unchanged.
    ''' </summary>
    Property dPayDate As Integer Implements IPaymentAllocationTableOne.dPayDate
        Get
            Return _paymentRecord.dPayDate
        End Get
        Set(ByVal value As Integer)
            _paymentRecord.dPayDate = value
        End Set
    End Property

    ''' <summary>
    ''' Reconciliation flag, passed through as a String with no check on its content.
    ''' </summary>
    Property sReconYN As String Implements IPaymentAllocationTableOne.sReconYN
        Get
            Return _paymentRecord.sReconYN
        End Get
        Set(ByVal value As String)
            _paymentRecord.sReconYN = value
        End Set
    End Property

    ''' <summary>
    ''' Invoice batch; it is the value key 1 searches on.
    ''' </summary>
    Property lInvBatch As Integer Implements IPaymentAllocationTableOne.lInvBatch
        Get
            Return _paymentRecord.lInvBatch
        End Get
        Set(ByVal value As Integer)
            _paymentRecord.lInvBatch = value
        End Set
    End Property

    ''' <summary>
    ''' Allocated amount and remaining balance are Decimal. The two properties are independent, and
    ''' setting one does not recompute the other.
    ''' </summary>
    Property cAllocAmt As Decimal Implements IPaymentAllocationTableOne.cAllocAmt
        Get
            Return _paymentRecord.cAllocAmt
        End Get
        Set(ByVal value As Decimal)
            _paymentRecord.cAllocAmt = value
        End Set
    End Property

    Property cRemBal As Decimal Implements IPaymentAllocationTableOne.cRemBal
        Get
            Return _paymentRecord.cRemBal
        End Get
        Set(ByVal value As Decimal)
            _paymentRecord.cRemBal = value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as sIRBal but stored in the record's IrBalanceFlag member, so searches of the record
    ''' code need the record's name.
    ''' </summary>
    Property sIRBal As String Implements IPaymentAllocationTableOne.sIRBal
        Get
            Return _paymentRecord.IrBalanceFlag
        End Get
        Set(ByVal value As String)
            _paymentRecord.IrBalanceFlag = value
        End Set
    End Property

    ''' <summary>
    ''' Compares the length the table reports with the position the current record returns. It is
    ''' true only on an exact match.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IPaymentAllocationTableOne.RecordLengthIsValid
        Return ORM.Length = _paymentRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IPaymentAllocationTableOne.GetLastError
        Return ORM.GetLastError
    End Function

    ''' <summary>
    ''' Builds a new instance, with its own table and initial record, and copies this record's
    ''' buffer into the new record through CopyFrom. Only buffer contents move, and the result is
    ''' typed as the interface, so callers must cast back to MILANIX1PMT to pass it to
    ''' InsertFromSimilarTable.
    ''' </summary>
    Public Function Clone() As IPaymentAllocationTableOne Implements IPaymentAllocationTableOne.Clone
        Dim obj As New MILANIX1PMT

        obj._paymentRecord._recordBuffer2.CopyFrom(Me._paymentRecord._recordBuffer2)
        Return obj
    End Function

    ''' <summary>
    ''' Returns RecordLength() of the current record; the table is not consulted.
    ''' </summary>
    Public Function CRC() As Integer Implements IPaymentAllocationTableOne.CRC
        CRC = _paymentRecord.RecordLength()
    End Function

    Public ReadOnly Property TableName As String Implements IPaymentAllocationTableOne.TableName
        Get
            Return Me.ORM.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements IPaymentAllocationTableOne.Count
        Get
            Return Me.ORM.Count
        End Get
    End Property

    Public ReadOnly Property Length As Integer Implements IPaymentAllocationTableOne.Length
        Get
            Return Me.ORM.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IPaymentAllocationTableOne.ReIndex
        Return Me.ORM.ReIndex
    End Function

    ''' <summary>
    ''' Unlike the other wrappers, this one opens through OpenTable rather than OpenWithTransaction,
    ''' but it still passes all four arguments. The defaults are an empty file name, btrOpen.Normal
    ''' and TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IPaymentAllocationTableOne.Open
        Return Me.ORM.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IPaymentAllocationTableOne.Close
        Return Me.ORM.Close
    End Function

    ''' <summary>
    ''' Same call as SearchByPayBatch. It hands the pay batch to the table for a key-0 Find.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lPayBatch As Integer) Implements IPaymentAllocationTableOne.SearchByKey0
        Me.ORM.WritePayBatch(lPayBatch)
    End Sub

    Public Sub SearchByPayBatch(ByVal lPayBatch As Integer) Implements IPaymentAllocationTableOne.SearchByPayBatch
        Me.ORM.WritePayBatch(lPayBatch)
    End Sub

    ''' <summary>
    ''' Takes no arguments; WritePayBatchFromRecord builds key 0 without any value passed from here.
    ''' </summary>
    Public Sub PopulateKey0() Implements IPaymentAllocationTableOne.PopulateKey0
        Me.ORM.WritePayBatchFromRecord()
    End Sub

    ''' <summary>
    ''' Same call as SearchByInvBatch. It supplies the invoice batch for key 1, so choosing
    ''' SearchByKey0 or SearchByKey1 before a Find decides which field is matched.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lInvBatch As Integer) Implements IPaymentAllocationTableOne.SearchByKey1
        Me.ORM.WriteInvBatch(lInvBatch)
    End Sub

    Public Sub SearchByInvBatch(ByVal lInvBatch As Integer) Implements IPaymentAllocationTableOne.SearchByInvBatch
        Me.ORM.WriteInvBatch(lInvBatch)
    End Sub

    ''' <summary>
    ''' Takes no arguments; WriteInvBatchFromRecord builds key 1 without any value passed from here.
    ''' </summary>
    Public Sub PopulateKey1() Implements IPaymentAllocationTableOne.PopulateKey1
        Me.ORM.WriteInvBatchFromRecord()
    End Sub

    ''' <summary>
    ''' Every Find method below takes the table's Boolean as its result and then re-reads and casts
    ''' the current record, even after a failed search. A record of the wrong type makes the CType
    ''' throw after the search has already run.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindLessOrEqual
        FindLessOrEqual = Me.ORM.FindLessOrEqual(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindLessThan
        FindLessThan = Me.ORM.FindLessThan(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindLast
        FindLast = Me.ORM.FindLast(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindPrevious
        FindPrevious = Me.ORM.FindPrevious(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindExact
        FindExact = Me.ORM.FindExact(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindNext
        FindNext = Me.ORM.FindNext(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindFirst
        FindFirst = Me.ORM.FindFirst(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableOne.FindNearest
        FindNearest = Me.ORM.FindNearest(LockType)
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    ''' <summary>
    ''' Returns the table's Update result. No record is bound first and none is re-read afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IPaymentAllocationTableOne.Update
        Return Me.ORM.Update
    End Function

    ''' <summary>
    ''' Inserts this instance's own record by naming itself as the source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IPaymentAllocationTableOne.Insert
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Binds Clone() of the source's record to the table with BindRecord rather than the source's
    ''' record object, inserts, and then re-reads the record. The Boolean from ORM.Insert is
    ''' returned, and the re-read runs whether or not the insert succeeded.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MILANIX1PMT) As Boolean Implements IPaymentAllocationTableOne.InsertFromSimilarTable
        Me.ORM.BindRecord(Table._paymentRecord.Clone())
        InsertFromSimilarTable = ORM.Insert
        Me._paymentRecord = CType(Me.ORM.CurrentRecord(), PaymentRecord)
    End Function

    ''' <summary>
    ''' Returns the table's Zap result. _paymentRecord is not refreshed, so the properties keep the
    ''' previous values.
    ''' </summary>
    Public Function Zap() As Boolean Implements IPaymentAllocationTableOne.Zap
        Return Me.ORM.Zap
    End Function

End Class
