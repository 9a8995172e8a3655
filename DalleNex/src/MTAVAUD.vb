' Wraps an AuditTrailTable whose records carry an id, a Double date-time, a user code, a program,
' an event and a type, each exposed as a property over Record. Four search keys exist: id alone,
' type with user code and id, type with program and id, and date-time. A Search call loads the key
' into MyTable, a Find reads the match, and Record is refreshed from CurrentRecord after every
' Find and insert. Insert clones Record into the table, while Update, ReIndex, Close and Zap
' forward to the table without touching Record.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAVAUD
    Implements IMTAVAUD
    Private MyTable As AuditTrailTable
    ''' <summary>
    ''' Friend so that InsertFromSimilarTable can read another instance's record and Clone can reach
    ''' its buffer.
    ''' </summary>
    Friend Record As AuditTrailRecord
    Public Sub New()
        MyBase.New()
        ' Failures creating the table, or casting CurrentRecord to AuditTrailRecord, propagate out
        ' of the constructor.
        Try
            MyTable = New AuditTrailTable
            Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property Id() As Integer Implements IMTAVAUD.Id
        Get
            Return Record.Id
        End Get
        Set(ByVal value As Integer)
            Record.Id = value
        End Set
    End Property
    ''' <summary>
    ''' A Double, and the only field of key 3; SearchByKey3 takes the same Double type.
    ''' </summary>
    Public Property dtDateTime() As Double Implements IMTAVAUD.dtDateTime
        Get
            Return Record.dtDateTime
        End Get
        Set(ByVal value As Double)
            Record.dtDateTime = value
        End Set
    End Property
    Public Property sUserCode() As String Implements IMTAVAUD.sUserCode
        Get
            Return Record.sUserCode
        End Get
        Set(ByVal value As String)
            Record.sUserCode = value
        End Set
    End Property
    Public Property sProgram() As String Implements IMTAVAUD.sProgram
        Get
            Return Record.sProgram
        End Get
        Set(ByVal value As String)
            Record.sProgram = value
        End Set
    End Property
    Public Property sEvent() As String Implements IMTAVAUD.sEvent
        Get
            Return Record.sEvent
        End Get
        Set(ByVal value As String)
            Record.sEvent = value
        End Set
    End Property
    Public Property sType() As String Implements IMTAVAUD.sType
        Get
            Return Record.sType
        End Get
        Set(ByVal value As String)
            Record.sType = value
        End Set
    End Property
    ''' <summary>
    ''' Only an exact match of MyTable.Length and Record.GetPosition() gives True; 128 against 124
    ''' gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAVAUD.RecordLengthIsValid
        Return (MyTable.Length = Record.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IMTAVAUD.GetLastError
        Return MyTable.GetLastError()
    End Function
    ''' <summary>
    ''' Builds a fresh wrapper with its own table, then copies this record's _recordBuffer2 bytes
    ''' over the fresh record. Open is not called on the clone's table.
    ''' </summary>
    Public Function Clone() As IMTAVAUD Implements IMTAVAUD.Clone
        Dim MyClone As New MTAVAUD
        MyClone.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Return MyClone
    End Function
    Public Function CRC() As Integer Implements IMTAVAUD.CRC
        ' Returns the record's buffer checksum, which GetRecordSize computes.
        Return Record.GetRecordSize()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAVAUD.TableName
        Get
            Return MyTable.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAVAUD.Count
        Get
            Return MyTable.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAVAUD.Length
        Get
            Return MyTable.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVAUD.ReIndex
        Return MyTable.ReIndex()
    End Function
    ''' <summary>
    ''' Forwards to OpenWithTransaction; with the defaults, FileName is empty and TrxID is eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAVAUD.Open
        Return MyTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVAUD.Close
        Return MyTable.Close()
    End Function
    ''' <summary>
    ''' Key 0 by id, and SearchByID is an identical alias. Find methods accept only a lock type, so
    ''' the key has to be set through one of these first.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lID As Integer) Implements IMTAVAUD.SearchByKey0
        MyTable.WriteKeyId(lID)
    End Sub
    Public Sub SearchByID(ByVal lID As Integer) Implements IMTAVAUD.SearchByID
        MyTable.WriteKeyId(lID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAVAUD.PopulateKey0
        MyTable.WriteCurrentId()
    End Sub
    ''' <summary>
    ''' Key 1 orders type, user code and id, and the arguments go to WriteKeyTypeUserCodeId in that
    ''' order; SearchByTypeUserCodeID is the same call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sType As String,
                           ByVal sUserCode As String,
                           ByVal lID As Integer) Implements IMTAVAUD.SearchByKey1
        MyTable.WriteKeyTypeUserCodeId(sType, sUserCode, lID)
    End Sub
    Public Sub SearchByTypeUserCodeID(ByVal sType As String,
                           ByVal sUserCode As String,
                           ByVal lID As Integer) Implements IMTAVAUD.SearchByTypeUserCodeID
        MyTable.WriteKeyTypeUserCodeId(sType, sUserCode, lID)
    End Sub
    ''' <summary>
    ''' Takes no argument; the key comes from what MyTable already holds.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTAVAUD.PopulateKey1
        MyTable.PutCurrentTypeUserCode()
    End Sub
    ''' <summary>
    ''' Key 2 has the same shape as key 1, with the program in place of the user code.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sType As String,
                           ByVal sProgram As String,
                           ByVal lID As Integer) Implements IMTAVAUD.SearchByKey2
        MyTable.WriteKeyTypeProgramId(sType, sProgram, lID)
    End Sub
    Public Sub SearchByTypeProgramID(ByVal sType As String,
                           ByVal sProgram As String,
                           ByVal lID As Integer) Implements IMTAVAUD.SearchByTypeProgramID
        MyTable.WriteKeyTypeProgramId(sType, sProgram, lID)
    End Sub
    Public Sub PopulateKey2() Implements IMTAVAUD.PopulateKey2
        MyTable.WriteCurrentTypeProgramId()
    End Sub
    ''' <summary>
    ''' Key 3 searches by the Double date-time alone; SearchBytDateTime is the same call.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dtDateTime As Double) Implements IMTAVAUD.SearchByKey3
        MyTable.WriteKeyDateTime(dtDateTime)
    End Sub
    Public Sub SearchBytDateTime(ByVal dtDateTime As Double) Implements IMTAVAUD.SearchBytDateTime
        MyTable.WriteKeyDateTime(dtDateTime)
    End Sub
    Public Sub PopulateKey3() Implements IMTAVAUD.PopulateKey3
        MyTable.WriteCurrentDateTime()
    End Sub
    ''' <summary>
    ''' Record is reassigned after every find, successful or not, so properties read after a False
    ''' return reflect the table's current record.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindLessOrEqual
        FindLessOrEqual = MyTable.FindLessOrEqual(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindLessThan
        FindLessThan = MyTable.FindLessThan(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindLast
        FindLast = MyTable.FindLast(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindPrevious
        FindPrevious = MyTable.FindPrevious(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindExact
        FindExact = MyTable.FindExact(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindNext
        FindNext = MyTable.FindNext(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindFirst
        FindFirst = MyTable.FindFirst(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVAUD.FindNearest
        FindNearest = MyTable.FindNearest(LockType)
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    ''' <summary>
    ''' Record is not passed; the table updates from its own state.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAVAUD.Update
        Return MyTable.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVAUD.Insert
        Return InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source record is cloned into the table, inserted, and Record is re-read regardless of
    ''' the result. Insert routes through here with Me.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAVAUD) As Boolean Implements IMTAVAUD.InsertFromSimilarTable
        MyTable.SetCurrentRecord(Table.Record.Clone())
        InsertFromSimilarTable = MyTable.Insert()
        Record = CType(MyTable.CurrentRecord(), AuditTrailRecord)
    End Function
    ''' <summary>
    ''' Record keeps its last value after Zap.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAVAUD.Zap
        Return MyTable.Zap()
    End Function
End Class
