''' <summary>
''' Wraps TransactionTable4 behind IMTAPTRN. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPTRN : Implements IMTAPTRN
    Dim DataFile As TransactionTable4
    Friend Record As TransactionRecord3
    Public Sub New()
        Try
            DataFile = New TransactionTable4
            ' Binds Record before any Open, so a fresh wrapper's fields can be set for Insert.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property lUniqueID() As Integer Implements IMTAPTRN.lUniqueID
        Get
            ' Every accessor goes through Record at call time, so after a Find or Insert rebinds
            ' it, these properties show the table's new current record.
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAPTRN.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property lResultCode() As Integer Implements IMTAPTRN.lResultCode
        Get
            lResultCode = Record.lResultCode
        End Get
        Set(ByVal Value As Integer)
            Record.lResultCode = Value
        End Set
    End Property
    Public Property sCardNo() As String Implements IMTAPTRN.sCardNo
        Get
            sCardNo = Record.sCardNo
        End Get
        Set(ByVal Value As String)
            Record.sCardNo = Value
        End Set
    End Property
    Public Property sCardType() As String Implements IMTAPTRN.sCardType
        Get
            sCardType = Record.sCardType
        End Get
        Set(ByVal Value As String)
            Record.sCardType = Value
        End Set
    End Property
    Public Property sVendorTrxGUID() As String Implements IMTAPTRN.sVendorTrxGUID
        Get
            sVendorTrxGUID = Record.sVendorTrxGUID
        End Get
        Set(ByVal Value As String)
            Record.sVendorTrxGUID = Value
        End Set
    End Property
    Public Property sAuthCode() As String Implements IMTAPTRN.sAuthCode
        Get
            sAuthCode = Record.sAuthCode
        End Get
        Set(ByVal Value As String)
            Record.sAuthCode = Value
        End Set
    End Property
    Public Property sStatus() As String Implements IMTAPTRN.sStatus
        Get
            sStatus = Record.sStatus
        End Get
        Set(ByVal Value As String)
            Record.sStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' The transaction time is held as a Double, and key 3 takes it in that same Double form.
    ''' </summary>
    Public Property dtTrxDateTime() As Double Implements IMTAPTRN.dtTrxDateTime
        Get
            dtTrxDateTime = Record.dtTrxDateTime
        End Get
        Set(ByVal Value As Double)
            Record.dtTrxDateTime = Value
        End Set
    End Property
    Public Property sWorkstationID() As String Implements IMTAPTRN.sWorkstationID
        Get
            sWorkstationID = Record.sWorkstationID
        End Get
        Set(ByVal Value As String)
            Record.sWorkstationID = Value
        End Set
    End Property
    Public Property sUserCode() As String Implements IMTAPTRN.sUserCode
        Get
            sUserCode = Record.sUserCode
        End Get
        Set(ByVal Value As String)
            Record.sUserCode = Value
        End Set
    End Property
    Public Property sProtxTrxGUID() As String Implements IMTAPTRN.sProtxTrxGUID
        Get
            sProtxTrxGUID = Record.sProtxTrxGUID
        End Get
        Set(ByVal Value As String)
            Record.sProtxTrxGUID = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPTRN.RecordLengthIsValid
        ' True only when the table's Length equals Record.GetPosition(); for example Length 300
        ' against GetPosition 296 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPTRN.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPTRN Implements IMTAPTRN.Clone
        ' The new wrapper builds its own table and record in New; Clone never opens that table.
        Dim cloned As New MTAPTRN
        ' Fills the clone's buffer from this one with CopyFrom rather than sharing the Record
        ' object.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPTRN.CRC
        ' Returns Record.GetLength() as is; no value is worked out from the field contents.
        CRC = Record.GetLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPTRN.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPTRN.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPTRN.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPTRN.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPTRN.Open
        ' Unlike Find and Insert, Open leaves Record as it was bound in New. All four arguments
        ' are passed through unchanged.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPTRN.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAPTRN.SearchByKey0
        ' Key 0 is the unique ID alone; SearchByUniqueID makes the same call. Only the key is set,
        ' and Record is not rebound.
        DataFile.SetUniqueIdKey(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPTRN.SearchByUniqueID
        DataFile.SetUniqueIdKey(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPTRN.PopulateKey0
        ' Takes no arguments; the key comes from SetUniqueIdKeyFromRecord on the table side.
        DataFile.SetUniqueIdKeyFromRecord()
    End Sub
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAPTRN.SearchByKey1
        ' Key 1 is the batch number alone; SearchByBatch makes the same call.
        DataFile.SetBatchKey(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAPTRN.SearchByBatch
        DataFile.SetBatchKey(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPTRN.PopulateKey1
        ' Takes no arguments; the key 1 value comes from SetBatchKeyFromRecord.
        DataFile.SetBatchKeyFromRecord()
    End Sub
    Public Sub SearchByKey2(ByVal lResultCode As Integer, ByVal lBatch As Integer) Implements IMTAPTRN.SearchByKey2
        ' Key 2 takes the result code first, then the batch, so SearchByKey2(5, 12) and
        ' SearchByKey2(12, 5) set different keys. SearchByResultCodeBatch is the same call.
        DataFile.SetResultBatchKey(lResultCode, lBatch)
    End Sub
    Public Sub SearchByResultCodeBatch(ByVal lResultCode As Integer, ByVal lBatch As Integer) Implements IMTAPTRN.SearchByResultCodeBatch
        DataFile.SetResultBatchKey(lResultCode, lBatch)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPTRN.PopulateKey2
        ' Takes no arguments; the key 2 values come from SetResultBatchKeyFromRecord.
        DataFile.SetResultBatchKeyFromRecord()
    End Sub
    Public Sub SearchByKey3(ByVal sUserCode As String, ByVal dtTrxDateTime As Double) Implements IMTAPTRN.SearchByKey3
        ' Key 3 is the user code, then the Double transaction time; SearchByUserCodetTrxDateTime
        ' makes the same call.
        DataFile.SetUserDateKey(sUserCode, dtTrxDateTime)
    End Sub
    Public Sub SearchByUserCodetTrxDateTime(ByVal sUserCode As String, ByVal dtTrxDateTime As Double) Implements IMTAPTRN.SearchByUserCodetTrxDateTime
        DataFile.SetUserDateKey(sUserCode, dtTrxDateTime)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPTRN.PopulateKey3
        ' Takes no arguments; the key 3 values come from SetUserDateKeyFromRecord.
        DataFile.SetUserDateKeyFromRecord()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindExact
        ' The table's result is returned as is; LockType defaults to btrLock.None.
        FindExact = DataFile.FindExact(LockType)
        ' Record is rebound even when the find fails, so after a False result the properties show
        ' the table's record, not a match.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindNext
        ' Same pattern as FindExact: the result comes from the table, then Record is rebound
        ' regardless of success.
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPTRN.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPTRN.Update
        ' Writes through the table without rebinding Record, so Record stays the object bound by
        ' the last Find or Insert.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPTRN.Insert
        ' Goes through InsertFromSimilarTable(Me), so Record is cloned into the table and then
        ' replaced by the table's current record.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAPTRN) As Boolean Implements IMTAPTRN.InsertFromSimilarTable
        ' The table receives Table.Record.Clone rather than the source object. Table may be this
        ' wrapper or another MTAPTRN.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound even when Insert fails; another wrapper passed as Table keeps its own Record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPTRN.Zap
        ' Record is not rebound, so after Zap the properties still show the last loaded values.
        Zap = DataFile.Zap()
    End Function
End Class
