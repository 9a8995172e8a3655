' Wraps a status table whose rows pair an lNamID and an active date with a status string, behind
' IMTACISTS, with one compound key on those two values. New builds the table and takes
' GetStatusRecord. A SearchBy or PopulateKey0 call writes the key, a Find positions the table, and
' every Find re-reads GetStatusRecord so the properties show the row that was reached. Insert
' hands the table a cloned record and reads it back, Update writes what the table holds, and Clone
' copies record contents into a new wrapper.
Option Strict Off
Option Explicit On

Public Class MTACISTS
    Implements IMTACISTS

    ''' <summary>
    ''' Created once in New and never reassigned, so every call on one instance reaches this table
    ''' object.
    ''' </summary>
    Private _statusTable As StatusTable

    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record; it is
    ''' replaced after each Find and Insert.
    ''' </summary>
    Friend _statusRecord As StatusRecord

    Public Sub New()

        ' A failure while creating the table or reading its record goes to the caller.
        Try

            _statusTable = New StatusTable
            _statusRecord = _statusTable.GetStatusRecord

        Catch myErr As Exception

            Throw myErr

        End Try

    End Sub

    Public Property lNamID() As Integer Implements IMTACISTS.lNamID
        Get

            ' First part of key zero.
            lNamID = _statusRecord.lNamID

        End Get
        Set(ByVal Value As Integer)

            _statusRecord.lNamID = Value

        End Set
    End Property

    Public Property dActiveDate() As Integer Implements IMTACISTS.dActiveDate
        Get

            ' Held as an Integer rather than a Date; it is the second part of key zero.
            dActiveDate = _statusRecord.dActiveDate

        End Get
        Set(ByVal Value As Integer)

            _statusRecord.dActiveDate = Value

        End Set
    End Property

    Public Property sStatus() As String Implements IMTACISTS.sStatus
        Get

            ' Not part of the key, so changing it alone does not alter what SearchByKey0 needs to
            ' find this row.
            sStatus = _statusRecord.sStatus

        End Get
        Set(ByVal Value As String)

            _statusRecord.sStatus = Value

        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISTS.RecordLengthIsValid

        ' True only when the table's Length equals the record's GetPosition; for example, 30 and
        ' 30 give True.
        RecordLengthIsValid = (_statusTable.Length = _statusRecord.GetPosition())

    End Function

    Public Function GetLastError() As Integer Implements IMTACISTS.GetLastError

        GetLastError = _statusTable.GetLastError()

    End Function

    Public Function Clone() As IMTACISTS Implements IMTACISTS.Clone

        Dim oClone As New MTACISTS

        ' Copies only the contents of _recordBuffer2 into the new wrapper's existing record.
        oClone._statusRecord._recordBuffer2.CopyFrom(_statusRecord._recordBuffer2)

        Return oClone

    End Function

    Public Function CRC() As Integer Implements IMTACISTS.CRC

        ' Returns the record's RecordLength value with no table call.
        CRC = _statusRecord.RecordLength()

    End Function

    '=========================================
    ' Table Info
    '=========================================
    Public ReadOnly Property TableName() As String Implements IMTACISTS.TableName
        Get

            TableName = _statusTable.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTACISTS.Count
        Get

            Count = _statusTable.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTACISTS.Length
        Get

            Length = _statusTable.Length

        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISTS.ReIndex

        ReIndex = _statusTable.ReIndex

    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTACISTS.Open

        ' Opens through OpenWithTransaction, and omitted parameters reach the table with the
        ' defaults declared here.
        Open = _statusTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTACISTS.Close

        Close = _statusTable.Close

    End Function

    '=========================================
    ' Key 0 Index
    ' Nam ID Active Date
    '=========================================
    Public Sub SearchByKey0(ByVal lNamID As Integer, ByVal dActiveDate As Integer) Implements IMTACISTS.SearchByKey0

        ' Both key parts are Integer, so swapping lNamID and dActiveDate compiles but searches
        ' different values. No row is read until a Find call follows.
        Call _statusTable.WriteNamDateKey(lNamID, dActiveDate)

    End Sub

    ' Alias
    Public Sub SearchByNamIDActiveDate(ByVal lNamID As Integer, ByVal dActiveDate As Integer) Implements IMTACISTS.SearchByNamIDActiveDate

        Call _statusTable.WriteNamDateKey(lNamID, dActiveDate)

    End Sub

    Public Sub PopulateKey0() Implements IMTACISTS.PopulateKey0

        ' Fills both key parts from the table's current record.
        Call _statusTable.WriteCurrentNamDateKey()

    End Sub

    '=========================================
    ' BOUND FUNCTIONS
    '=========================================
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindLessOrEqual

        ' The Boolean is the table's result. GetStatusRecord is re-read even on False, so the
        ' properties then show whatever the table holds.
        FindLessOrEqual = _statusTable.FindLessOrEqual(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindLessThan

        FindLessThan = _statusTable.FindLessThan(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindLast

        FindLast = _statusTable.FindLast(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindPrevious

        FindPrevious = _statusTable.FindPrevious(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindExact

        FindExact = _statusTable.FindExact(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindNext

        FindNext = _statusTable.FindNext(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindFirst

        FindFirst = _statusTable.FindFirst(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTS.FindNearest

        FindNearest = _statusTable.FindNearest(LockType)
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function Update() As Boolean Implements IMTACISTS.Update

        ' Passes no record and does not refresh _statusRecord, so the table writes what it holds
        ' at that moment.
        Update = _statusTable.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTACISTS.Insert

        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISTS) As Boolean Implements IMTACISTS.InsertFromSimilarTable

        ' The source record is cloned before SetStatusRecord, so the table does not take the
        ' source's record object. A Table of Nothing fails here.
        Call _statusTable.SetStatusRecord(Table._statusRecord.Clone())
        InsertFromSimilarTable = _statusTable.Insert()
        ' Read back whether or not Insert succeeded, so the properties show the table's record.
        _statusRecord = _statusTable.GetStatusRecord

    End Function

    Public Function Zap() As Boolean Implements IMTACISTS.Zap

        ' Returns the table's Zap result without refreshing _statusRecord.
        Zap = _statusTable.Zap

    End Function

End Class
