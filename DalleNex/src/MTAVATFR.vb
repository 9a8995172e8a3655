' Wraps a VatFlatRateTable so callers handle one flat-rate record at a time through typed
' properties that read and write straight into Record. The usual path is Open, then a from-date
' given to SearchByKey0 or SearchByFromDate, then one of the Find methods, then property reads.
' Every Find and every insert re-reads Record from MyTable afterwards. Properties change only
' Record, Insert copies Record into the table, and Update and Zap act on the table without reading
' Record.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAVATFR
    Implements IMTAVATFR
    Private MyTable As VatFlatRateTable
    ''' <summary>
    ''' Friend so that InsertFromSimilarTable can read another instance's record and Clone can reach
    ''' its buffer. It is reassigned after each Find and insert, so code that keeps its own
    ''' reference to it may not see a record read later.
    ''' </summary>
    Friend Record As VatFlatRateRecord
    Public Sub New()
        MyBase.New()
        ' A failure building the table, or a GetRecord result that is not a VatFlatRateRecord (the
        ' CType then throws), leaves the constructor by exception, so no wrapper without a record
        ' is returned.
        Try
            MyTable = New VatFlatRateTable
            Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property dFromDate() As Integer Implements IMTAVATFR.dFromDate
        Get
            Return Record.dFromDate
        End Get
        Set(ByVal value As Integer)
            Record.dFromDate = value
        End Set
    End Property
    Public Property sngFlatRatePerc() As Single Implements IMTAVATFR.sngFlatRatePerc
        Get
            Return Record.sngFlatRatePerc
        End Get
        Set(ByVal value As Single)
            Record.sngFlatRatePerc = value
        End Set
    End Property
    Public Property sUsedForSubmission() As String Implements IMTAVATFR.sUsedForSubmission
        Get
            Return Record.sUsedForSubmission
        End Get
        Set(ByVal value As String)
            Record.sUsedForSubmission = value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAVATFR.sUnused
        Get
            Return Record.sUnused
        End Get
        Set(ByVal value As String)
            Record.sUnused = value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals the position Record reports; a Length of 64 against
    ''' a position of 60 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAVATFR.RecordLengthIsValid
        Return (MyTable.Length = Record.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IMTAVATFR.GetLastError
        Return MyTable.GetLastError()
    End Function
    ''' <summary>
    ''' The new instance's constructor builds its own table and record, and only the bytes of
    ''' _recordBuffer2 are then copied across. Field values therefore match, but this call leaves
    ''' the clone's table untouched and does not open it.
    ''' </summary>
    Public Function Clone() As IMTAVATFR Implements IMTAVATFR.Clone
        Dim MyClone As New MTAVATFR
        MyClone.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Return MyClone
    End Function
    Public Function CRC() As Integer Implements IMTAVATFR.CRC
        ' Returns the record's buffer checksum, which VatFrRecordSize computes over the
        ' field values.
        Return Record.VatFrRecordSize()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAVATFR.TableName
        Get
            Return MyTable.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAVATFR.Count
        Get
            Return MyTable.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAVATFR.Length
        Get
            Return MyTable.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVATFR.ReIndex
        Return MyTable.ReIndex()
    End Function
    ''' <summary>
    ''' Forwards the arguments unchanged to MyTable.Open, whereas the other wrappers here call
    ''' OpenWithTransaction.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAVATFR.Open
        Return MyTable.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVATFR.Close
        Return MyTable.Close()
    End Function
    ''' <summary>
    ''' The Find methods take no key, so this is how a from-date reaches MyTable before one of them;
    ''' SearchByFromDate makes the same call under a second name.
    ''' </summary>
    Public Sub SearchByKey0(ByVal dFromDate As Integer) Implements IMTAVATFR.SearchByKey0
        MyTable.WriteFromDate(dFromDate)
    End Sub
    Public Sub SearchByFromDate(ByVal dFromDate As Integer) Implements IMTAVATFR.SearchByFromDate
        MyTable.WriteFromDate(dFromDate)
    End Sub
    ''' <summary>
    ''' Takes no value, so the key it sets can only come from what MyTable already holds.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAVATFR.PopulateKey0
        MyTable.WriteRecordFromDate()
    End Sub
    ''' <summary>
    ''' The result is stored before Record is re-read, and the re-read happens whether or not the
    ''' find succeeded, so after False the properties show what the table then holds. Each Find
    ''' method below follows these two steps.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindLessOrEqual
        FindLessOrEqual = MyTable.FindLessOrEqual(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindLessThan
        FindLessThan = MyTable.FindLessThan(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindLast
        FindLast = MyTable.FindLast(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindPrevious
        FindPrevious = MyTable.FindPrevious(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindExact
        FindExact = MyTable.FindExact(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindNext
        FindNext = MyTable.FindNext(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindFirst
        FindFirst = MyTable.FindFirst(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATFR.FindNearest
        FindNearest = MyTable.FindNearest(LockType)
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    ''' <summary>
    ''' No record is passed; the table works from what it holds, which is where Record was last read
    ''' from.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAVATFR.Update
        Return MyTable.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVATFR.Insert
        Return InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source's record is cloned before it becomes the table's record, and Record is re-read
    ''' even when Insert returns False. Insert itself passes Me as the source.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAVATFR) As Boolean Implements IMTAVATFR.InsertFromSimilarTable
        MyTable.SetRecord(Table.Record.Clone())
        InsertFromSimilarTable = MyTable.Insert()
        Record = CType(MyTable.GetRecord(), VatFlatRateRecord)
    End Function
    ''' <summary>
    ''' Record is not re-read here, so the properties keep their last values after the table is
    ''' zapped.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAVATFR.Zap
        Return MyTable.Zap()
    End Function
End Class
