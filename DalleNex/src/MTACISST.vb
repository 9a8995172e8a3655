' Wraps a table of statement records behind IMTACISST. It exposes two IDs, lNamID, the tax period
' and three amounts as properties, with keys on unique ID, on lCISSSID, and on lNamID with tax
' year and month. New builds a PaymentTable3 and takes its statement record. A SearchBy or
' PopulateKey call writes key values to the table, a Find positions it, and every Find re-reads
' GetStatementRecord so the properties show the row that was reached. Insert hands the table a
' cloned record and reads it back, Update writes what the table holds, and Clone copies record
' contents into a new wrapper.
Option Strict Off
Option Explicit On

Public Class MTACISST
    Implements IMTACISST

    ''' <summary>
    ''' Created once in New and never reassigned here. It is paired with a CisStatementRecord only
    ''' through GetStatementRecord and SetStatementRecord.
    ''' </summary>
    Private _paymentTable As PaymentTable3

    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record; it is
    ''' replaced after each Find and Insert.
    ''' </summary>
    Friend _paymentRecord As CisStatementRecord

    Public Sub New()

        ' A failure while building the table or reading its statement record goes straight to the
        ' caller.
        Try

            _paymentTable = New PaymentTable3
            _paymentRecord = _paymentTable.GetStatementRecord

        Catch myErr As Exception

            Throw myErr

        End Try

    End Sub

    Public Property lUniqueID() As Integer Implements IMTACISST.lUniqueID
        Get

            lUniqueID = _paymentRecord.lUniqueID

        End Get
        Set(ByVal Value As Integer)

            _paymentRecord.lUniqueID = Value

        End Set
    End Property

    Public Property lCISSSID() As Integer Implements IMTACISST.lCISSSID
        Get

            ' Key one uses this value alone.
            lCISSSID = _paymentRecord.lCISSSID

        End Get
        Set(ByVal Value As Integer)

            _paymentRecord.lCISSSID = Value

        End Set
    End Property

    Public Property lNamID() As Integer Implements IMTACISST.lNamID
        Get

            ' First part of key two, ahead of tax year and tax month.
            lNamID = _paymentRecord.lNamID

        End Get
        Set(ByVal Value As Integer)

            _paymentRecord.lNamID = Value

        End Set
    End Property

    Public Property iTaxYear() As Short Implements IMTACISST.iTaxYear
        Get

            ' A Short; with Option Strict Off, an Integer above 32767 assigned here throws an
            ' OverflowException at run time.
            iTaxYear = _paymentRecord.iTaxYear

        End Get
        Set(ByVal Value As Short)

            _paymentRecord.iTaxYear = Value

        End Set
    End Property

    Public Property iTaxMonth() As Short Implements IMTACISST.iTaxMonth
        Get

            iTaxMonth = _paymentRecord.iTaxMonth

        End Get
        Set(ByVal Value As Short)

            _paymentRecord.iTaxMonth = Value

        End Set
    End Property

    Public Property cTotal() As Decimal Implements IMTACISST.cTotal
        Get

            ' The three Decimal amounts are set independently; nothing here derives one from
            ' another.
            cTotal = _paymentRecord.cTotal

        End Get
        Set(ByVal Value As Decimal)

            _paymentRecord.cTotal = Value

        End Set
    End Property

    Public Property cWithheld() As Decimal Implements IMTACISST.cWithheld
        Get

            cWithheld = _paymentRecord.cWithheld

        End Get
        Set(ByVal Value As Decimal)

            _paymentRecord.cWithheld = Value

        End Set
    End Property

    Public Property cPaid() As Decimal Implements IMTACISST.cPaid
        Get

            cPaid = _paymentRecord.cPaid

        End Get
        Set(ByVal Value As Decimal)

            _paymentRecord.cPaid = Value

        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISST.RecordLengthIsValid

        ' True only when the table's Length equals the record's GetPosition. For example, a Length
        ' of 40 with a position of 40 gives True.
        RecordLengthIsValid = (_paymentTable.Length = _paymentRecord.GetPosition())

    End Function

    Public Function GetLastError() As Integer Implements IMTACISST.GetLastError

        GetLastError = _paymentTable.GetLastError()

    End Function

    Public Function Clone() As IMTACISST Implements IMTACISST.Clone

        Dim oClone As New MTACISST

        ' Copies only the contents of _recordBuffer2 into the new wrapper's record, which stays
        ' the object its own table supplied.
        oClone._paymentRecord._recordBuffer2.CopyFrom(_paymentRecord._recordBuffer2)

        Return oClone

    End Function

    Public Function CRC() As Integer Implements IMTACISST.CRC

        ' Returns the record's RecordLength value with no table call.
        CRC = _paymentRecord.RecordLength()

    End Function

    '=========================================
    ' Table Info
    '=========================================
    Public ReadOnly Property TableName() As String Implements IMTACISST.TableName
        Get

            TableName = _paymentTable.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTACISST.Count
        Get

            Count = _paymentTable.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTACISST.Length
        Get

            Length = _paymentTable.Length

        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISST.ReIndex

        ReIndex = _paymentTable.ReIndex

    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTACISST.Open

        ' Opens through OpenWithTransaction. FileName, OpenMode and TrxID reach the table with the
        ' defaults declared here when omitted.
        Open = _paymentTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTACISST.Close

        Close = _paymentTable.Close

    End Function

    '=========================================
    ' Key 0 Index
    ' Uniqueid
    '=========================================
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTACISST.SearchByKey0

        ' Only writes key values to the table; no row is read until a Find call follows.
        Call _paymentTable.WriteUniqueIdKey(lUniqueID)

    End Sub

    ' Alias
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTACISST.SearchByUniqueID

        ' Makes the same call as SearchByKey0.
        Call _paymentTable.WriteUniqueIdKey(lUniqueID)

    End Sub

    Public Sub PopulateKey0() Implements IMTACISST.PopulateKey0

        ' Takes key zero from the table's current record instead of from an argument.
        Call _paymentTable.WriteCurrentUniqueIdKey()

    End Sub

    '=========================================
    ' Key 1 Index
    ' CISSSid
    '=========================================
    Public Sub SearchByKey1(ByVal lCISSSID As Integer) Implements IMTACISST.SearchByKey1

        ' Writes key one from lCISSSID alone.
        Call _paymentTable.WriteCissIdKey(lCISSSID)

    End Sub

    ' Alias
    Public Sub SearchByCISSSID(ByVal lCISSSID As Integer) Implements IMTACISST.SearchByCISSSID

        Call _paymentTable.WriteCissIdKey(lCISSSID)

    End Sub

    Public Sub PopulateKey1() Implements IMTACISST.PopulateKey1

        Call _paymentTable.WriteCurrentCissIdKey()

    End Sub

    '=========================================
    ' Key 2 Index
    ' NamID TaxYear TaxMonth
    '=========================================
    Public Sub SearchByKey2(ByVal lNamID As Integer, ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISST.SearchByKey2

        ' Key two is the Integer ID followed by two Shorts. Year and month share a type, so
        ' passing them in the wrong order compiles but searches a different period.
        Call _paymentTable.WriteNamTaxKey(lNamID, iTaxYear, iTaxMonth)

    End Sub

    ' Alias
    Public Sub SearchByNamIDTaxYearTaxMonth(ByVal lNamID As Integer, ByVal iTaxYear As Short, ByVal iTaxMonth As Short) Implements IMTACISST.SearchByNamIDTaxYearTaxMonth

        Call _paymentTable.WriteNamTaxKey(lNamID, iTaxYear, iTaxMonth)

    End Sub

    Public Sub PopulateKey2() Implements IMTACISST.PopulateKey2

        ' Fills all three parts of key two from the table's current record.
        Call _paymentTable.WriteCurrentNamTaxKey()

    End Sub

    '=========================================
    ' BOUND FUNCTIONS
    '=========================================
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindLessOrEqual

        ' The Boolean is the table's result. GetStatementRecord is re-read even on False, so the
        ' properties then show whatever the table holds.
        FindLessOrEqual = _paymentTable.FindLessOrEqual(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindLessThan

        FindLessThan = _paymentTable.FindLessThan(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindLast

        FindLast = _paymentTable.FindLast(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindPrevious

        FindPrevious = _paymentTable.FindPrevious(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindExact

        FindExact = _paymentTable.FindExact(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindNext

        FindNext = _paymentTable.FindNext(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindFirst

        FindFirst = _paymentTable.FindFirst(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISST.FindNearest

        FindNearest = _paymentTable.FindNearest(LockType)
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function Update() As Boolean Implements IMTACISST.Update

        ' Passes no record and does not refresh _paymentRecord, so the table writes the record it
        ' holds at that moment.
        Update = _paymentTable.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTACISST.Insert

        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISST) As Boolean Implements IMTACISST.InsertFromSimilarTable

        ' Takes the concrete MTACISST to read the Friend _paymentRecord. The record is cloned
        ' before SetStatementRecord, and a Table of Nothing fails here.
        Call _paymentTable.SetStatementRecord(Table._paymentRecord.Clone())
        InsertFromSimilarTable = _paymentTable.Insert()
        ' Read back whether or not Insert succeeded, so the properties show the table's record.
        _paymentRecord = _paymentTable.GetStatementRecord

    End Function

    Public Function Zap() As Boolean Implements IMTACISST.Zap

        ' Returns the table's Zap result and leaves _paymentRecord unchanged.
        Zap = _paymentTable.Zap

    End Function

End Class
