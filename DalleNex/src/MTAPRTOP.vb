''' <summary>
''' Wraps ProductYtdTable behind IMTAPRTOP. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPRTOP : Implements IMTAPRTOP
    Dim DataFile As ProductYtdTable
    Friend Record As ProductYtdRecord
    Public Sub New()
        Try
            DataFile = New ProductYtdTable
            ' Binds Record before any Open, so a fresh wrapper can be filled in for Insert.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sPRCode() As String Implements IMTAPRTOP.sPRCode
        Get
            ' Every accessor goes through Record at call time, so after a Find or Insert rebinds
            ' it, these properties show the table's new current record.
            sPRCode = Record.sPRCode
        End Get
        Set(ByVal Value As String)
            Record.sPRCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The quantity is a Single, so a Double passed in is narrowed; for example 16777217 becomes
    ''' 16777216. sngLifetimeQty behaves the same way.
    ''' </summary>
    Public Property sngYTDQty() As Single Implements IMTAPRTOP.sngYTDQty
        Get
            sngYTDQty = Record.sngYTDQty
        End Get
        Set(ByVal Value As Single)
            Record.sngYTDQty = Value
        End Set
    End Property
    Public Property cYTDValue() As Decimal Implements IMTAPRTOP.cYTDValue
        Get
            cYTDValue = Record.cYTDValue
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDValue = Value
        End Set
    End Property
    Public Property sngLifetimeQty() As Single Implements IMTAPRTOP.sngLifetimeQty
        Get
            sngLifetimeQty = Record.sngLifetimeQty
        End Get
        Set(ByVal Value As Single)
            Record.sngLifetimeQty = Value
        End Set
    End Property
    Public Property cLifetimeValue() As Decimal Implements IMTAPRTOP.cLifetimeValue
        Get
            cLifetimeValue = Record.cLifetimeValue
        End Get
        Set(ByVal Value As Decimal)
            Record.cLifetimeValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed straight through to the record like the other fields; this wrapper gives sUnused no
    ''' special handling.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPRTOP.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPRTOP.RecordLengthIsValid
        ' True only when the table's Length equals Record.GetPosition(); for example Length 64
        ' against GetPosition 64 gives True.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPRTOP.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPRTOP Implements IMTAPRTOP.Clone
        ' The new wrapper builds its own table and record in New; Clone never opens that table.
        Dim cloned As New MTAPRTOP
        ' Fills the clone's buffer from this one with CopyFrom rather than sharing the Record
        ' object.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPRTOP.CRC
        ' Returns Record.GetLength() as is; no value is worked out from the fields.
        CRC = Record.GetLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPRTOP.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPRTOP.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPRTOP.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPRTOP.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPRTOP.Open
        ' Unlike Find and Insert, Open leaves Record as it was bound in New.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPRTOP.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sPRCode As String) Implements IMTAPRTOP.SearchByKey0
        ' Key 0 is the product code alone; SearchByPRCode makes the same call. Only the key is
        ' set, and Record is not rebound.
        DataFile.SetProductKey(sPRCode)
    End Sub
    Public Sub SearchByPRCode(ByVal sPRCode As String) Implements IMTAPRTOP.SearchByPRCode
        DataFile.SetProductKey(sPRCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPRTOP.PopulateKey0
        ' Takes no arguments; the key comes from SetProductKeyFromRecord on the table side.
        DataFile.SetProductKeyFromRecord()
    End Sub
    Public Sub SearchByKey1(ByVal sngYTDQty As Single) Implements IMTAPRTOP.SearchByKey1
        ' Key 1 is the year-to-date quantity as a Single, so the value used for the key is the
        ' narrowed Single, not any wider number the caller held.
        DataFile.SetYtdQtyKey(sngYTDQty)
    End Sub
    Public Sub SearchByngYTDQty(ByVal sngYTDQty As Single) Implements IMTAPRTOP.SearchByngYTDQty
        DataFile.SetYtdQtyKey(sngYTDQty)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPRTOP.PopulateKey1
        ' Takes no arguments; the key 1 value comes from SetYtdQtyKeyFromRecord.
        DataFile.SetYtdQtyKeyFromRecord()
    End Sub
    Public Sub SearchByKey2(ByVal cYTDValue As Decimal) Implements IMTAPRTOP.SearchByKey2
        ' Key 2 is the year-to-date value as a Decimal; SearchByYTDValue makes the same call.
        DataFile.SetYtdValueKey(cYTDValue)
    End Sub
    Public Sub SearchByYTDValue(ByVal cYTDValue As Decimal) Implements IMTAPRTOP.SearchByYTDValue
        DataFile.SetYtdValueKey(cYTDValue)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPRTOP.PopulateKey2
        ' Takes no arguments; the key 2 value comes from SetYtdValueKeyFromRecord.
        DataFile.SetYtdValueKeyFromRecord()
    End Sub
    Public Sub SearchByKey3(ByVal sngLifetimeQty As Single) Implements IMTAPRTOP.SearchByKey3
        ' Key 3 is the lifetime quantity as a Single, with the same narrowing as key 1.
        DataFile.SetLifetimeQtyKey(sngLifetimeQty)
    End Sub
    Public Sub SearchByngLifetimeQty(ByVal sngLifetimeQty As Single) Implements IMTAPRTOP.SearchByngLifetimeQty
        DataFile.SetLifetimeQtyKey(sngLifetimeQty)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPRTOP.PopulateKey3
        ' Takes no arguments; the key 3 value comes from SetLifetimeQtyKeyFromRecord.
        DataFile.SetLifetimeQtyKeyFromRecord()
    End Sub
    Public Sub SearchByKey4(ByVal cLifetimeValue As Decimal) Implements IMTAPRTOP.SearchByKey4
        ' Key 4 is the lifetime value as a Decimal; SearchByLifetimeValue makes the same call.
        DataFile.SetLifetimeValueKey(cLifetimeValue)
    End Sub
    Public Sub SearchByLifetimeValue(ByVal cLifetimeValue As Decimal) Implements IMTAPRTOP.SearchByLifetimeValue
        DataFile.SetLifetimeValueKey(cLifetimeValue)
    End Sub
    Public Sub PopulateKey4() Implements IMTAPRTOP.PopulateKey4
        ' Takes no arguments; the key 4 value comes from SetLifetimeValueKeyFromRecord.
        DataFile.SetLifetimeValueKeyFromRecord()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindExact
        ' The table's result is returned as is; LockType defaults to btrLock.None.
        FindExact = DataFile.FindExact(LockType)
        ' Record is rebound even when the find fails, so the properties show the table's record,
        ' not a match.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindNext
        ' Same pattern as FindExact: the result comes from the table, then Record is rebound
        ' regardless of success.
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRTOP.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPRTOP.Update
        ' Writes through the table without rebinding Record.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPRTOP.Insert
        ' Goes through InsertFromSimilarTable(Me), so Record is cloned into the table and then
        ' replaced by the table's current record.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAPRTOP) As Boolean Implements IMTAPRTOP.InsertFromSimilarTable
        ' The table receives Table.Record.Clone rather than the source object. Table may be this
        ' wrapper or another MTAPRTOP.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound even when Insert fails; another wrapper passed as Table keeps its own Record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPRTOP.Zap
        ' Record is not rebound, so after Zap the properties still show the last loaded values.
        Zap = DataFile.Zap()
    End Function
End Class
