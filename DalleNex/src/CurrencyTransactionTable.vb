''' <summary>
''' Wraps FctrnTable behind ICurrencyTransactionTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class CurrencyTransactionTable : Implements ICurrencyTransactionTable
    ''' <summary>
    ''' Created in the constructor and never reassigned. All four searches, the finds and the writes
    ''' go through this one object, and Clone gives the new instance its own.
    ''' </summary>
    Dim DataFile As FctrnTable
    ''' <summary>
    ''' The field properties, including the two indexed amount properties, keep nothing themselves;
    ''' each reads or writes this object. What they return changes when Open, a Find or
    ''' InsertFromSimilarTable rebinds it.
    ''' </summary>
    Friend Record As FctrnRecord
    Public Sub New()
        ' Any exception from creating FctrnTable or fetching its record is rethrown, so
        ' construction fails rather than leaving DataFile or Record unset.
        Try
            DataFile = New FctrnTable
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' lBatch is the sole value of SearchByKey0 and SearchByBatch, and the third value of
    ''' SearchByKey3 and SearchBySrcCodeDateBatch.
    ''' </summary>
    Public Property lBatch() As Integer Implements ICurrencyTransactionTable.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' An Integer, not a Date. The same dDate value is the sole value of SearchByKey1, the second
    ''' of SearchByKey2, and the second of SearchByKey3.
    ''' </summary>
    Public Property dDate() As Integer Implements ICurrencyTransactionTable.dDate
        Get
            dDate = Record.dDate
        End Get
        Set(ByVal Value As Integer)
            Record.dDate = Value
        End Set
    End Property
    ''' <summary>
    ''' sLedger is the first value of SearchByKey2 and SearchByLedgerDate, with dDate second.
    ''' </summary>
    Public Property sLedger() As String Implements ICurrencyTransactionTable.sLedger
        Get
            sLedger = Record.sLedger
        End Get
        Set(ByVal Value As String)
            Record.sLedger = Value
        End Set
    End Property
    Public Property sCode() As String Implements ICurrencyTransactionTable.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' sSrcCode is the first of the three values SearchByKey3 takes, ahead of dDate and lBatch.
    ''' </summary>
    Public Property sSrcCode() As String Implements ICurrencyTransactionTable.sSrcCode
        Get
            sSrcCode = Record.sSrcCode
        End Get
        Set(ByVal Value As String)
            Record.sSrcCode = Value
        End Set
    End Property
    ''' <summary>
    ''' dblSrcRate and dblEuroRate are separate Doubles. Nothing here derives either one from the
    ''' amounts or from each other, so a caller sets each one.
    ''' </summary>
    Public Property dblSrcRate() As Double Implements ICurrencyTransactionTable.dblSrcRate
        Get
            dblSrcRate = Record.dblSrcRate
        End Get
        Set(ByVal Value As Double)
            Record.dblSrcRate = Value
        End Set
    End Property
    Public Property dblEuroRate() As Double Implements ICurrencyTransactionTable.dblEuroRate
        Get
            dblEuroRate = Record.dblEuroRate
        End Get
        Set(ByVal Value As Double)
            Record.dblEuroRate = Value
        End Set
    End Property
    ''' <summary>
    ''' An indexed property: x passes unchanged to Record.cEuroAmt, and this class does no range
    ''' check. Which values of x are valid, and what happens outside them, is left to Record.
    ''' </summary>
    Public Property cEuroAmt(x As Integer) As Decimal Implements ICurrencyTransactionTable.cEuroAmt
        Get
            cEuroAmt = Record.cEuroAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cEuroAmt(x) = Value
        End Set
    End Property
    Public Property sTriangulated() As String Implements ICurrencyTransactionTable.sTriangulated
        Get
            sTriangulated = Record.sTriangulated
        End Get
        Set(ByVal Value As String)
            Record.sTriangulated = Value
        End Set
    End Property
    Public Property sBaseCode() As String Implements ICurrencyTransactionTable.sBaseCode
        Get
            sBaseCode = Record.sBaseCode
        End Get
        Set(ByVal Value As String)
            Record.sBaseCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed in the same way as cEuroAmt. x goes straight to Record.cBaseAmt with no check here,
    ''' and nothing in this class keeps the base and euro amounts in step.
    ''' </summary>
    Public Property cBaseAmt(x As Integer) As Decimal Implements ICurrencyTransactionTable.cBaseAmt
        Get
            cBaseAmt = Record.cBaseAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cBaseAmt(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' sLocked is a plain String; this class enforces no allowed values and does not check it
    ''' before Update or Insert.
    ''' </summary>
    Public Property sLocked() As String Implements ICurrencyTransactionTable.sLocked
        Get
            sLocked = Record.sLocked
        End Get
        Set(ByVal Value As String)
            Record.sLocked = Value
        End Set
    End Property
    Public Property sNotes() As String Implements ICurrencyTransactionTable.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when DataFile.Length equals Record.GetPosition(). For example, a Length of 200
    ''' against a position of 200 gives True, and a position of 196 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements ICurrencyTransactionTable.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' The Boolean results of Open, the Finds, Update, Insert and Zap carry no error code, so read
    ''' this after one of them returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements ICurrencyTransactionTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone gets its own FctrnTable through the constructor and is not opened here. Open it
    ''' before finding or writing through it.
    ''' </summary>
    Public Function Clone() As ICurrencyTransactionTable Implements ICurrencyTransactionTable.Clone
        Dim cloned As New CurrencyTransactionTable
        ' Copies into the buffer the clone fetched in its constructor, so the clone's Record stays
        ' tied to the clone's own DataFile.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns Record.GetSize() unchanged.
    ''' </summary>
    Public Function CRC() As Integer Implements ICurrencyTransactionTable.CRC
        CRC = Record.GetSize()
    End Function
    Public ReadOnly Property TableName() As String Implements ICurrencyTransactionTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count, Length and TableName come from DataFile, not Record, so rebinding Record leaves them
    ''' as they were.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements ICurrencyTransactionTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements ICurrencyTransactionTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements ICurrencyTransactionTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Unlike the other tables, this one opens through OpenWithTransaction and rebinds Record from
    ''' GetRecord. All four arguments pass unchanged, including the defaults btrOpen.Normal and
    ''' TransactionIds.eTrxNone, and Record is rebound even when the open fails.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ICurrencyTransactionTable.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Close leaves Record bound, so the properties keep reading the object from the last Open,
    ''' Find or insert.
    ''' </summary>
    Public Function Close() As Boolean Implements ICurrencyTransactionTable.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Only hands lBatch to DataFile and returns nothing. The Find methods take no key, so they
    ''' depend on a SearchBy or PopulateKey call made before them.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements ICurrencyTransactionTable.SearchByKey0
        DataFile.SetBatch(lBatch)
    End Sub
    ''' <summary>
    ''' Makes the same DataFile call as SearchByKey0; the two are interchangeable, and likewise for
    ''' each later pair of SearchByKey and named SearchBy methods.
    ''' </summary>
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements ICurrencyTransactionTable.SearchByBatch
        DataFile.SetBatch(lBatch)
    End Sub
    ''' <summary>
    ''' Takes no argument, unlike SearchByKey0, so the key it sets comes from DataFile's state
    ''' rather than from the caller.
    ''' </summary>
    Public Sub PopulateKey0() Implements ICurrencyTransactionTable.PopulateKey0
        DataFile.RefreshBatch()
    End Sub
    ''' <summary>
    ''' Searches by date alone through SetDate. SearchByKey2 and SearchByKey3 also take a date, but
    ''' each combined with other values.
    ''' </summary>
    Public Sub SearchByKey1(ByVal dDate As Integer) Implements ICurrencyTransactionTable.SearchByKey1
        DataFile.SetDate(dDate)
    End Sub
    Public Sub SearchByDate(ByVal dDate As Integer) Implements ICurrencyTransactionTable.SearchByDate
        DataFile.SetDate(dDate)
    End Sub
    Public Sub PopulateKey1() Implements ICurrencyTransactionTable.PopulateKey1
        DataFile.RefreshDate()
    End Sub
    ''' <summary>
    ''' Arguments go to SetLedgerDate in the order ledger, then date.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sLedger As String, ByVal dDate As Integer) Implements ICurrencyTransactionTable.SearchByKey2
        DataFile.SetLedgerDate(sLedger, dDate)
    End Sub
    Public Sub SearchByLedgerDate(ByVal sLedger As String, ByVal dDate As Integer) Implements ICurrencyTransactionTable.SearchByLedgerDate
        DataFile.SetLedgerDate(sLedger, dDate)
    End Sub
    Public Sub PopulateKey2() Implements ICurrencyTransactionTable.PopulateKey2
        DataFile.RefreshLedgerDate()
    End Sub
    ''' <summary>
    ''' Arguments go to SetSource in the order source code, date, batch; the three must be given in
    ''' that order.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer) Implements ICurrencyTransactionTable.SearchByKey3
        DataFile.SetSource(sSrcCode, dDate, lBatch)
    End Sub
    Public Sub SearchBySrcCodeDateBatch(ByVal sSrcCode As String, ByVal dDate As Integer, ByVal lBatch As Integer) Implements ICurrencyTransactionTable.SearchBySrcCodeDateBatch
        DataFile.SetSource(sSrcCode, dDate, lBatch)
    End Sub
    ''' <summary>
    ''' Calls RefreshSource with no arguments, the counterpart of PopulateKey0 for the three-value
    ''' search. PopulateKey1 and PopulateKey2 play the same role for the date and ledger-date
    ''' searches.
    ''' </summary>
    Public Sub PopulateKey3() Implements ICurrencyTransactionTable.PopulateKey3
        DataFile.RefreshSource()
    End Sub
    ''' <summary>
    ''' No key number is passed, so which of the four searches this uses is not decided in this
    ''' class; it rests with DataFile after the last SearchBy or PopulateKey call. Record is rebound
    ''' even when the result is False.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' LockType defaults to btrLock.None and passes unchanged. Every Find here calls DataFile, then
    ''' rebinds Record whatever the outcome, so check the result before reading the fields.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTransactionTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Hands DataFile no record and does not rebind Record. InsertFromSimilarTable, by contrast,
    ''' gives DataFile Table.Record.Clone before writing.
    ''' </summary>
    Public Function Update() As Boolean Implements ICurrencyTransactionTable.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Uses InsertFromSimilarTable with Me, so inserting this instance's record and inserting
    ''' another instance's record share one path.
    ''' </summary>
    Public Function Insert() As Boolean Implements ICurrencyTransactionTable.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As CurrencyTransactionTable) As Boolean Implements ICurrencyTransactionTable.InsertFromSimilarTable
        ' DataFile receives Table.Record.Clone rather than Table.Record. When Table is Me, that is
        ' a clone of this instance's own record.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds whatever Insert returned, so afterward Record points at DataFile's record rather
        ' than at Table's.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Record is not rebound after Zap, so the properties keep reading the object bound before it.
    ''' </summary>
    Public Function Zap() As Boolean Implements ICurrencyTransactionTable.Zap
        Zap = DataFile.Zap()
    End Function
End Class
