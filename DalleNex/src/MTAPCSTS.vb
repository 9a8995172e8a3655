''' <summary>
''' Wraps ProjectStatusTable behind IMTAPCSTS. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPCSTS : Implements IMTAPCSTS
    ''' <summary>
    ''' The table object behind every key, find, update, insert and zap call. Each instance creates
    ''' its own in New and never shares it with another instance.
    ''' </summary>
    Dim DataFile As ProjectStatusTable
    ''' <summary>
    ''' The property getters and setters read and write this object. Before any Open or Find, it is
    ''' the record taken from the new, unopened table in New.
    ''' </summary>
    Friend Record As AccountSetupRecord
    ''' <summary>
    ''' Record is bound straight after the table is created, so the properties can be used on a
    ''' fresh instance before Open. Any exception from either step is passed on to the caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New ProjectStatusTable
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property in this class forwards to the field of the same name on Record, with no
    ''' checks, trimming or conversion. Reads and writes therefore follow whichever record was bound
    ''' last.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAPCSTS.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAPCSTS.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPCSTS.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    Public Property sDefault() As String Implements IMTAPCSTS.sDefault
        Get
            sDefault = Record.sDefault
        End Get
        Set(ByVal Value As String)
            Record.sDefault = Value
        End Set
    End Property
    Public Property sAllowPostings() As String Implements IMTAPCSTS.sAllowPostings
        Get
            sAllowPostings = Record.sAllowPostings
        End Get
        Set(ByVal Value As String)
            Record.sAllowPostings = Value
        End Set
    End Property
    Public Property sAllowDeletion() As String Implements IMTAPCSTS.sAllowDeletion
        Get
            sAllowDeletion = Record.sAllowDeletion
        End Get
        Set(ByVal Value As String)
            Record.sAllowDeletion = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPCSTS.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the table's Length equals Record.GetPosition(). Any difference
    ''' between the two, larger or smaller, gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCSTS.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCSTS.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy gets its own new table that has not been opened, and only the record buffer is
    ''' copied across through CopyFrom. The clone therefore carries the field values but needs Open
    ''' before its Find or Update calls have a table to work on.
    ''' </summary>
    Public Function Clone() As IMTAPCSTS Implements IMTAPCSTS.Clone
        Dim cloned As New MTAPCSTS
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' The value returned is Record.GetRecordLength(), read from the record and not computed over
    ''' the field contents.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCSTS.CRC
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCSTS.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCSTS.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCSTS.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCSTS.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Record is rebound from the table after OpenTable, whatever OpenTable returned. The
    ''' properties then read the opened table's record, not the one bound in New.
    ''' </summary>
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCSTS.Open
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPCSTS.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID make the identical call, so either name sets the key 0
    ''' value on the table.
    ''' </summary>
    Public Sub SearchByKey0(lUniqueID As Integer) Implements IMTAPCSTS.SearchByKey0
        DataFile.PutUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPCSTS.SearchByUniqueID
        DataFile.PutUniqueId(lUniqueID)
    End Sub
    ''' <summary>
    ''' Unlike the SearchBy calls, this passes no value. The table's WriteUniqueId supplies the key
    ''' 0 value itself.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPCSTS.PopulateKey0
        DataFile.WriteUniqueId()
    End Sub
    Public Sub SearchByKey1(sCode As String) Implements IMTAPCSTS.SearchByKey1
        DataFile.PutCode(sCode)
    End Sub
    Public Sub SearchByCode(sCode As String) Implements IMTAPCSTS.SearchByCode
        DataFile.PutCode(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPCSTS.PopulateKey1
        DataFile.WriteCode()
    End Sub
    Public Sub SearchByKey2(sDefault As String) Implements IMTAPCSTS.SearchByKey2
        DataFile.PutDefault(sDefault)
    End Sub
    Public Sub SearchByDefault(sDefault As String) Implements IMTAPCSTS.SearchByDefault
        DataFile.PutDefault(sDefault)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPCSTS.PopulateKey2
        DataFile.WriteDefault()
    End Sub
    ''' <summary>
    ''' The only argument is the lock type, so the search uses the key value last put into the table
    ''' by a SearchBy or PopulateKey call. Record is rebound even when the result is False, so check
    ''' the result before trusting the properties.
    ''' </summary>
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCSTS.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Nothing is passed in, so the write uses the table's own current state. Record is left bound
    ''' as it was.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPCSTS.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPCSTS.Insert
        ' Inserts this instance's own record through the same path used for another instance's
        ' record.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPCSTS) As Boolean Implements IMTAPCSTS.InsertFromSimilarTable
        ' Only Table.Record is read, so Table may be a different instance opened on another file.
        ' Passing Nothing raises a NullReferenceException here. The table receives
        ' Table.Record.Clone, not Table.Record itself.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinding after the insert makes later property edits here act on this table's record,
        ' not on Table's.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPCSTS.Zap
        ' Returns the table's Zap result unchanged and does not rebind Record, so the properties
        ' still show the record bound before the call.
        Zap = DataFile.Zap()
    End Function
End Class
