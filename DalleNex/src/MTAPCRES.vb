''' <summary>
''' Wraps ResourceTable behind IMTAPCRES. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAPCRES : Implements IMTAPCRES
    ''' <summary>
    ''' Fixed for the wrapper's life: Open, Close, the key setters, finds and writes all go to this
    ''' one ResourceTable instance.
    ''' </summary>
    Dim DataFile As ResourceTable
    ''' <summary>
    ''' Holds the record that every field property reads and writes; it is reassigned only by New,
    ''' Open, the finds and InsertFromSimilarTable.
    ''' </summary>
    Friend Record As ResourceRecord
    Public Sub New()
        Try
            DataFile = New ResourceTable
            ' Binding the record at construction lets callers set fields before any Open, and
            ' gives Clone a buffer to fill on a wrapper that is never opened.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' Any failure from the ResourceTable constructor is rethrown, so New either finishes
            ' with a bound Record or raises.
            Throw ex
        End Try
    End Sub
    Public Property lUniqueID() As Integer Implements IMTAPCRES.lUniqueID
        Get
            ' The field properties hold no values of their own; each get and set goes to Record,
            ' so after a find they show the newly bound record.
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAPCRES.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTAPCRES.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sUnitOfMeasure() As String Implements IMTAPCRES.sUnitOfMeasure
        Get
            sUnitOfMeasure = Record.sUnitOfMeasure
        End Get
        Set(ByVal Value As String)
            Record.sUnitOfMeasure = Value
        End Set
    End Property
    Public Property cRate() As Decimal Implements IMTAPCRES.cRate
        Get
            ' The rate is carried as Decimal both ways, so no rounding is introduced by this
            ' wrapper.
            cRate = Record.cRate
        End Get
        Set(ByVal Value As Decimal)
            Record.cRate = Value
        End Set
    End Property
    Public Property lResourceTypeID() As Integer Implements IMTAPCRES.lResourceTypeID
        Get
            lResourceTypeID = Record.lResourceTypeID
        End Get
        Set(ByVal Value As Integer)
            Record.lResourceTypeID = Value
        End Set
    End Property
    Public Property lCostCodeID() As Integer Implements IMTAPCRES.lCostCodeID
        Get
            lCostCodeID = Record.lCostCodeID
        End Get
        Set(ByVal Value As Integer)
            Record.lCostCodeID = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAPCRES.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    Public Property sngQty(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single Implements IMTAPCRES.sngQty
        Get
            ' Year and Period index a per-period quantity on the record; both values go to
            ' Record.sngQty unchanged, and any range checking is left to the record.
            sngQty = Record.sngQty(Year, Period)
        End Get
        Set(ByVal Value As Single)
            ' Only the one Year/Period slot is written; the other periods on the record are left
            ' as they are.
            Record.sngQty(Year, Period) = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPCRES.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCRES.RecordLengthIsValid
        ' Compares the table's Length with Record.GetPosition(): with a Length of 256 and a
        ' position of 256 the result is True, and any other position gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCRES.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPCRES Implements IMTAPCRES.Clone
        ' The constructor gives the clone its own ResourceTable that is never opened here, so only
        ' the record contents, not the open file or key position, carry over.
        Dim cloned As New MTAPCRES
        ' The copy runs from this wrapper's buffer into the clone's, leaving this wrapper's Record
        ' untouched.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPCRES.CRC
        ' The value is the bound record's RecordLength, so it depends on which record Record
        ' currently refers to.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCRES.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCRES.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCRES.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCRES.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCRES.Open
        ' Defaults are passed on as given: an empty FileName, btrOpen.Normal and
        ' TransactionIds.eTrxNone when the caller leaves them out.
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinding after the open makes Record follow the table's current record from here on,
        ' rather than the record bound at construction.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPCRES.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Both Key0 names, like the Key1, Key2 and Key3 pairs below, forward to the same table call,
    ''' so callers may use either name before a Find.
    ''' </summary>
    Public Sub SearchByKey0(lUniqueID As Integer) Implements IMTAPCRES.SearchByKey0
        DataFile.SetUniqueIdKey(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPCRES.SearchByUniqueID
        DataFile.SetUniqueIdKey(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPCRES.PopulateKey0
        ' Each PopulateKey method takes no argument and calls a FromCurrent setter, so the key
        ' value comes from the table's current state rather than from a caller.
        DataFile.SetUniqueIdKeyFromCurrent()
    End Sub
    Public Sub SearchByKey1(sCode As String) Implements IMTAPCRES.SearchByKey1
        DataFile.SetCodeKey(sCode)
    End Sub
    Public Sub SearchByCode(sCode As String) Implements IMTAPCRES.SearchByCode
        DataFile.SetCodeKey(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPCRES.PopulateKey1
        DataFile.SetCodeKeyFromCurrent()
    End Sub
    Public Sub SearchByKey2(lResourceTypeID As Integer, sCode As String) Implements IMTAPCRES.SearchByKey2
        ' Resource type and code form a single two-part key, resource type first.
        DataFile.SetResourceTypeCodeKey(lResourceTypeID, sCode)
    End Sub
    Public Sub SearchByResourceTypeIDCode(lResourceTypeID As Integer, sCode As String) Implements IMTAPCRES.SearchByResourceTypeIDCode
        DataFile.SetResourceTypeCodeKey(lResourceTypeID, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPCRES.PopulateKey2
        DataFile.SetResourceTypeCodeKeyFromCurrent()
    End Sub
    Public Sub SearchByKey3(lCostCodeID As Integer) Implements IMTAPCRES.SearchByKey3
        ' Key3 takes only the cost code ID, the same value exposed by the lCostCodeID property.
        DataFile.SetCostCodeKey(lCostCodeID)
    End Sub
    Public Sub SearchByCostCodeID(lCostCodeID As Integer) Implements IMTAPCRES.SearchByCostCodeID
        DataFile.SetCostCodeKey(lCostCodeID)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPCRES.PopulateKey3
        DataFile.SetCostCodeKeyFromCurrent()
    End Sub
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' The rebind happens even when the find returns False, so after a miss the properties
        ' describe whatever the table then holds as current.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCRES.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPCRES.Update
        ' Nothing is passed in: the table writes its own current record, which the setters reach
        ' only through Record as last bound.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPCRES.Insert
        ' Passing Me sends a plain Insert through the same set, insert and rebind steps used when
        ' copying from another wrapper.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPCRES) As Boolean Implements IMTAPCRES.InsertFromSimilarTable
        ' The source record has to be handed to the table before Insert; without this step Insert
        ' would write the table's previous current record.
        DataFile.UseRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' The rebind runs even when Insert returns False.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPCRES.Zap
        ' Record is left bound as it was before the call.
        Zap = DataFile.Zap()
    End Function
End Class
