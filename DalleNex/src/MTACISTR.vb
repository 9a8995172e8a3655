' Wraps a rate table whose rows carry an active date and two Single percentages, behind IMTACISTR,
' with one key on the active date. New builds the table and takes GetRateRecord. SearchByKey0 or
' PopulateKey0 writes the date key, a Find positions the table, and every Find re-reads
' GetRateRecord so the properties show the row that was reached. Insert hands the table a cloned
' record and reads it back, Update writes what the table holds, and Clone copies record contents
' into a new wrapper.
Option Strict Off
Option Explicit On

Public Class MTACISTR
    Implements IMTACISTR

    ''' <summary>
    ''' Created once in New and never reassigned, so all calls on one instance reach this table
    ''' object.
    ''' </summary>
    Private _rateTable As RateTable

    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record; it is
    ''' replaced after each Find and Insert.
    ''' </summary>
    Friend _rateRecord As RateRecord

    Public Sub New()

        ' A failure while creating the table or reading its record goes to the caller.
        Try

            _rateTable = New RateTable
            _rateRecord = _rateTable.GetRateRecord

        Catch myErr As Exception

            Throw myErr

        End Try

    End Sub

    Public Property dActiveDate() As Integer Implements IMTACISTR.dActiveDate
        Get

            ' Held as an Integer rather than a Date; it is also the only key this wrapper offers.
            dActiveDate = _rateRecord.dActiveDate

        End Get
        Set(ByVal Value As Integer)

            _rateRecord.dActiveDate = Value

        End Set
    End Property

    Public Property sngLRPerc() As Single Implements IMTACISTR.sngLRPerc
        Get

            ' A Single, so a value such as 0.2 is held only approximately, and an exact equality
            ' test against a Double or Decimal can be False.
            sngLRPerc = _rateRecord.sngLRPerc

        End Get
        Set(ByVal Value As Single)

            _rateRecord.sngLRPerc = Value

        End Set
    End Property

    Public Property sngHRPerc() As Single Implements IMTACISTR.sngHRPerc
        Get

            sngHRPerc = _rateRecord.sngHRPerc

        End Get
        Set(ByVal Value As Single)

            _rateRecord.sngHRPerc = Value

        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISTR.RecordLengthIsValid

        ' True only when the table's Length equals the record's GetPosition; for example, 12 and
        ' 12 give True.
        RecordLengthIsValid = (_rateTable.Length = _rateRecord.GetPosition())

    End Function

    Public Function GetLastError() As Integer Implements IMTACISTR.GetLastError

        GetLastError = _rateTable.GetLastError()

    End Function

    Public Function Clone() As IMTACISTR Implements IMTACISTR.Clone

        Dim oClone As New MTACISTR

        ' Copies only the contents of _recordBuffer2 into the new wrapper's existing record.
        oClone._rateRecord._recordBuffer2.CopyFrom(_rateRecord._recordBuffer2)

        Return oClone

    End Function

    Public Function CRC() As Integer Implements IMTACISTR.CRC

        ' Returns the record's RecordLength value with no table call.
        CRC = _rateRecord.RecordLength()

    End Function

    '=========================================
    ' Table Info
    '=========================================
    Public ReadOnly Property TableName() As String Implements IMTACISTR.TableName
        Get

            TableName = _rateTable.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTACISTR.Count
        Get

            Count = _rateTable.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTACISTR.Length
        Get

            Length = _rateTable.Length

        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISTR.ReIndex

        ReIndex = _rateTable.ReIndex

    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTACISTR.Open

        ' Opens through OpenWithTransaction, and omitted parameters reach the table with the
        ' defaults declared here.
        Open = _rateTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTACISTR.Close

        Close = _rateTable.Close

    End Function

    '=========================================
    ' Key 0 Index
    ' Active Date
    '=========================================
    Public Sub SearchByKey0(ByVal dActiveDate As Integer) Implements IMTACISTR.SearchByKey0

        ' Only writes the date key to the table; a Find call must follow to reach a row.
        Call _rateTable.WriteDateKey(dActiveDate)

    End Sub

    ' Alias
    Public Sub SearchByActiveDate(ByVal dActiveDate As Integer) Implements IMTACISTR.SearchByActiveDate

        Call _rateTable.WriteDateKey(dActiveDate)

    End Sub

    Public Sub PopulateKey0() Implements IMTACISTR.PopulateKey0

        ' Writes the date key from the table's current record instead of from an argument.
        Call _rateTable.WriteCurrentDateKey()

    End Sub

    '=========================================
    ' BOUND FUNCTIONS
    '=========================================
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindLessOrEqual

        ' The Boolean is the table's result. The record is re-read even on False, so the
        ' properties then show whatever the table holds.
        FindLessOrEqual = _rateTable.FindLessOrEqual(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindLessThan

        FindLessThan = _rateTable.FindLessThan(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindLast

        FindLast = _rateTable.FindLast(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindPrevious

        FindPrevious = _rateTable.FindPrevious(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindExact

        FindExact = _rateTable.FindExact(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindNext

        FindNext = _rateTable.FindNext(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindFirst

        FindFirst = _rateTable.FindFirst(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISTR.FindNearest

        FindNearest = _rateTable.FindNearest(LockType)
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function Update() As Boolean Implements IMTACISTR.Update

        ' Passes no record and does not refresh _rateRecord, so the table writes what it holds at
        ' that moment.
        Update = _rateTable.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTACISTR.Insert

        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISTR) As Boolean Implements IMTACISTR.InsertFromSimilarTable

        ' The source record is cloned before SetRateRecord, and a Table of Nothing fails here. The
        ' record is read back afterwards whether or not Insert succeeded.
        Call _rateTable.SetRateRecord(Table._rateRecord.Clone())
        InsertFromSimilarTable = _rateTable.Insert()
        _rateRecord = _rateTable.GetRateRecord

    End Function

    Public Function Zap() As Boolean Implements IMTACISTR.Zap

        ' Returns the table's Zap result without refreshing _rateRecord.
        Zap = _rateTable.Zap

    End Function

End Class
