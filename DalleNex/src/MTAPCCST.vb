''' <summary>
''' Wraps AccountingPeriodCostTable behind IMTAPCCST. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPCCST : Implements IMTAPCCST
    ''' <summary>
    ''' The table object is created once in New and never replaced, so Open, Close, the finds and
    ''' the writes all act on this one instance for the wrapper's whole lifetime.
    ''' </summary>
    Dim DataFile As AccountingPeriodCostTable
    ''' <summary>
    ''' Starts as the new table's current record, so the property setters work before Open is
    ''' called; after that, Open and InsertFromSimilarTable reassign it from DataFile.
    ''' </summary>
    Friend Record As AccountingPeriodCostRecord
    Public Sub New()
        Try
            DataFile = New AccountingPeriodCostTable
            ' Binding the record at construction means a wrapper made by Clone already has a
            ' record buffer to copy into, without opening any file.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' Rethrows whatever the table constructor raised, so a failed New hands the caller no
            ' wrapper at all.
            Throw ex
        End Try
    End Sub
    Public Property lUniqueID() As Integer Implements IMTAPCCST.lUniqueID
        Get
            ' All the field properties read and write Record directly, so their values follow
            ' whichever record Record was last bound to rather than a copy held by the wrapper.
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAPCCST.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPCCST.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    Public Property lCostTypeID() As Integer Implements IMTAPCCST.lCostTypeID
        Get
            lCostTypeID = Record.lCostTypeID
        End Get
        Set(ByVal Value As Integer)
            Record.lCostTypeID = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPCCST.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCCST.RecordLengthIsValid
        ' True only when the table's Length equals the position that Record.GetPosition() reports:
        ' a Length of 120 with a position of 120 gives True, and 118 gives False. Because Record
        ' is rebound by finds, the answer can change after a find.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCCST.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPCCST Implements IMTAPCCST.Clone
        ' The new wrapper builds its own table object and never opens it, so the clone's Find,
        ' Insert and Update calls act on that unopened table; only the record buffer is carried
        ' across.
        Dim cloned As New MTAPCCST
        ' Fills the clone's buffer from this instance's buffer; this instance's Record and table
        ' are left as they were.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPCCST.CRC
        ' The result is the bound record's RecordLength, not a value worked out from the field
        ' properties above.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCCST.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCCST.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCCST.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCCST.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCCST.Open
        ' The optional arguments pass straight through, so an omitted FileName arrives as an empty
        ' string, with btrOpen.Normal and TransactionIds.eTrxNone.
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinding after opening keeps Record on whatever the table holds as current once it is
        ' open, which may not be the record that setters wrote to before Open.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPCCST.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID make the same call, as do the Key1/Code and
    ''' Key2/CostTypeIDCode pairs, so either name can be used to set the key before a Find.
    ''' </summary>
    Public Sub SearchByKey0(lUniqueID As Integer) Implements IMTAPCCST.SearchByKey0
        DataFile.SetUniqueIdKey(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPCCST.SearchByUniqueID
        DataFile.SetUniqueIdKey(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPCCST.PopulateKey0
        ' Unlike SearchByKey0, this passes no value, so any key the table uses comes from its own
        ' current state.
        DataFile.FindCurrentUniqueId()
    End Sub
    Public Sub SearchByKey1(sCode As String) Implements IMTAPCCST.SearchByKey1
        DataFile.SetCodeKey(sCode)
    End Sub
    Public Sub SearchByCode(sCode As String) Implements IMTAPCCST.SearchByCode
        DataFile.SetCodeKey(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPCCST.PopulateKey1
        DataFile.FindCurrentCode()
    End Sub
    Public Sub SearchByKey2(lCostTypeID As Integer, sCode As String) Implements IMTAPCCST.SearchByKey2
        ' Cost type and code are passed together as one two-part key, cost type first.
        DataFile.SetCostTypeCodeKey(lCostTypeID, sCode)
    End Sub
    Public Sub SearchByCostTypeIDCode(lCostTypeID As Integer, sCode As String) Implements IMTAPCCST.SearchByCostTypeIDCode
        DataFile.SetCostTypeCodeKey(lCostTypeID, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPCCST.PopulateKey2
        DataFile.FindCurrentCostTypeCode()
    End Sub
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindExact
        ' Record is rebound even when the find returns False, so after a miss the properties show
        ' whatever record the table then holds as current.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCST.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPCCST.Update
        ' No record is passed, so the table writes what it holds as current; setter changes reach
        ' it only through Record as last bound from the table.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPCCST.Insert
        ' Routing through InsertFromSimilarTable(Me) gives a plain Insert the same steps as a copy
        ' from another wrapper: set the table's current record, insert, then rebind.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPCCST) As Boolean Implements IMTAPCCST.InsertFromSimilarTable
        ' This must come before Insert; otherwise the table would insert whatever record it last
        ' held as current.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' The rebind happens whether Insert returned True or False.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPCCST.Zap
        ' Record is not rebound here, so afterwards it still refers to the record bound before Zap
        ' was called.
        Zap = DataFile.Zap()
    End Function
End Class
