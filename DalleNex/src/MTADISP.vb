''' <summary>
''' Wraps DispatchTable behind IMTADISP. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTADISP : Implements IMTADISP
    ''' <summary>
    ''' Opening, searching, writing and counting all pass straight to this table object.
    ''' </summary>
    Dim DataFile As DispatchTable
    ''' <summary>
    ''' Each property below reads or writes a field of this record only.
    ''' </summary>
    Friend Record As DispatchRecord
    Public Sub New()
        Try
            ' The table comes first because the next line takes the record from it; any failure is
            ' rethrown to the caller, so no half-built instance is returned.
            DataFile = New DispatchTable
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sCode() As String Implements IMTADISP.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The record's own batch number; the SearchBy methods take their values as arguments and leave
    ''' this property unchanged.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTADISP.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTADISP.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as an Integer, as the record field is typed, so conversion to a calendar date happens
    ''' outside this class.
    ''' </summary>
    Public Property dDate() As Integer Implements IMTADISP.dDate
        Get
            dDate = Record.dDate
        End Get
        Set(ByVal Value As Integer)
            Record.dDate = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTADISP.sWho
        Get
            ' sWho is backed by Record.Operator, so a rename on either side needs the other
            ' checked.
            sWho = Record.Operator
        End Get
        Set(ByVal Value As String)
            Record.Operator = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTADISP.RecordLengthIsValid
        ' True only when Length equals the record's GetPosition value; for example 96 against 96
        ' is True, and 96 against 94 is False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTADISP.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTADISP Implements IMTADISP.Clone
        ' The clone gets its own table and record from the constructor, and only the buffer
        ' contents are copied; its DataFile is not opened, so it cannot search or write.
        Dim cloned As New MTADISP
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTADISP.CRC
        ' Returns the value that Record.RecordSize() reports.
        CRC = Record.RecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTADISP.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTADISP.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTADISP.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADISP.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTADISP.Open
        ' Record is not reloaded here; it stays the constructor's record until a Find or Insert
        ' rebinds it.
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTADISP.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTADISP.SearchByKey0
        ' Same call as SearchByBatch, so keep the pair in step.
        DataFile.PutBatchNumber(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTADISP.SearchByBatch
        DataFile.PutBatchNumber(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTADISP.PopulateKey0
        ' Passes no value, so the key comes from state that DataFile already holds.
        DataFile.WriteBatchNumber()
    End Sub
    Public Sub SearchByKey1(ByVal sCode As String, ByVal lBatch As Integer) Implements IMTADISP.SearchByKey1
        ' SearchByKey1 and SearchByCodeBatch make the same call and always take the code and the
        ' batch together.
        DataFile.PutCodeAndBatch(sCode, lBatch)
    End Sub
    Public Sub SearchByCodeBatch(ByVal sCode As String, ByVal lBatch As Integer) Implements IMTADISP.SearchByCodeBatch
        DataFile.PutCodeAndBatch(sCode, lBatch)
    End Sub
    Public Sub PopulateKey1() Implements IMTADISP.PopulateKey1
        ' Like PopulateKey0, passes nothing and relies on state already held in DataFile.
        DataFile.WriteCodeAndBatch()
    End Sub
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindExact
        ' Record is rebound even when this returns False, so check the result before reading
        ' fields.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISP.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements IMTADISP.Update
        ' Leaves Record as it is; only the Find methods and Insert rebind it.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADISP.Insert
        ' Writes through InsertFromSimilarTable with this instance as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTADISP) As Boolean Implements IMTADISP.InsertFromSimilarTable
        ' Passes a Clone of the source's record rather than the object itself, then Record is
        ' rebound whatever Insert returns.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTADISP.Zap
        ' Returns DataFile.Zap's result unchanged.
        Zap = DataFile.Zap()
    End Function
End Class
