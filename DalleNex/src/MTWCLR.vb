''' <summary>
''' Wraps BatchClearTable behind IClearedBatchTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTWCLR : Implements IClearedBatchTable
    ''' <summary>
    ''' Set only in New, so every Open, Find and Insert of this wrapper goes through one table
    ''' object.
    ''' </summary>
    Dim DataFile As BatchClearTable
    Friend Record As BatchClearRecord
    Public Sub New()
        Try
            DataFile = New BatchClearTable
            ' The record is fetched before Open, so the batch fields can be filled in at once. Any
            ' failure while building the table is rethrown to the caller.
            Record = DataFile.GetBatchRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The properties read and write Record itself, so values set here travel to the file through
    ''' Insert, which passes a clone of Record to DataFile.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IClearedBatchTable.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Record.dBatchDate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IClearedBatchTable.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property sDelBBF() As String Implements IClearedBatchTable.sDelBBF
        Get
            sDelBBF = Record.sDelBBF
        End Get
        Set(ByVal Value As String)
            Record.sDelBBF = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IClearedBatchTable.RecordLengthIsValid
        ' True only when the table Length equals the record's GetPosition().
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IClearedBatchTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IClearedBatchTable Implements IClearedBatchTable.Clone
        ' New MTWCLR gives the clone a fresh, unopened DataFile. CopyFrom then fills the clone's
        ' buffer from this one, so the clone holds the same field values in its own record.
        Dim cloned As New MTWCLR
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IClearedBatchTable.CRC
        ' The result is Record.RecordLength() for the current record; nothing else feeds into it.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IClearedBatchTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IClearedBatchTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IClearedBatchTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IClearedBatchTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IClearedBatchTable.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinding Record after Open, even when Open fails, means the properties then reflect
        ' whatever record DataFile returns at that point.
        Record = DataFile.GetBatchRecord
    End Function
    Public Function Close() As Boolean Implements IClearedBatchTable.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal dBatchDate As Integer) Implements IClearedBatchTable.SearchByKey0
        ' Key 0 is the batch date. This and SearchByBatchDate only set the key, so a Find must
        ' follow.
        DataFile.SetBatchDate(dBatchDate)
    End Sub
    Public Sub SearchByBatchDate(ByVal dBatchDate As Integer) Implements IClearedBatchTable.SearchByBatchDate
        DataFile.SetBatchDate(dBatchDate)
    End Sub
    Public Sub PopulateKey0() Implements IClearedBatchTable.PopulateKey0
        ' Takes key 0 from the batch date already in the current record.
        DataFile.RefreshBatchDate()
    End Sub
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IClearedBatchTable.SearchByKey1
        ' Key 1 is the batch number, and SearchByBatch sets the same key. PopulateKey1 takes it
        ' from the current record instead of from an argument.
        DataFile.SetBatch(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IClearedBatchTable.SearchByBatch
        DataFile.SetBatch(lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IClearedBatchTable.PopulateKey1
        DataFile.RefreshBatch()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindExact
        ' Record follows DataFile's current record after each Find, whether or not it succeeded,
        ' so read the Boolean first.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindLast
        ' FindLast and the other navigation calls pass LockType straight through; it defaults to
        ' btrLock.None.
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IClearedBatchTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetBatchRecord
    End Function
    Public Function Update() As Boolean Implements IClearedBatchTable.Update
        ' Writes the row DataFile holds; Record is not passed in.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IClearedBatchTable.Insert
        ' Insert reuses InsertFromSimilarTable with Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTWCLR) As Boolean Implements IClearedBatchTable.InsertFromSimilarTable
        ' The source's Record is cloned before AssignBatchRecord, so DataFile is not handed the
        ' other wrapper's record object. Table must be an MTWCLR because Record is Friend on that
        ' class.
        DataFile.AssignBatchRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Afterwards this wrapper shows DataFile's row rather than Table's record.
        Record = DataFile.GetBatchRecord
    End Function
    Public Function Zap() As Boolean Implements IClearedBatchTable.Zap
        ' Empties the entire table regardless of any key that was set.
        Zap = DataFile.Zap()
    End Function
End Class
