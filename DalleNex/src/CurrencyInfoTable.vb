''' <summary>
''' Wraps CurrencyInfoTable2 behind ICurrencyInfoTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class CurrencyInfoTable : Implements ICurrencyInfoTable
    ''' <summary>
    ''' Created in the constructor and never reassigned. Every table operation in this class goes
    ''' through it, and Clone builds a separate one for the new instance.
    ''' </summary>
    Dim DataFile As CurrencyInfoTable2
    ''' <summary>
    ''' The field properties store nothing themselves; each reads or writes this object. Their
    ''' values therefore change whenever Open, a Find or InsertFromSimilarTable replaces the
    ''' reference.
    ''' </summary>
    Friend Record As CurrencyInfoRecord
    Public Sub New()
        ' Any exception from creating CurrencyInfoTable2 or fetching its record is rethrown, so
        ' New fails instead of returning an instance with DataFile or Record unset.
        Try
            DataFile = New CurrencyInfoTable2
            Record = DataFile.GetCurrencyInfoRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' sKey is the one value SearchByKey0 and SearchByKey take. None of the eight properties
    ''' converts or validates; each is a String copied to or from the Record field of the same name.
    ''' </summary>
    Public Property sKey() As String Implements ICurrencyInfoTable.sKey
        Get
            sKey = Record.sKey
        End Get
        Set(ByVal Value As String)
            Record.sKey = Value
        End Set
    End Property
    Public Property sBaseCurrency() As String Implements ICurrencyInfoTable.sBaseCurrency
        Get
            sBaseCurrency = Record.sBaseCurrency
        End Get
        Set(ByVal Value As String)
            Record.sBaseCurrency = Value
        End Set
    End Property
    ''' <summary>
    ''' Values such as sUseTriangulation and sBaseLocked are plain Strings here. No set of allowed
    ''' values is enforced in this class, so whatever a caller assigns is passed to Record as is.
    ''' </summary>
    Public Property sUseTriangulation() As String Implements ICurrencyInfoTable.sUseTriangulation
        Get
            sUseTriangulation = Record.sUseTriangulation
        End Get
        Set(ByVal Value As String)
            Record.sUseTriangulation = Value
        End Set
    End Property
    Public Property sBaseLocked() As String Implements ICurrencyInfoTable.sBaseLocked
        Get
            sBaseLocked = Record.sBaseLocked
        End Get
        Set(ByVal Value As String)
            Record.sBaseLocked = Value
        End Set
    End Property
    Public Property sSecCurrency() As String Implements ICurrencyInfoTable.sSecCurrency
        Get
            sSecCurrency = Record.sSecCurrency
        End Get
        Set(ByVal Value As String)
            Record.sSecCurrency = Value
        End Set
    End Property
    Public Property sPrintCurrencyName() As String Implements ICurrencyInfoTable.sPrintCurrencyName
        Get
            sPrintCurrencyName = Record.sPrintCurrencyName
        End Get
        Set(ByVal Value As String)
            Record.sPrintCurrencyName = Value
        End Set
    End Property
    Public Property sPrintCurrencyMessage() As String Implements ICurrencyInfoTable.sPrintCurrencyMessage
        Get
            sPrintCurrencyMessage = Record.sPrintCurrencyMessage
        End Get
        Set(ByVal Value As String)
            Record.sPrintCurrencyMessage = Value
        End Set
    End Property
    ''' <summary>
    ''' Wired through to Record like every other field, so a value set here is part of what Clone
    ''' copies and what InsertFromSimilarTable hands to DataFile.
    ''' </summary>
    Public Property sUnused() As String Implements ICurrencyInfoTable.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' Compares DataFile.Length with Record.GetPosition(). For example, a Length of 80 against a
    ''' position of 80 gives True, and a position of 76 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements ICurrencyInfoTable.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' The Boolean results of Open, the Finds, Update, Insert and Zap give no reason for failure,
    ''' so read this after one of them returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements ICurrencyInfoTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone gets its own CurrencyInfoTable2 through the constructor and is not opened here.
    ''' Open it before searching or writing through it.
    ''' </summary>
    Public Function Clone() As ICurrencyInfoTable Implements ICurrencyInfoTable.Clone
        Dim cloned As New CurrencyInfoTable
        ' Copies into the buffer the new instance already holds, so the clone's Record stays tied
        ' to the clone's own DataFile rather than to this one.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns Record.RecordLength() unchanged; the value comes from the record, not from DataFile.
    ''' </summary>
    Public Function CRC() As Integer Implements ICurrencyInfoTable.CRC
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements ICurrencyInfoTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Read from DataFile, so unlike the field properties this count does not change when Record is
    ''' rebound.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements ICurrencyInfoTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements ICurrencyInfoTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements ICurrencyInfoTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' The arguments, including the defaults btrOpen.Normal and TransactionIds.eTrxNone, go
    ''' unchanged to OpenWithTrxId. Record is rebound whether or not the open worked, so values set
    ''' on the earlier Record object are no longer what the properties read.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ICurrencyInfoTable.Open
        Open = DataFile.OpenWithTrxId(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    ''' <summary>
    ''' Record is left bound after Close; the properties keep reading the object from the last Open,
    ''' Find or insert.
    ''' </summary>
    Public Function Close() As Boolean Implements ICurrencyInfoTable.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Only sets DataFile's key and returns nothing. The Find methods take no key argument, so they
    ''' depend on this call or PopulateKey0 having been made first.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sKey As String) Implements ICurrencyInfoTable.SearchByKey0
        DataFile.SetCurrencyKey(sKey)
    End Sub
    ''' <summary>
    ''' Makes the same DataFile call as SearchByKey0; the two are interchangeable.
    ''' </summary>
    Public Sub SearchByKey(ByVal sKey As String) Implements ICurrencyInfoTable.SearchByKey
        DataFile.SetCurrencyKey(sKey)
    End Sub
    ''' <summary>
    ''' Takes no argument, so unlike SearchByKey0 any key it sets comes from DataFile's own state.
    ''' </summary>
    Public Sub PopulateKey0() Implements ICurrencyInfoTable.PopulateKey0
        DataFile.RefreshKey()
    End Sub
    ''' <summary>
    ''' The result is DataFile's own Boolean, and Record is rebound even when it is False, so check
    ''' the result before reading the fields.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    ''' <summary>
    ''' Passes LockType (default btrLock.None) unchanged. Every Find in this class follows the same
    ''' order: call DataFile first, then rebind Record.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyInfoTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    ''' <summary>
    ''' Hands no record to DataFile and leaves Record as it was. InsertFromSimilarTable, by
    ''' contrast, gives DataFile Table.Record.Clone before writing.
    ''' </summary>
    Public Function Update() As Boolean Implements ICurrencyInfoTable.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Uses InsertFromSimilarTable with Me, so inserting this instance's record and inserting
    ''' another instance's record follow one path.
    ''' </summary>
    Public Function Insert() As Boolean Implements ICurrencyInfoTable.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As CurrencyInfoTable) As Boolean Implements ICurrencyInfoTable.InsertFromSimilarTable
        ' DataFile is given Table.Record.Clone rather than Table.Record. With Table being Me, that
        ' is a clone of this instance's own record.
        DataFile.SetCurrencyInfoRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds whether or not Insert succeeded, so Record ends up pointing at DataFile's record
        ' rather than at Table's.
        Record = DataFile.GetCurrencyInfoRecord
    End Function
    ''' <summary>
    ''' Record is not rebound after Zap, so the properties still read the object bound before it.
    ''' </summary>
    Public Function Zap() As Boolean Implements ICurrencyInfoTable.Zap
        Zap = DataFile.Zap()
    End Function
End Class
