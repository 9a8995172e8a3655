''' <summary>
''' Wraps AccountPeriodTable2 behind IMTAPCREV. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPCREV : Implements IMTAPCREV
    ''' <summary>
    ''' Created in New and never replaced, so every open, key, find and write call in this wrapper
    ''' reaches this same AccountPeriodTable2.
    ''' </summary>
    Dim DataFile As AccountPeriodTable2
    ''' <summary>
    ''' This record backs the three field properties; it is taken from DataFile.GetRecord at
    ''' construction, on Open, after each find and after an insert.
    ''' </summary>
    Friend Record As AccountPeriodRecord
    Public Sub New()
        Try
            DataFile = New AccountPeriodTable2
            ' Binding at construction gives an unopened wrapper, such as one made by Clone, a
            ' record whose buffer can be filled.
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            ' Constructor failures propagate to the caller unchanged in type.
            Throw ex
        End Try
    End Sub
    Public Property lUniqueID() As Integer Implements IMTAPCREV.lUniqueID
        Get
            ' Field values live only in Record, so reading a property after a find returns the
            ' newly bound record's value.
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAPCREV.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPCREV.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCREV.RecordLengthIsValid
        ' True only if the table Length matches Record.GetPosition(); for instance, a Length of 64
        ' against a position of 60 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCREV.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPCREV Implements IMTAPCREV.Clone
        ' The clone gets a new table that this method never opens, so only the buffer contents are
        ' shared with the source, not its open state or key.
        Dim cloned As New MTAPCREV
        ' Copies into the clone's buffer from this instance's buffer; the source record is not
        ' modified.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPCREV.CRC
        ' This table's record exposes GetRecordLength, and the wrapper returns that value
        ' unchanged.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCREV.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCREV.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCREV.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCREV.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCREV.Open
        ' Unlike the other wrappers, the table's OpenFile is used here; the optional arguments
        ' reach it unchanged, including an empty FileName when omitted.
        Open = DataFile.OpenFile(DataPath, FileName, OpenMode, TrxID)
        ' Rebinding keeps Record on the table's record as it stands after opening.
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPCREV.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key0 is the unique ID; SearchByUniqueID makes the identical call, and Key1 and SearchByCode
    ''' are paired the same way.
    ''' </summary>
    Public Sub SearchByKey0(lUniqueID As Integer) Implements IMTAPCREV.SearchByKey0
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPCREV.SearchByUniqueID
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPCREV.PopulateKey0
        ' No value is passed, so the unique-ID key is written from the table's current record
        ' rather than from a caller's value.
        DataFile.WriteUniqueIdFromRecord()
    End Sub
    Public Sub SearchByKey1(sCode As String) Implements IMTAPCREV.SearchByKey1
        ' Only two keys exist on this wrapper: unique ID (Key0) and code (Key1).
        DataFile.WriteCode(sCode)
    End Sub
    Public Sub SearchByCode(sCode As String) Implements IMTAPCREV.SearchByCode
        DataFile.WriteCode(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPCREV.PopulateKey1
        DataFile.WriteCodeFromRecord()
    End Sub
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindExact
        ' A miss still rebinds Record, so after a False return the properties show whatever record
        ' the table then holds.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCREV.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPCREV.Update
        ' The table writes its own current record; setter changes reach it only through Record as
        ' last bound by GetRecord.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPCREV.Insert
        ' A plain insert reuses the copy path with Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPCREV) As Boolean Implements IMTAPCREV.InsertFromSimilarTable
        ' The table must hold the new record before Insert runs; otherwise its earlier current
        ' record would be inserted.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' The rebind runs regardless of Insert's result.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPCREV.Zap
        ' Record is not rebound, so it still refers to the record held before the call.
        Zap = DataFile.Zap()
    End Function
End Class
