' Wraps a submission table and its current record behind IMTACISSS. It exposes each submission
' field as a property and offers three keys: unique ID, tax year with tax month, and correlation
' ID. New builds the table and takes CurrentSubmissionRecord. A SearchBy or PopulateKey call puts
' key values on the table, a Find positions it, and every Find re-reads CurrentSubmissionRecord so
' the properties show the row that was reached. Insert hands the table a cloned record and reads
' it back, Update writes what the table already holds, and Clone copies record contents into a new
' wrapper.
Option Strict Off
Option Explicit On

Public Class MTACISSS
    Implements IMTACISSS

    ''' <summary>
    ''' Created once in New and never reassigned in this class, so every call on one instance
    ''' reaches the same table object.
    ''' </summary>
    Private _submissionTable As SubmissionTable

    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record; it is
    ''' replaced after each Find and Insert.
    ''' </summary>
    Friend _submissionRecord As SubmissionRecord

    Public Sub New()

        ' A failure while building the table or reading its current record is passed to the caller
        ' unchanged, so New does not return a partly set wrapper.
        Try

            _submissionTable = New SubmissionTable
            _submissionRecord = _submissionTable.CurrentSubmissionRecord

        Catch myErr As Exception

            Throw myErr

        End Try

    End Sub

    Public Property lUniqueID() As Integer Implements IMTACISSS.lUniqueID
        Get

            ' Every property here reads or writes the record member of the same name directly,
            ' with no checks in this class. SearchByKey0 takes this value.
            lUniqueID = _submissionRecord.lUniqueID

        End Get
        Set(ByVal Value As Integer)

            _submissionRecord.lUniqueID = Value

        End Set
    End Property

    Public Property dSubmissionDate() As Integer Implements IMTACISSS.dSubmissionDate
        Get

            ' Held as an Integer rather than a Date, and not part of any key defined here.
            dSubmissionDate = _submissionRecord.dSubmissionDate

        End Get
        Set(ByVal Value As Integer)

            _submissionRecord.dSubmissionDate = Value

        End Set
    End Property

    Public Property iTaxYear() As Short Implements IMTACISSS.iTaxYear
        Get

            ' A Short, so the range is -32768 to 32767. With Option Strict Off, a caller's Integer
            ' is narrowed at run time, and a value such as 40000 throws an OverflowException
            ' instead of failing at compile time.
            iTaxYear = _submissionRecord.iTaxYear

        End Get
        Set(ByVal Value As Short)

            _submissionRecord.iTaxYear = Value

        End Set
    End Property

    Public Property iTaxMonth() As Short Implements IMTACISSS.iTaxMonth
        Get

            ' Also a Short; together with iTaxYear it forms key one, year first.
            iTaxMonth = _submissionRecord.iTaxMonth

        End Get
        Set(ByVal Value As Short)

            _submissionRecord.iTaxMonth = Value

        End Set
    End Property

    Public Property lSubcontractorCount() As Integer Implements IMTACISSS.lSubcontractorCount
        Get

            lSubcontractorCount = _submissionRecord.lSubcontractorCount

        End Get
        Set(ByVal Value As Integer)

            _submissionRecord.lSubcontractorCount = Value

        End Set
    End Property

    Public Property cTotal() As Decimal Implements IMTACISSS.cTotal
        Get

            ' The three Decimal amounts are set independently; no property here derives one from
            ' the others.
            cTotal = _submissionRecord.cTotal

        End Get
        Set(ByVal Value As Decimal)

            _submissionRecord.cTotal = Value

        End Set
    End Property

    Public Property cWithheld() As Decimal Implements IMTACISSS.cWithheld
        Get

            cWithheld = _submissionRecord.cWithheld

        End Get
        Set(ByVal Value As Decimal)

            _submissionRecord.cWithheld = Value

        End Set
    End Property

    Public Property cPaid() As Decimal Implements IMTACISSS.cPaid
        Get

            cPaid = _submissionRecord.cPaid

        End Get
        Set(ByVal Value As Decimal)

            _submissionRecord.cPaid = Value

        End Set
    End Property

    Public Property sUser() As String Implements IMTACISSS.sUser
        Get

            sUser = _submissionRecord.sUser

        End Get
        Set(ByVal Value As String)

            _submissionRecord.sUser = Value

        End Set
    End Property

    Public Property sStatus() As String Implements IMTACISSS.sStatus
        Get

            sStatus = _submissionRecord.sStatus

        End Get
        Set(ByVal Value As String)

            _submissionRecord.sStatus = Value

        End Set
    End Property

    Public Property sCorrelationID() As String Implements IMTACISSS.sCorrelationID
        Get

            ' Key two searches on this string alone.
            sCorrelationID = _submissionRecord.sCorrelationID

        End Get
        Set(ByVal Value As String)

            _submissionRecord.sCorrelationID = Value

        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISSS.RecordLengthIsValid

        ' True only when the table's Length equals the record's GetPosition. For example, a Length
        ' of 80 with a position of 80 gives True, and 78 gives False.
        RecordLengthIsValid = (_submissionTable.Length = _submissionRecord.GetPosition())

    End Function

    Public Function GetLastError() As Integer Implements IMTACISSS.GetLastError

        GetLastError = _submissionTable.GetLastError()

    End Function

    Public Function Clone() As IMTACISSS Implements IMTACISSS.Clone

        Dim oClone As New MTACISSS

        ' The new wrapper keeps the record object from its own table; only the contents of
        ' _recordBuffer2 are copied across.
        oClone._submissionRecord._recordBuffer2.CopyFrom(_submissionRecord._recordBuffer2)

        ' Returned as IMTACISSS, so a caller must cast back to MTACISSS before passing it to
        ' InsertFromSimilarTable.
        Return oClone

    End Function

    Public Function CRC() As Integer Implements IMTACISSS.CRC

        ' Returns the record's GetLength value with no table call.
        CRC = _submissionRecord.GetLength()

    End Function

    '=========================================
    ' Table Info
    '=========================================
    Public ReadOnly Property TableName() As String Implements IMTACISSS.TableName
        Get

            TableName = _submissionTable.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTACISSS.Count
        Get

            Count = _submissionTable.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTACISSS.Length
        Get

            Length = _submissionTable.Length

        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISSS.ReIndex

        ReIndex = _submissionTable.ReIndex

    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTACISSS.Open

        ' Opens through OpenWithTransaction. The defaults for FileName, OpenMode and TrxID reach
        ' the table unchanged when a caller omits them.
        Open = _submissionTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTACISSS.Close

        Close = _submissionTable.Close

    End Function

    '=========================================
    ' Key 0 Index
    ' Unique ID
    '=========================================
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTACISSS.SearchByKey0

        ' Call discards any value FindByUniqueId returns, so this Sub reports nothing; the row is
        ' reached only by a later Find call.
        Call _submissionTable.FindByUniqueId(lUniqueID)

    End Sub

    ' Alias
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTACISSS.SearchByUniqueID

        ' Makes the same call as SearchByKey0, so either name may be used.
        Call _submissionTable.FindByUniqueId(lUniqueID)

    End Sub

    Public Sub PopulateKey0() Implements IMTACISSS.PopulateKey0

        ' Sets key zero from the table's current record rather than from an argument.
        Call _submissionTable.SeekCurrentUniqueId()

    End Sub

    '=========================================
    ' Key 1 Index
    ' Tax Year Tax Month
    '=========================================
    Public Sub SearchByKey1(ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISSS.SearchByKey1

        ' Year comes before month. Both are Short, so arguments passed in the wrong order still
        ' compile but search a different period.
        Call _submissionTable.FindByTaxYearMonth(iTaxYear, iTaxMonth)

    End Sub

    ' Alias
    Public Sub SearchByTaxYearTaxMonth(ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISSS.SearchByTaxYearTaxMonth

        Call _submissionTable.FindByTaxYearMonth(iTaxYear, iTaxMonth)

    End Sub

    Public Sub PopulateKey1() Implements IMTACISSS.PopulateKey1

        ' Fills both parts of key one from the table's current record.
        Call _submissionTable.SeekCurrentTaxYearMonth()

    End Sub

    '=========================================
    ' Key 2 Index
    ' Correlation ID
    '=========================================
    Public Sub SearchByKey2(ByVal sCorrelationID As String) Implements IMTACISSS.SearchByKey2

        ' Only places the correlation ID on the table; a Find call must follow to reach the row.
        Call _submissionTable.FindByCorrelationId(sCorrelationID)

    End Sub

    ' Alias
    Public Sub SearchByCorrelationID(ByVal sCorrelationID As String) Implements IMTACISSS.SearchByCorrelationID

        Call _submissionTable.FindByCorrelationId(sCorrelationID)

    End Sub

    Public Sub PopulateKey2() Implements IMTACISSS.PopulateKey2

        Call _submissionTable.SeekCurrentCorrelationId()

    End Sub

    '=========================================
    ' BOUND FUNCTIONS
    '=========================================
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindLessOrEqual

        ' The Boolean is the table's result. The record is re-read even when the result is False,
        ' so the properties then show whatever the table holds.
        FindLessOrEqual = _submissionTable.FindLessOrEqual(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindLessThan

        FindLessThan = _submissionTable.FindLessThan(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindLast

        FindLast = _submissionTable.FindLast(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindPrevious

        FindPrevious = _submissionTable.FindPrevious(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindExact

        FindExact = _submissionTable.FindExact(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindNext

        FindNext = _submissionTable.FindNext(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindFirst

        FindFirst = _submissionTable.FindFirst(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSS.FindNearest

        FindNearest = _submissionTable.FindNearest(LockType)
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function Update() As Boolean Implements IMTACISSS.Update

        ' Passes no record and does not refresh _submissionRecord, so the table writes the record
        ' it holds at that moment.
        Update = _submissionTable.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTACISSS.Insert

        ' Goes through the cross-instance path with Me, so this instance's record is cloned and
        ' handed to its own table.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISSS) As Boolean Implements IMTACISSS.InsertFromSimilarTable

        ' Takes the concrete MTACISSS because it reads the Friend _submissionRecord. The clone
        ' keeps the source's record object out of the table, and a Table of Nothing fails here.
        Call _submissionTable.SetCurrentRecord(Table._submissionRecord.Clone())
        InsertFromSimilarTable = _submissionTable.Insert()
        ' Read back whether or not Insert succeeded, so the properties match the table's record.
        _submissionRecord = _submissionTable.CurrentSubmissionRecord

    End Function

    Public Function Zap() As Boolean Implements IMTACISSS.Zap

        ' Returns the table's Zap result without refreshing _submissionRecord.
        Zap = _submissionTable.Zap

    End Function

End Class
