''' <summary>
''' Wraps LedgerNoteTable behind IMTACSNOT. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTACSNOT : Implements IMTACSNOT
    ''' <summary>
    ''' The ledger note table behind this wrapper. It is created once in New and used by every later
    ''' call.
    ''' </summary>
    Dim DataFile As LedgerNoteTable
    ''' <summary>
    ''' Every property goes through this reference to DataFile.CurrentRecord. Open, the Find methods
    ''' and InsertFromSimilarTable rebind it.
    ''' </summary>
    Friend Record As LedgerNoteRecord
    Public Sub New()
        Try
            DataFile = New LedgerNoteTable
            ' Bound before any Open, so a new instance's record can be filled by Clone without
            ' opening its table.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sLedger() As String Implements IMTACSNOT.sLedger
        Get
            sLedger = Record.sLedger
        End Get
        Set(ByVal Value As String)
            ' Only the in-memory record changes here. Update or Insert stores it.
            Record.sLedger = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTACSNOT.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTACSNOT.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACSNOT.RecordLengthIsValid
        ' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 64
        ' against 60 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTACSNOT.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTACSNOT Implements IMTACSNOT.Clone
        ' The clone creates its own LedgerNoteTable, which is not opened, so it has no link to
        ' this instance's table.
        Dim cloned As New MTACSNOT
        ' Only the contents of _recordBuffer2 are copied across.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTACSNOT.CRC
        ' Returns the value of Record.RecordLength().
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACSNOT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACSNOT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACSNOT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACSNOT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTACSNOT.Open
        ' Opens through OpenForTransaction, passing on the optional FileName, OpenMode and TrxID,
        ' which default to "", Normal and eTrxNone.
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinds Record so the properties reach the record the opened table holds.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTACSNOT.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 has two parts, ledger then code. SearchByKey0 and SearchByLedgerCode both call
    ''' SetLedgerCodeKey, and the Find methods take no key, so a key must be set like this first.
    ''' </summary>
    Public Sub SearchByKey0(sLedger As String, sCode As String) Implements IMTACSNOT.SearchByKey0
        DataFile.SetLedgerCodeKey(sLedger, sCode)
    End Sub
    Public Sub SearchByLedgerCode(sLedger As String, sCode As String) Implements IMTACSNOT.SearchByLedgerCode
        DataFile.SetLedgerCodeKey(sLedger, sCode)
    End Sub
    ''' <summary>
    ''' Takes no argument. It calls FindCurrentLedgerCode on the table, which works from the
    ''' record's current state rather than from passed values.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTACSNOT.PopulateKey0
        DataFile.FindCurrentLedgerCode()
    End Sub
    ''' <summary>
    ''' Key 1 is the code alone. This does the same as SearchByCode.
    ''' </summary>
    Public Sub SearchByKey1(sCode As String) Implements IMTACSNOT.SearchByKey1
        DataFile.SetCodeKey(sCode)
    End Sub
    Public Sub SearchByCode(sCode As String) Implements IMTACSNOT.SearchByCode
        DataFile.SetCodeKey(sCode)
    End Sub
    ''' <summary>
    ''' Calls FindCurrentCode on the table, with no values passed in.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTACSNOT.PopulateKey1
        DataFile.FindCurrentCode()
    End Sub
    ''' <summary>
    ''' LockType defaults to btrLock.None. Record is rebound even after a False result, so the
    ''' properties then show the table's current record.
    ''' </summary>
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Returns the table's result unchanged and rebinds Record afterwards, like the other Find
    ''' methods.
    ''' </summary>
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSNOT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTACSNOT.Update
        ' Record is not rebound. The table writes its current record, which the setters have been
        ' changing.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACSNOT.Insert
        ' Reuses InsertFromSimilarTable with Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTACSNOT) As Boolean Implements IMTACSNOT.InsertFromSimilarTable
        ' This table takes the copy through SetCurrentRecord, not SetRecord. It reads another
        ' instance's Record, which is why Record is Friend, and passes Table.Record.Clone.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds Record after the insert. Without this, later setters and Update would act on the
        ' record the table held before SetCurrentRecord.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTACSNOT.Zap
        ' Zap leaves Record bound as it was.
        Zap = DataFile.Zap()
    End Function
End Class
