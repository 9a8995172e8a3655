''' <summary>
''' Wraps a ListTable data file and exposes one list entry, made of a unique ID, a type ID and a
''' description, through IMTALISTS. New creates the data file and takes Record from
''' CurrentListRecord. The three properties edit that Record, and the Find and Insert calls replace
''' it from CurrentListRecord afterward. Two keys are offered, one by unique ID and one by type ID
''' plus description, each with a numbered and a named method that make the same call.
''' </summary>
Public Class MTALISTS : Implements IMTALISTS
    Dim DataFile As ListTable
    ''' <summary>
    ''' Friend lets Clone and InsertFromSimilarTable reach another MTALISTS's row. The reference is
    ''' replaced after every Find and after Insert.
    ''' </summary>
    Friend Record As ListEntryRecord
    Public Sub New()
        Try
            DataFile = New ListTable
            Record = DataFile.CurrentListRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The three properties pass straight through to Record with no checks, so any width or range
    ''' rule is whatever ListEntryRecord enforces.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTALISTS.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property lTypeID() As Integer Implements IMTALISTS.lTypeID
        Get
            lTypeID = Record.lTypeID
        End Get
        Set(ByVal Value As Integer)
            Record.lTypeID = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTALISTS.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 64 against
    ''' 64 gives True and 60 against 64 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTALISTS.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Overloads Function GetLastError() As Integer Implements IMTALISTS.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy gets its own new ListTable from New, on which Open has not been called, and only
    ''' the record buffer is copied over.
    ''' </summary>
    Public Function Clone() As IMTALISTS Implements IMTALISTS.Clone
        Dim cloned As New MTALISTS
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetListEntryLength() computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTALISTS.CRC
        CRC = Record.GetListEntryLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTALISTS.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTALISTS.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTALISTS.Length
        Get
            Length = DataFile.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTALISTS.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function

    ''' <summary>
    ''' The arguments go unchanged to OpenWithTransaction, and its Boolean is returned as it is.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTALISTS.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTALISTS.Close
        Close = DataFile.Close
    End Function

    ''' <summary>
    ''' Although the data file method is named FindByUniqueId, this sub discards any result and
    ''' leaves Record untouched. Only the Find methods and Insert reload the row. SearchByUniqueID
    ''' makes the same call.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTALISTS.SearchByKey0
        DataFile.FindByUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTALISTS.SearchByUniqueID
        DataFile.FindByUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTALISTS.PopulateKey0
        DataFile.SeekCurrentUniqueId()
    End Sub
    ''' <summary>
    ''' The type ID comes first and the description second. SearchByTypeIDDesc makes the same call,
    ''' and PopulateKey1 takes no values, leaving SeekCurrentTypeDescription to supply them inside
    ''' the data file.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lTypeID As Integer, ByVal sDesc As String) Implements IMTALISTS.SearchByKey1
        DataFile.FindByTypeDescription(lTypeID, sDesc)
    End Sub
    Public Sub SearchByTypeIDDesc(ByVal lTypeID As Integer, ByVal sDesc As String) Implements IMTALISTS.SearchByTypeIDDesc
        DataFile.FindByTypeDescription(lTypeID, sDesc)
    End Sub
    Public Sub PopulateKey1() Implements IMTALISTS.PopulateKey1
        DataFile.SeekCurrentTypeDescription()
    End Sub

    ''' <summary>
    ''' Every Find returns the data file's Boolean and then reloads Record from CurrentListRecord,
    ''' even after a failed find.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALISTS.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentListRecord
    End Function

    Public Function Update() As Boolean Implements IMTALISTS.Update
        Update = DataFile.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTALISTS.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The data file is given Table.Record.Clone through SetCurrentRecord and then inserts it.
    ''' Record is reloaded afterward whatever the result. Insert passes Me, so another MTALISTS's
    ''' entry can be added the same way.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTALISTS) As Boolean Implements IMTALISTS.InsertFromSimilarTable
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.CurrentListRecord
    End Function

    ''' <summary>
    ''' Zap delegates to the data file and leaves Record as it was.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTALISTS.Zap
        Zap = DataFile.Zap()
    End Function

End Class
