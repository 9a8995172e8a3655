' Wraps an ExportTable whose records hold an Integer date, a batch number, a type and a
' description, exposed as properties over Record. Four keys are searchable: date with batch, batch
' alone, date with batch and type, and type with date. Each key has a Search method taking the key
' parts and a Populate method taking none. After any Find or insert, Record is reassigned from
' MyTable.CurrentRecord, so the properties show what the table last produced.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAVEXC
    Implements IMTAVEXC
    Private MyTable As ExportTable
    ''' <summary>
    ''' Friend so another instance's record is reachable from InsertFromSimilarTable and Clone.
    ''' </summary>
    Friend Record As ExportRecord
    Public Sub New()
        MyBase.New()
        ' Errors creating the table, or casting CurrentRecord to ExportRecord, leave the
        ' constructor as exceptions.
        Try
            MyTable = New ExportTable
            Record = CType(MyTable.CurrentRecord(), ExportRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property dDate() As Integer Implements IMTAVEXC.dDate
        Get
            Return Record.dDate
        End Get
        Set(ByVal value As Integer)
            Record.dDate = value
        End Set
    End Property
    ''' <summary>
    ''' lBatch appears in three of the four keys, and dDate in three as well.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTAVEXC.lBatch
        Get
            Return Record.lBatch
        End Get
        Set(ByVal value As Integer)
            Record.lBatch = value
        End Set
    End Property
    Public Property sType() As String Implements IMTAVEXC.sType
        Get
            Return Record.sType
        End Get
        Set(ByVal value As String)
            Record.sType = value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAVEXC.sDesc
        Get
            Return Record.sDesc
        End Get
        Set(ByVal value As String)
            Record.sDesc = value
        End Set
    End Property
    ''' <summary>
    ''' Compares MyTable.Length with Record.GetPosition(); 72 against 72 gives True, and 72 against
    ''' 70 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAVEXC.RecordLengthIsValid
        Return (MyTable.Length = Record.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IMTAVEXC.GetLastError
        Return MyTable.GetLastError()
    End Function
    ''' <summary>
    ''' A new wrapper builds its own table and record, and only this record's _recordBuffer2 is
    ''' copied into it. The clone's table is not opened here.
    ''' </summary>
    Public Function Clone() As IMTAVEXC Implements IMTAVEXC.Clone
        Dim MyClone As New MTAVEXC
        MyClone.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Return MyClone
    End Function
    Public Function CRC() As Integer Implements IMTAVEXC.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        Return Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAVEXC.TableName
        Get
            Return MyTable.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAVEXC.Count
        Get
            Return MyTable.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAVEXC.Length
        Get
            Return MyTable.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVEXC.ReIndex
        Return MyTable.ReIndex()
    End Function
    ''' <summary>
    ''' Forwards to OpenWithTransaction; with the defaults, FileName is empty and TrxID is eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAVEXC.Open
        Return MyTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVEXC.Close
        Return MyTable.Close()
    End Function
    ''' <summary>
    ''' Key 0 takes date then batch, and SearchByDateBatch is the same call. Find methods take no
    ''' key, so they act on what one of these Search calls set.
    ''' </summary>
    Public Sub SearchByKey0(ByVal dDate As Integer,
                           ByVal lBatch As Integer) Implements IMTAVEXC.SearchByKey0
        MyTable.WriteDateAndBatch(dDate, lBatch)
    End Sub
    Public Sub SearchByDateBatch(ByVal dDate As Integer,
                           ByVal lBatch As Integer) Implements IMTAVEXC.SearchByDateBatch
        MyTable.WriteDateAndBatch(dDate, lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVEXC.PopulateKey0
        MyTable.WriteDateAndBatchFromRecord()
    End Sub
    ''' <summary>
    ''' Key 1 uses the batch alone, with no date part.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAVEXC.SearchByKey1
        MyTable.WriteBatch(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAVEXC.SearchByBatch
        MyTable.WriteBatch(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTAVEXC.PopulateKey1
        MyTable.WriteBatchFromRecord()
    End Sub
    ''' <summary>
    ''' Key 2 extends key 0 with the type, in the order date, batch, type.
    ''' </summary>
    Public Sub SearchByKey2(ByVal dDate As Integer,
                           ByVal lBatch As Integer,
                           ByVal sType As String) Implements IMTAVEXC.SearchByKey2
        MyTable.WriteDateBatchAndType(dDate, lBatch, sType)
    End Sub
    Public Sub SearchByDateBatchType(ByVal dDate As Integer,
                           ByVal lBatch As Integer,
                           ByVal sType As String) Implements IMTAVEXC.SearchByDateBatchType
        MyTable.WriteDateBatchAndType(dDate, lBatch, sType)
    End Sub
    Public Sub PopulateKey2() Implements IMTAVEXC.PopulateKey2
        MyTable.WriteDateBatchAndTypeFromRecord()
    End Sub
    ''' <summary>
    ''' Key 3 leads with the type, then the date, and has no batch part.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sType As String,
                           ByVal dDate As Integer) Implements IMTAVEXC.SearchByKey3
        MyTable.WriteTypeAndDate(sType, dDate)
    End Sub
    Public Sub SearchByTypeDate(ByVal sType As String,
                           ByVal dDate As Integer) Implements IMTAVEXC.SearchByTypeDate
        MyTable.WriteTypeAndDate(sType, dDate)
    End Sub
    ''' <summary>
    ''' Takes no value; the type and date come from what MyTable already holds.
    ''' </summary>
    Public Sub PopulateKey3() Implements IMTAVEXC.PopulateKey3
        MyTable.WriteTypeAndDateFromRecord()
    End Sub
    ''' <summary>
    ''' The result is kept while Record is re-read from CurrentRecord on success and failure alike;
    ''' the other Find methods repeat this.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindLessOrEqual
        FindLessOrEqual = MyTable.FindLessOrEqual(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindLessThan
        FindLessThan = MyTable.FindLessThan(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindLast
        FindLast = MyTable.FindLast(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindPrevious
        FindPrevious = MyTable.FindPrevious(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindExact
        FindExact = MyTable.FindExact(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindNext
        FindNext = MyTable.FindNext(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindFirst
        FindFirst = MyTable.FindFirst(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVEXC.FindNearest
        FindNearest = MyTable.FindNearest(LockType)
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    ''' <summary>
    ''' No record is passed; the table updates from its own state.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAVEXC.Update
        Return MyTable.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVEXC.Insert
        Return InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' SetRecord takes a clone of Table.Record, Insert runs, and Record is re-read from
    ''' CurrentRecord whatever Insert returned. Insert calls this with Me.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAVEXC) As Boolean Implements IMTAVEXC.InsertFromSimilarTable
        MyTable.SetRecord(Table.Record.Clone())
        InsertFromSimilarTable = MyTable.Insert()
        Record = CType(MyTable.CurrentRecord(), ExportRecord)
    End Function
    ''' <summary>
    ''' Record is not re-read after Zap, so the properties keep the last record's values.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAVEXC.Zap
        Return MyTable.Zap()
    End Function
End Class
