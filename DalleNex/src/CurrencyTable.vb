''' <summary>
''' Wraps CurrencyTable2 behind ICurrencyTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class CurrencyTable : Implements ICurrencyTable
    ''' <summary>
    ''' Created in the constructor and never reassigned. All searches, finds and writes in this
    ''' class go through it, and each clone has its own.
    ''' </summary>
    Dim DataFile As CurrencyTable2
    ''' <summary>
    ''' The seventeen field properties hold no values themselves; each reads or writes this object.
    ''' What they return changes whenever Open, a Find or InsertFromSimilarTable replaces the
    ''' reference.
    ''' </summary>
    Friend Record As CurrencyRecord
    Public Sub New()
        ' Any exception from creating CurrencyTable2 or fetching its record is rethrown, so
        ' construction fails instead of leaving DataFile or Record unset.
        Try
            DataFile = New CurrencyTable2
            Record = DataFile.GetCurrencyRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' sCode is the only value SearchByKey0 and SearchByCode take, and the second value of
    ''' SearchByKey1 and SearchByIsEZCode. A code therefore appears in both search paths this class
    ''' offers.
    ''' </summary>
    Public Property sCode() As String Implements ICurrencyTable.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements ICurrencyTable.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    ''' <summary>
    ''' dblBase and dblEuro are two separate Doubles. Nothing here derives one from the other or
    ''' checks them, so each must be set on its own.
    ''' </summary>
    Public Property dblBase() As Double Implements ICurrencyTable.dblBase
        Get
            dblBase = Record.dblBase
        End Get
        Set(ByVal Value As Double)
            Record.dblBase = Value
        End Set
    End Property
    Public Property dblEuro() As Double Implements ICurrencyTable.dblEuro
        Get
            dblEuro = Record.dblEuro
        End Get
        Set(ByVal Value As Double)
            Record.dblEuro = Value
        End Set
    End Property
    Public Property sDataSource() As String Implements ICurrencyTable.sDataSource
        Get
            sDataSource = Record.sDataSource
        End Get
        Set(ByVal Value As String)
            Record.sDataSource = Value
        End Set
    End Property
    Public Property sWho() As String Implements ICurrencyTable.sWho
        Get
            sWho = Record.sWho
        End Get
        Set(ByVal Value As String)
            Record.sWho = Value
        End Set
    End Property
    ''' <summary>
    ''' Nothing in this class increments lTimesUsed. It changes only through this setter or when
    ''' Record is rebound to another record.
    ''' </summary>
    Public Property lTimesUsed() As Integer Implements ICurrencyTable.lTimesUsed
        Get
            lTimesUsed = Record.lTimesUsed
        End Get
        Set(ByVal Value As Integer)
            Record.lTimesUsed = Value
        End Set
    End Property
    ''' <summary>
    ''' The date and time of the update are separate Integers, so setting one leaves the other as it
    ''' was; a caller setting both must assign each.
    ''' </summary>
    Public Property dDateUpdated() As Integer Implements ICurrencyTable.dDateUpdated
        Get
            dDateUpdated = Record.dDateUpdated
        End Get
        Set(ByVal Value As Integer)
            Record.dDateUpdated = Value
        End Set
    End Property
    Public Property tTimeUpdated() As Integer Implements ICurrencyTable.tTimeUpdated
        Get
            tTimeUpdated = Record.tTimeUpdated
        End Get
        Set(ByVal Value As Integer)
            Record.tTimeUpdated = Value
        End Set
    End Property
    ''' <summary>
    ''' sIsEZ is the first value of SearchByKey1 and SearchByIsEZCode, with sCode second.
    ''' </summary>
    Public Property sIsEZ() As String Implements ICurrencyTable.sIsEZ
        Get
            sIsEZ = Record.sIsEZ
        End Get
        Set(ByVal Value As String)
            Record.sIsEZ = Value
        End Set
    End Property
    Public Property sTri() As String Implements ICurrencyTable.sTri
        Get
            sTri = Record.sTri
        End Get
        Set(ByVal Value As String)
            Record.sTri = Value
        End Set
    End Property
    Public Property sECCode() As String Implements ICurrencyTable.sECCode
        Get
            sECCode = Record.sECCode
        End Get
        Set(ByVal Value As String)
            Record.sECCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Typed Short, so a caller holding a wider integer must convert it. Values outside -32768 to
    ''' 32767 cannot be passed in.
    ''' </summary>
    Public Property iDecPlaces() As Short Implements ICurrencyTable.iDecPlaces
        Get
            iDecPlaces = Record.iDecPlaces
        End Get
        Set(ByVal Value As Short)
            Record.iDecPlaces = Value
        End Set
    End Property
    Public Property sUnit() As String Implements ICurrencyTable.sUnit
        Get
            sUnit = Record.sUnit
        End Get
        Set(ByVal Value As String)
            Record.sUnit = Value
        End Set
    End Property
    Public Property sDivision() As String Implements ICurrencyTable.sDivision
        Get
            sDivision = Record.sDivision
        End Get
        Set(ByVal Value As String)
            Record.sDivision = Value
        End Set
    End Property
    Public Property sSymbol() As String Implements ICurrencyTable.sSymbol
        Get
            sSymbol = Record.sSymbol
        End Get
        Set(ByVal Value As String)
            Record.sSymbol = Value
        End Set
    End Property
    Public Property sReserved() As String Implements ICurrencyTable.sReserved
        Get
            sReserved = Record.sReserved
        End Get
        Set(ByVal Value As String)
            Record.sReserved = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when DataFile.Length equals Record.GetPosition(). For example, a Length of 150
    ''' with a position of 150 gives True, and a position of 148 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements ICurrencyTable.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' The Boolean results of the other methods carry no error code, so read this after one of them
    ''' returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements ICurrencyTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new instance builds its own CurrencyTable2 through the constructor and is not opened
    ''' here. Open it before finding, updating or inserting through it.
    ''' </summary>
    Public Function Clone() As ICurrencyTable Implements ICurrencyTable.Clone
        Dim cloned As New CurrencyTable
        ' Copies into the buffer the clone already fetched, so the clone's Record stays tied to
        ' the clone's own DataFile rather than to this instance's.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns Record.RecordLength() unchanged.
    ''' </summary>
    Public Function CRC() As Integer Implements ICurrencyTable.CRC
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements ICurrencyTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count, Length and TableName come from DataFile, so rebinding Record does not change them.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements ICurrencyTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements ICurrencyTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements ICurrencyTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' All four arguments, including the defaults btrOpen.Normal and TransactionIds.eTrxNone, pass
    ''' straight to OpenWithTrxId. Record is then rebound even if the open failed, so properties
    ''' afterward read DataFile's record, not the one held before.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ICurrencyTable.Open
        Open = DataFile.OpenWithTrxId(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetCurrencyRecord
    End Function
    ''' <summary>
    ''' Close leaves Record as it was, so the properties keep reading the object from the last Open,
    ''' Find or insert.
    ''' </summary>
    Public Function Close() As Boolean Implements ICurrencyTable.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Only hands the code to DataFile and returns nothing. The Find methods take no key of their
    ''' own, so a search by code must set it here, in SearchByCode, or through PopulateKey0 first.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String) Implements ICurrencyTable.SearchByKey0
        DataFile.SetCurrencyCode(sCode)
    End Sub
    ''' <summary>
    ''' Makes the same DataFile call as SearchByKey0; the two are interchangeable.
    ''' </summary>
    Public Sub SearchByCode(ByVal sCode As String) Implements ICurrencyTable.SearchByCode
        DataFile.SetCurrencyCode(sCode)
    End Sub
    ''' <summary>
    ''' Takes no argument, unlike SearchByKey0, so the key it sets comes from DataFile's state
    ''' rather than from the caller.
    ''' </summary>
    Public Sub PopulateKey0() Implements ICurrencyTable.PopulateKey0
        DataFile.RefreshKey()
    End Sub
    ''' <summary>
    ''' Arguments go to SetEuroFlagAndCode in the order sIsEZ, then sCode; swapping them passes the
    ''' flag where the code belongs.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sIsEZ As String, ByVal sCode As String) Implements ICurrencyTable.SearchByKey1
        DataFile.SetEuroFlagAndCode(sIsEZ, sCode)
    End Sub
    ''' <summary>
    ''' Makes the same DataFile call as SearchByKey1; the two are interchangeable.
    ''' </summary>
    Public Sub SearchByIsEZCode(ByVal sIsEZ As String, ByVal sCode As String) Implements ICurrencyTable.SearchByIsEZCode
        DataFile.SetEuroFlagAndCode(sIsEZ, sCode)
    End Sub
    ''' <summary>
    ''' Calls RefreshEuroKey with no arguments, the counterpart of PopulateKey0 for the two-value
    ''' search.
    ''' </summary>
    Public Sub PopulateKey1() Implements ICurrencyTable.PopulateKey1
        DataFile.RefreshEuroKey()
    End Sub
    ''' <summary>
    ''' No key number is passed here, so which of the two searches a Find uses is not chosen in this
    ''' class; it rests with DataFile after the last SearchBy or PopulateKey call. Record is rebound
    ''' even when the result is False.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    ''' <summary>
    ''' LockType defaults to btrLock.None and is passed unchanged. Every Find in this class calls
    ''' DataFile first, then rebinds Record, whatever the outcome.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements ICurrencyTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetCurrencyRecord
    End Function
    ''' <summary>
    ''' Passes no record to DataFile and does not rebind Record. InsertFromSimilarTable, by
    ''' contrast, gives DataFile Table.Record.Clone first.
    ''' </summary>
    Public Function Update() As Boolean Implements ICurrencyTable.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Goes through InsertFromSimilarTable with Me, so inserting this instance's own record and
    ''' inserting another instance's record share one path.
    ''' </summary>
    Public Function Insert() As Boolean Implements ICurrencyTable.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As CurrencyTable) As Boolean Implements ICurrencyTable.InsertFromSimilarTable
        ' DataFile receives Table.Record.Clone rather than Table.Record. When Table is Me, that is
        ' a clone of this instance's own record.
        DataFile.SetCurrencyRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds regardless of the insert result, so Record ends up on DataFile's record rather
        ' than on Table's.
        Record = DataFile.GetCurrencyRecord
    End Function
    ''' <summary>
    ''' Record is not rebound after Zap; the properties keep reading the object bound before it.
    ''' </summary>
    Public Function Zap() As Boolean Implements ICurrencyTable.Zap
        Zap = DataFile.Zap()
    End Function
End Class
