' Wraps one batch-key table together with the record it currently holds, so callers can read and
' write four numeric fields, search the table, and insert or update rows. The properties read and
' write _batchRecord, while every file, search and write call is passed to ORM. Each Find and each
' insert then replaces _batchRecord with the table's record, so the properties show the row just
' reached or written. The Find methods take only a lock type, so key values are supplied
' beforehand through SearchByKey0, its alias SearchByRTDBoxBatch, or PopulateKey0.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Public Class MILANIX034
    ''' <summary>
    ''' Table object that receives every file, search, insert, update and zap call. It is assigned
    ''' only in the constructor, so each instance keeps the same table for its whole life.
    ''' </summary>
    Private ORM As BatchKeyTable
    ''' <summary>
    ''' Record that the properties act on. It is reassigned after every Find and after
    ''' InsertFromSimilarTable, so a reference taken from it earlier may no longer match what the
    ''' table now holds.
    ''' </summary>
    Friend _batchRecord As BatchKeyRecord

    ''' <summary>
    ''' Creates the table and takes its initial record before any Open, so a new instance already
    ''' has a record for the properties to use. The Catch only rethrows, so a failure in either step
    ''' reaches the caller and no instance is returned.
    ''' </summary>
    Public Sub New()
        Try
            Me.ORM = New BatchKeyTable
            Me._batchRecord = Me.ORM.GetRecord()
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The record exposes each field through an accessor method: called with no argument it reads,
    ''' and called with a value it writes. The four properties below follow that pattern, each for a
    ''' different field.
    ''' </summary>
    Property lBatch As Integer
        Get
            Return _batchRecord.FirstNumber()
        End Get
        Set(ByVal value As Integer)
            _batchRecord.FirstNumber(value)
        End Set
    End Property

    Property dBatchDate As Integer
        Get
            Return _batchRecord.SecondNumber()
        End Get
        Set(ByVal value As Integer)
            _batchRecord.SecondNumber(value)
        End Set
    End Property

    Property lRTDBox As Integer
        Get
            Return _batchRecord.ThirdNumber()
        End Get
        Set(ByVal value As Integer)
            _batchRecord.ThirdNumber(value)
        End Set
    End Property

    Property iRate As Short
        Get
            Return _batchRecord.SmallCount()
        End Get
        Set(ByVal value As Short)
            _batchRecord.SmallCount(value)
        End Set
    End Property

    ''' <summary>
    ''' Compares the length the table reports with the position the current record returns. It is
    ''' true only when the two agree exactly, and it makes no file call beyond reading Length.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return ORM.Length = _batchRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer
        Return ORM.GetLastError
    End Function

    ''' <summary>
    ''' Builds a fresh instance, whose constructor creates its own table object, then gives it
    ''' Copy() of this record. Only the record contents travel, so table calls made on the clone go
    ''' through that separate table object and not through this one.
    ''' </summary>
    Public Function Clone() As MILANIX034
        Dim obj As New MILANIX034
        obj._batchRecord = _batchRecord.Copy()
        Return obj
    End Function

    ''' <summary>
    ''' Returns whatever RecordLength() gives for the current record. No table call is involved.
    ''' </summary>
    Public Function CRC() As Integer
        Return _batchRecord.RecordLength()
    End Function

    Public ReadOnly Property TableName As String
        Get
            Return Me.ORM.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return Me.ORM.Count
        End Get
    End Property

    Public ReadOnly Property Length As Integer
        Get
            Return Me.ORM.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean
        Return Me.ORM.ReIndex
    End Function

    ''' <summary>
    ''' Passes all four arguments straight to OpenWithTransaction. When only DataPath is supplied,
    ''' the call uses an empty file name, btrOpen.Normal and TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
        Return Me.ORM.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean
        Return Me.ORM.Close
    End Function

    ''' <summary>
    ''' Makes the same call as SearchByRTDBoxBatch. Both arguments are Integer and go in
    ''' box-then-batch order, so swapping them still compiles but sets a different key.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lRTDBox As Integer, ByVal lBatch As Integer)
        Me.ORM.SetBatchKey(lRTDBox, lBatch)
    End Sub

    Public Sub SearchByRTDBoxBatch(ByVal lRTDBox As Integer, ByVal lBatch As Integer)
        Me.ORM.SetBatchKey(lRTDBox, lBatch)
    End Sub

    ''' <summary>
    ''' Takes no values, so whatever key it writes comes from state the table already holds, unlike
    ''' SearchByKey0, which supplies both values.
    ''' </summary>
    Public Sub PopulateKey0()
        Me.ORM.WriteBatchKey()
    End Sub

    ''' <summary>
    ''' Every Find method below has the same shape. The table call's Boolean becomes the result, and
    ''' then the record is re-fetched whether or not the call succeeded, so after a False the
    ''' properties show whatever the table holds at that point. Fetching before the table call would
    ''' leave the properties one step behind.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessOrEqual = Me.ORM.FindLessOrEqual(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessThan = Me.ORM.FindLessThan(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLast = Me.ORM.FindLast(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindPrevious = Me.ORM.FindPrevious(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindExact = Me.ORM.FindExact(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNext = Me.ORM.FindNext(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindFirst = Me.ORM.FindFirst(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNearest = Me.ORM.FindNearest(LockType)
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    ''' <summary>
    ''' Returns the table's Update result. Unlike InsertFromSimilarTable, it hands no record to the
    ''' table first and does not re-read _batchRecord afterwards.
    ''' </summary>
    Public Function Update() As Boolean
        Return Me.ORM.Update
    End Function

    ''' <summary>
    ''' Inserts this instance's own record by passing itself as the source table.
    ''' </summary>
    Public Function Insert() As Boolean
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Gives the table Copy() of the source's record rather than the source's record object, then
    ''' inserts and re-fetches the record. The Boolean from ORM.Insert is the result. When Table is
    ''' Me, the copy is of this instance's own record.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MILANIX034) As Boolean
        Me.ORM.SetRecord(Table._batchRecord.Copy())
        InsertFromSimilarTable = ORM.Insert
        Me._batchRecord = Me.ORM.GetRecord()
    End Function

    ''' <summary>
    ''' Returns the table's Zap result directly. No record is re-read afterwards, so _batchRecord
    ''' keeps its last values.
    ''' </summary>
    Public Function Zap() As Boolean
        Return Me.ORM.Zap
    End Function

End Class
