''' <summary>
''' Wraps WageBalanceTable behind IMTWAGED. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTWAGED : Implements IMTWAGED
    Dim DataFile As WageBalanceTable
    Friend Record As WageBalanceRecord
    Public Sub New()
        Try
            DataFile = New WageBalanceTable
            Record = DataFile.GetWageRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property reads or writes Record directly, so a value set here reaches the file only
    ''' when Insert hands a clone of Record to DataFile.
    ''' </summary>
    Public Property sUserCode() As String Implements IMTWAGED.sUserCode
        Get
            sUserCode = Record.sUserCode
        End Get
        Set(ByVal Value As String)
            Record.sUserCode = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTWAGED.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property cRemBal() As Decimal Implements IMTWAGED.cRemBal
        Get
            cRemBal = Record.cRemBal
        End Get
        Set(ByVal Value As Decimal)
            Record.cRemBal = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTWAGED.RecordLengthIsValid
        ' VB reads the second = as a comparison, so this is True only when DataFile.Length equals
        ' Record.GetPosition().
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTWAGED.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTWAGED Implements IMTWAGED.Clone
        ' The new instance gets its own unopened DataFile, and CopyFrom fills its Record's buffer
        ' from this one. Only the field values are carried over, not an open file or a key.
        Dim cloned As New MTWAGED
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTWAGED.CRC
        ' Returns whatever Record.RecordLength() gives for the current record; no separate
        ' checksum is worked out here.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTWAGED.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTWAGED.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTWAGED.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTWAGED.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTWAGED.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is rebound after Open whether or not the open succeeded, so the properties then
        ' read the record DataFile hands back.
        Record = DataFile.GetWageRecord
    End Function
    Public Function Close() As Boolean Implements IMTWAGED.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTWAGED.SearchByKey0
        ' Sets the batch key only, and a Find call does the search. SearchByBatch is the same call
        ' under another name.
        DataFile.WriteBatchKey(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTWAGED.SearchByBatch
        DataFile.WriteBatchKey(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTWAGED.PopulateKey0
        ' Builds key 0 from the batch already in the current record instead of from an argument.
        DataFile.WriteCurrentBatchKey()
    End Sub
    Public Sub SearchByKey1(ByVal sUserCode As String, ByVal lBatch As Integer) Implements IMTWAGED.SearchByKey1
        ' Key 1 combines user code and batch, so, for example, batch 5 for user A and batch 5 for
        ' user B are separate keys.
        DataFile.WriteUserBatchKey(sUserCode, lBatch)
    End Sub
    Public Sub SearchByUserCodeBatch(ByVal sUserCode As String, ByVal lBatch As Integer) Implements IMTWAGED.SearchByUserCodeBatch
        DataFile.WriteUserBatchKey(sUserCode, lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTWAGED.PopulateKey1
        DataFile.WriteCurrentUserBatchKey()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' Record is rebound even when the Find fails, so check the Boolean result before trusting
        ' the properties.
        Record = DataFile.GetWageRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetWageRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetWageRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetWageRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetWageRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetWageRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetWageRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWAGED.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetWageRecord
    End Function
    Public Function Update() As Boolean Implements IMTWAGED.Update
        ' No argument comes from Record; this writes the row DataFile holds.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTWAGED.Insert
        ' Inserts this wrapper's own record through the shared path below.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTWAGED) As Boolean Implements IMTWAGED.InsertFromSimilarTable
        ' DataFile is given Table.Record.Clone rather than the source record itself. The parameter
        ' is the concrete class, not the interface, because Record is reachable only through it.
        DataFile.SetWageRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.GetWageRecord
    End Function
    Public Function Zap() As Boolean Implements IMTWAGED.Zap
        ' Clears the whole table; no key limits it.
        Zap = DataFile.Zap()
    End Function
End Class
