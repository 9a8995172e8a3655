''' <summary>
''' Wraps AccountStructureTable behind IMTAPCRST. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPCRST : Implements IMTAPCRST
    ''' <summary>
    ''' The one AccountStructureTable this wrapper uses for its whole life; it is created in New and
    ''' never reassigned.
    ''' </summary>
    Dim DataFile As AccountStructureTable
    ''' <summary>
    ''' Backs both field properties; it is reassigned from DataFile.GetRecord by New, Open, the
    ''' finds and InsertFromSimilarTable.
    ''' </summary>
    Friend Record As AccountStructureRecord
    Public Sub New()
        Try
            DataFile = New AccountStructureTable
            ' Binding at construction lets fields be set, or a Clone buffer filled, before any
            ' file is opened.
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            ' A failure in the table constructor reaches the caller, so no wrapper is returned.
            Throw ex
        End Try
    End Sub
    Public Property lUniqueID() As Integer Implements IMTAPCRST.lUniqueID
        Get
            ' Both properties read and write Record itself, so their values track whichever record
            ' the last find or insert bound.
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPCRST.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCRST.RecordLengthIsValid
        ' Returns True only when DataFile.Length equals Record.GetPosition(): 80 and 80 give True,
        ' and 80 and 76 give False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCRST.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPCRST Implements IMTAPCRST.Clone
        ' The clone is built with a fresh, unopened table, so later finds or writes on it do not
        ' reach the file this instance has open.
        Dim cloned As New MTAPCRST
        ' Data flows from this instance's buffer into the clone's; this instance is left
        ' unchanged.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPCRST.CRC
        ' The result is the record's GetRecordLength value, so it depends on which record is
        ' currently bound.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCRST.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCRST.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCRST.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCRST.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCRST.Open
        ' Optional arguments are forwarded unchanged, so an omitted FileName reaches OpenFile as
        ' an empty string.
        Open = DataFile.OpenFile(DataPath, FileName, OpenMode, TrxID)
        ' After opening, Record follows the table's record instead of the one bound at
        ' construction.
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPCRST.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(lUniqueID As Integer) Implements IMTAPCRST.SearchByKey0
        ' Unique ID is the only key on this wrapper, so Key0 is the only key that can be set
        ' before a Find; SearchByUniqueID makes the same call.
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPCRST.SearchByUniqueID
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPCRST.PopulateKey0
        ' No argument is taken, so the key is written from the table's current record.
        DataFile.WriteUniqueIdFromRecord()
    End Sub
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindExact
        ' Record is rebound even when this returns False, so after a miss the properties reflect
        ' the table's current record.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRST.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPCRST.Update
        ' No record argument: the table writes its own current record, which setter changes reach
        ' only through Record.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPCRST.Insert
        ' Insert shares the copy path by naming itself as the source wrapper.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPCRST) As Boolean Implements IMTAPCRST.InsertFromSimilarTable
        ' The table has to hold the record before Insert, or Insert would write the table's
        ' previous record.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' The rebind runs even if Insert failed.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPCRST.Zap
        ' The bound record is kept as it was; Zap does not rebind it.
        Zap = DataFile.Zap()
    End Function
End Class
