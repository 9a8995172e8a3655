''' <summary>
''' Wraps SalesLedgerTotalsTable behind IMTASLTOP. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTASLTOP : Implements IMTASLTOP
    ''' <summary>
    ''' Each instance owns its own totals table object, created in the constructor and used by every
    ''' file-level call below.
    ''' </summary>
    Dim DataFile As SalesLedgerTotalsTable
    ''' <summary>
    ''' Property reads and writes go through this reference, so they reflect the record bound by the
    ''' constructor, the latest Find or the latest Insert.
    ''' </summary>
    Friend Record As SalesLedgerTotalRecord
    ''' <summary>
    ''' Record is bound before the constructor returns, so properties are usable before Open. An
    ''' exception from the table reaches the caller, and no instance is produced.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New SalesLedgerTotalsTable
            Record = DataFile.GetLedgerTotalsRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property maps directly onto the same-named Record field. A setter makes no file call,
    ''' so Update or Insert is needed to persist the change.
    ''' </summary>
    Public Property sSLCode() As String Implements IMTASLTOP.sSLCode
        Get
            sSLCode = Record.sSLCode
        End Get
        Set(ByVal Value As String)
            Record.sSLCode = Value
        End Set
    End Property
    Public Property cOSBal() As Decimal Implements IMTASLTOP.cOSBal
        Get
            cOSBal = Record.cOSBal
        End Get
        Set(ByVal Value As Decimal)
            Record.cOSBal = Value
        End Set
    End Property
    ''' <summary>
    ''' cYTDSales and cLifetimeSales are independent stored fields, and setting one never changes
    ''' the other here.
    ''' </summary>
    Public Property cYTDSales() As Decimal Implements IMTASLTOP.cYTDSales
        Get
            cYTDSales = Record.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDSales = Value
        End Set
    End Property
    Public Property cLifetimeSales() As Decimal Implements IMTASLTOP.cLifetimeSales
        Get
            cLifetimeSales = Record.cLifetimeSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cLifetimeSales = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTASLTOP.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' True only on an exact match between the file Length and Record.GetPosition(), for example
    ''' 120 against 120; 118 against 120 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTASLTOP.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTASLTOP.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' Only _recordBuffer2 is copied. The clone has its own unopened table object and needs Open
    ''' before any file operation.
    ''' </summary>
    Public Function Clone() As IMTASLTOP Implements IMTASLTOP.Clone
        Dim cloned As New MTASLTOP
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the size from GetLedgerTotalsRecordSize, independent of the field values.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTASLTOP.CRC
        CRC = Record.GetLedgerTotalsRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTASLTOP.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTASLTOP.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTASLTOP.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTASLTOP.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' The parameters are forwarded as given to OpenWithTransaction, with btrOpen.Normal and
    ''' TransactionIds.eTrxNone used when they are omitted.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASLTOP.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTASLTOP.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Each key number has two identically behaving setters, a numbered one and a named one. Key 0
    ''' takes the ledger code.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSLCode As String) Implements IMTASLTOP.SearchByKey0
        DataFile.SetLedgerCode(sSLCode)
    End Sub
    Public Sub SearchBySLCode(ByVal sSLCode As String) Implements IMTASLTOP.SearchBySLCode
        DataFile.SetLedgerCode(sSLCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTASLTOP.PopulateKey0
        DataFile.RefreshLedgerCode()
    End Sub
    ''' <summary>
    ''' Key 1 is set from the opening balance through SetOpeningBalance.
    ''' </summary>
    Public Sub SearchByKey1(ByVal cOSBal As Decimal) Implements IMTASLTOP.SearchByKey1
        DataFile.SetOpeningBalance(cOSBal)
    End Sub
    Public Sub SearchByOSBal(ByVal cOSBal As Decimal) Implements IMTASLTOP.SearchByOSBal
        DataFile.SetOpeningBalance(cOSBal)
    End Sub
    Public Sub PopulateKey1() Implements IMTASLTOP.PopulateKey1
        DataFile.RefreshOpeningBalance()
    End Sub
    ''' <summary>
    ''' Key 2 is set from the year-to-date sales value.
    ''' </summary>
    Public Sub SearchByKey2(ByVal cYTDSales As Decimal) Implements IMTASLTOP.SearchByKey2
        DataFile.SetYtdSales(cYTDSales)
    End Sub
    Public Sub SearchByYTDSales(ByVal cYTDSales As Decimal) Implements IMTASLTOP.SearchByYTDSales
        DataFile.SetYtdSales(cYTDSales)
    End Sub
    Public Sub PopulateKey2() Implements IMTASLTOP.PopulateKey2
        DataFile.RefreshYtdSales()
    End Sub
    ''' <summary>
    ''' Key 3 is set from the lifetime sales value. Each PopulateKeyN calls only the matching
    ''' Refresh method on the table.
    ''' </summary>
    Public Sub SearchByKey3(ByVal cLifetimeSales As Decimal) Implements IMTASLTOP.SearchByKey3
        DataFile.SetLifetimeSales(cLifetimeSales)
    End Sub
    Public Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal) Implements IMTASLTOP.SearchByLifetimeSales
        DataFile.SetLifetimeSales(cLifetimeSales)
    End Sub
    Public Sub PopulateKey3() Implements IMTASLTOP.PopulateKey3
        DataFile.RefreshLifetimeSales()
    End Sub
    ''' <summary>
    ''' The result comes from the table, and Record is rebound afterwards regardless of success. A
    ''' False return therefore still replaces what the properties show.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLTOP.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    ''' <summary>
    ''' No rebind follows Update, so Record stays the same object.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASLTOP.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTASLTOP.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The table is given a clone of Table.Record, and Record is rebound after the insert whatever
    ''' its result. Insert reaches this path by passing Me. A Nothing argument raises
    ''' NullReferenceException before the file is touched.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTASLTOP) As Boolean Implements IMTASLTOP.InsertFromSimilarTable
        DataFile.AssignLedgerTotalsRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.GetLedgerTotalsRecord
    End Function
    Public Function Zap() As Boolean Implements IMTASLTOP.Zap
        Zap = DataFile.Zap()
    End Function
End Class
