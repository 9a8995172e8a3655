''' <summary>
''' Wraps ForeignCurrencyAuditTable behind IMTAFCAUD. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class CurrencyAuditTable : Implements IMTAFCAUD
    ''' <summary>
    ''' Created once in the constructor and never replaced. Every open, search, find, insert, update
    ''' and zap below goes to this one file object, and a clone gets a separate one of its own.
    ''' </summary>
    Dim DataFile As ForeignCurrencyAuditTable
    ''' <summary>
    ''' The field properties keep no values of their own; they read and write this reference. After
    ''' Open, a Find or an insert, they show the record fetched from DataFile at that moment.
    ''' </summary>
    Friend Record As CurrencyRateAuditRecord
    Public Sub New()
        ' Any exception from creating the file object or fetching its record is rethrown, so
        ' construction fails instead of producing an instance with DataFile or Record unset.
        Try
            DataFile = New ForeignCurrencyAuditTable
            Record = DataFile.GetAuditRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' sCode and dtDateTimeChanged carry the same names as the two parameters of SearchByKey0 and
    ''' SearchByCodetDateTimeChanged.
    ''' </summary>
    Public Property sCode() As String Implements IMTAFCAUD.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTAFCAUD.sSource
        Get
            sSource = Record.sSource
        End Get
        Set(ByVal Value As String)
            Record.sSource = Value
        End Set
    End Property
    ''' <summary>
    ''' The old and new base rates and the old and new euro rates are four separate Doubles. Nothing
    ''' in this class derives one from another or checks them, so a caller sets each one it wants
    ''' stored.
    ''' </summary>
    Public Property dblOldBaseRate() As Double Implements IMTAFCAUD.dblOldBaseRate
        Get
            dblOldBaseRate = Record.dblOldBaseRate
        End Get
        Set(ByVal Value As Double)
            Record.dblOldBaseRate = Value
        End Set
    End Property
    Public Property dblNewBaseRate() As Double Implements IMTAFCAUD.dblNewBaseRate
        Get
            dblNewBaseRate = Record.dblNewBaseRate
        End Get
        Set(ByVal Value As Double)
            Record.dblNewBaseRate = Value
        End Set
    End Property
    Public Property dblOldEuroRate() As Double Implements IMTAFCAUD.dblOldEuroRate
        Get
            dblOldEuroRate = Record.dblOldEuroRate
        End Get
        Set(ByVal Value As Double)
            Record.dblOldEuroRate = Value
        End Set
    End Property
    Public Property dblNewEuroRate() As Double Implements IMTAFCAUD.dblNewEuroRate
        Get
            dblNewEuroRate = Record.dblNewEuroRate
        End Get
        Set(ByVal Value As Double)
            Record.dblNewEuroRate = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as a Double, the same type SearchByKey0 takes for its second value, so no conversion
    ''' happens in this class between setting the field and searching with it.
    ''' </summary>
    Public Property dtDateTimeChanged() As Double Implements IMTAFCAUD.dtDateTimeChanged
        Get
            dtDateTimeChanged = Record.dtDateTimeChanged
        End Get
        Set(ByVal Value As Double)
            Record.dtDateTimeChanged = Value
        End Set
    End Property
    ''' <summary>
    ''' The interface name sWho maps onto the record's ChangedBy field; it is the one property in
    ''' this class whose name differs from its record field.
    ''' </summary>
    Public Property sWho() As String Implements IMTAFCAUD.sWho
        Get
            sWho = Record.ChangedBy
        End Get
        Set(ByVal Value As String)
            Record.ChangedBy = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when DataFile.Length equals Record.GetPosition(). For example, a Length of 120
    ''' with GetPosition returning 120 gives True, while GetPosition returning 118 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFCAUD.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' Reports DataFile's own error state. The Boolean results of Open, the Finds, Insert, Update
    ''' and Zap carry no code, so call this after one of them returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAFCAUD.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new instance builds its own DataFile through the constructor, and Open is not called on
    ''' it here. Call Open on the clone before using it to find, update or insert.
    ''' </summary>
    Public Function Clone() As IMTAFCAUD Implements IMTAFCAUD.Clone
        Dim cloned As New CurrencyAuditTable
        ' The copy goes into the buffer the new instance fetched in its constructor, so the
        ' clone's Record stays bound to the clone's own DataFile rather than to this instance's.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the value of Record.GetRecordSize() unchanged.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAFCAUD.CRC
        CRC = Record.GetRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAFCAUD.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count, Length and TableName come from DataFile, not Record, so rebinding Record does not
    ''' change them.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTAFCAUD.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAFCAUD.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFCAUD.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' All four arguments pass straight to OpenWithTrxId, including the defaults btrOpen.Normal and
    ''' TransactionIds.eTrxNone. Record is then rebound whether or not the open succeeded, so
    ''' properties read afterward come from what DataFile holds, not from the object held before.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAFCAUD.Open
        Open = DataFile.OpenWithTrxId(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetAuditRecord
    End Function
    ''' <summary>
    ''' Close does not touch Record, so the properties keep reading the object bound by the last
    ''' Open, Find or insert.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAFCAUD.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Only hands the two values to DataFile and returns nothing. The Find methods take no key of
    ''' their own, so they must rely on a key set here or by PopulateKey0.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String, ByVal dtDateTimeChanged As Double) Implements IMTAFCAUD.SearchByKey0
        DataFile.SetCodeAndRate(sCode, dtDateTimeChanged)
    End Sub
    ''' <summary>
    ''' Makes the same DataFile call as SearchByKey0, so the two can be used interchangeably.
    ''' </summary>
    Public Sub SearchByCodetDateTimeChanged(ByVal sCode As String, ByVal dtDateTimeChanged As Double) Implements IMTAFCAUD.SearchByCodetDateTimeChanged
        DataFile.SetCodeAndRate(sCode, dtDateTimeChanged)
    End Sub
    ''' <summary>
    ''' Passes no values, unlike SearchByKey0, so any key it sets comes from DataFile's own state
    ''' rather than from arguments.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAFCAUD.PopulateKey0
        DataFile.RefreshAuditKey()
    End Sub
    ''' <summary>
    ''' The Boolean comes straight from DataFile, and Record is rebound even when it is False. Check
    ''' the result before trusting the field properties after a find.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    ''' <summary>
    ''' LockType defaults to btrLock.None and is passed on unchanged. Every Find in this class
    ''' follows the same two steps: call DataFile, then rebind Record.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFCAUD.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetAuditRecord
    End Function
    ''' <summary>
    ''' Passes no record to DataFile and does not rebind Record afterward. InsertFromSimilarTable,
    ''' by contrast, hands over Table.Record.Clone first.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAFCAUD.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Routes through InsertFromSimilarTable with Me, so inserting this instance's own record and
    ''' inserting another instance's record share one path.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAFCAUD.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As CurrencyAuditTable) As Boolean Implements IMTAFCAUD.InsertFromSimilarTable
        ' DataFile receives the result of Table.Record.Clone, not Table.Record itself. When Table
        ' is Me, this is a clone of this instance's own Record.
        DataFile.SetAuditRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds whatever the insert returned, so even after a failed insert Record points at
        ' what DataFile holds rather than at Table's record.
        Record = DataFile.GetAuditRecord
    End Function
    ''' <summary>
    ''' Record is not rebound after Zap, so the properties keep reading the object bound before it.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAFCAUD.Zap
        Zap = DataFile.Zap()
    End Function
End Class
