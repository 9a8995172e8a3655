''' <summary>
''' Wraps PltopTable behind IMTAPLTOP. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTAPLTOP : Implements IMTAPLTOP
    ''' <summary>
    ''' The table behind every key, find, update, insert and zap call here. Each instance creates
    ''' its own in New.
    ''' </summary>
    Dim DataFile As PltopTable
    ''' <summary>
    ''' The properties read and write this object. It is assigned in New, in Open, after each Find
    ''' and after each insert.
    ''' </summary>
    Friend Record As PltopRecord
    ''' <summary>
    ''' The table and its record are both set up in the constructor, so properties can be used on an
    ''' instance that has not been opened. Exceptions reach the caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New PltopTable
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The properties pass straight through to Record fields with no validation.
    ''' </summary>
    Public Property sPLCode() As String Implements IMTAPLTOP.sPLCode
        Get
            sPLCode = Record.sPLCode
        End Get
        Set(ByVal Value As String)
            Record.sPLCode = Value
        End Set
    End Property
    ''' <summary>
    ''' cOSBal maps to Record.OsBalance, the only property here whose Record field has a different
    ''' name.
    ''' </summary>
    Public Property cOSBal() As Decimal Implements IMTAPLTOP.cOSBal
        Get
            cOSBal = Record.OsBalance
        End Get
        Set(ByVal Value As Decimal)
            Record.OsBalance = Value
        End Set
    End Property
    Public Property cYTDPurch() As Decimal Implements IMTAPLTOP.cYTDPurch
        Get
            cYTDPurch = Record.cYTDPurch
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDPurch = Value
        End Set
    End Property
    Public Property cLifetimePurch() As Decimal Implements IMTAPLTOP.cLifetimePurch
        Get
            cLifetimePurch = Record.cLifetimePurch
        End Get
        Set(ByVal Value As Decimal)
            Record.cLifetimePurch = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPLTOP.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals Record.GetPosition(). A mismatch either way gives
    ''' False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPLTOP.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPLTOP.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new instance has its own table that has not been opened, and only the record buffer is
    ''' copied in through CopyFrom. The clone carries values but needs Open before its table can be
    ''' searched or written.
    ''' </summary>
    Public Function Clone() As IMTAPLTOP Implements IMTAPLTOP.Clone
        Dim cloned As New MTAPLTOP
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPLTOP.CRC
        ' Returns Record.RecordLength(), a length taken from the record, not a value computed from
        ' the balances.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPLTOP.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPLTOP.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPLTOP.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPLTOP.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' This class opens through OpenWithTransaction rather than OpenTable, then rebinds Record
    ''' whatever the result. The properties then follow the opened table's record.
    ''' </summary>
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPLTOP.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPLTOP.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByPLCode both put the given code into the table as key 0. Keys 1 to 3
    ''' below work the same way with Decimal values.
    ''' </summary>
    Public Sub SearchByKey0(sPLCode As String) Implements IMTAPLTOP.SearchByKey0
        DataFile.WritePlCode(sPLCode)
    End Sub
    Public Sub SearchByPLCode(sPLCode As String) Implements IMTAPLTOP.SearchByPLCode
        DataFile.WritePlCode(sPLCode)
    End Sub
    ''' <summary>
    ''' The FromRecord variants take no argument and fill the key from the table's own record.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPLTOP.PopulateKey0
        DataFile.WritePlCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Key 1 searches by outstanding balance, a Decimal passed through unchanged. Records with
    ''' equal balances share a key value.
    ''' </summary>
    Public Sub SearchByKey1(cOSBal As Decimal) Implements IMTAPLTOP.SearchByKey1
        DataFile.WriteOsBalance(cOSBal)
    End Sub
    Public Sub SearchByOSBal(cOSBal As Decimal) Implements IMTAPLTOP.SearchByOSBal
        DataFile.WriteOsBalance(cOSBal)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPLTOP.PopulateKey1
        DataFile.WriteOsBalanceFromRecord()
    End Sub
    ''' <summary>
    ''' Key 2 searches by the year-to-date purchases value.
    ''' </summary>
    Public Sub SearchByKey2(cYTDPurch As Decimal) Implements IMTAPLTOP.SearchByKey2
        DataFile.WriteYtdPurchases(cYTDPurch)
    End Sub
    Public Sub SearchByYTDPurch(cYTDPurch As Decimal) Implements IMTAPLTOP.SearchByYTDPurch
        DataFile.WriteYtdPurchases(cYTDPurch)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPLTOP.PopulateKey2
        DataFile.WriteYtdPurchasesFromRecord()
    End Sub
    ''' <summary>
    ''' Key 3 searches by the lifetime purchases value.
    ''' </summary>
    Public Sub SearchByKey3(cLifetimePurch As Decimal) Implements IMTAPLTOP.SearchByKey3
        DataFile.WriteLifetimePurchases(cLifetimePurch)
    End Sub
    Public Sub SearchByLifetimePurch(cLifetimePurch As Decimal) Implements IMTAPLTOP.SearchByLifetimePurch
        DataFile.WriteLifetimePurchases(cLifetimePurch)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPLTOP.PopulateKey3
        DataFile.WriteLifetimePurchasesFromRecord()
    End Sub
    ''' <summary>
    ''' Find takes only a lock type, so it searches on the key value last written into the table.
    ''' Record is rebound even if the find fails.
    ''' </summary>
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' FindLast, FindPrevious, FindNext and FindFirst take no key. Their result follows the table's
    ''' position left by earlier calls.
    ''' </summary>
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPLTOP.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Update passes nothing and writes from the table's current state. Record is not rebound.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPLTOP.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPLTOP.Insert
        ' Uses the same path as inserting from another instance, with this instance as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPLTOP) As Boolean Implements IMTAPLTOP.InsertFromSimilarTable
        ' Only Table.Record is read, and the table is given its Clone. A Nothing Table raises a
        ' NullReferenceException.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinding after the insert points later property edits at this table's record rather
        ' than the source's.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPLTOP.Zap
        ' Returns the table's Zap result, with Record left as it was.
        Zap = DataFile.Zap()
    End Function
End Class
