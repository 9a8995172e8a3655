''' <summary>
''' Wraps a MediaGroupTable data file and exposes one group row through IGroupTable. New creates the
''' data file and takes the first Record from its GetRecord, and every field property then reads or
''' writes that Record object directly. Search and Populate calls hand key values to the data file.
''' The Find calls move through the file and then replace Record with whatever GetRecord returns.
''' Insert passes a cloned row to the data file and reloads Record, while Update, Zap and ReIndex
''' act on the data file alone. None of these members checks that Open has succeeded before calling
''' the data file.
''' </summary>
Public Class AnalysisGroupTable : Implements IGroupTable
    ''' <summary>
    ''' Each AnalysisGroupTable has its own MediaGroupTable, built in New, and that includes copies
    ''' made by Clone. Every file operation below goes through this one object.
    ''' </summary>
    Dim DataFile As MediaGroupTable
    ''' <summary>
    ''' Friend lets Clone and InsertFromSimilarTable reach another instance's row. The wrapper
    ''' replaces this reference after each Find and after Insert rather than editing it in place, so
    ''' code that kept the old object no longer sees the wrapper's current row.
    ''' </summary>
    Friend Record As MediaGroupRecord
    Public Sub New()
        Try
            ' The data file must exist before its record can be asked for, so these two steps
            ' cannot be swapped. Until a Find or Insert runs, the properties act on whatever
            ' GetRecord returns for a fresh data file.
            DataFile = New MediaGroupTable
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each field property below passes straight through to the member of Record with the same
    ''' name, with no checks or conversion. Any length, range or format rule is therefore whatever
    ''' MediaGroupRecord itself enforces.
    ''' </summary>
    Public Property sGroup() As String Implements IGroupTable.sGroup
        Get
            sGroup = Record.sGroup
        End Get
        Set(ByVal Value As String)
            Record.sGroup = Value
        End Set
    End Property
    Public Property sSummary() As String Implements IGroupTable.sSummary
        Get
            sSummary = Record.sSummary
        End Get
        Set(ByVal Value As String)
            Record.sSummary = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IGroupTable.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' The date fields are Integer values passed through unchanged, and this wrapper does no date
    ''' conversion in either direction.
    ''' </summary>
    Public Property dEntered() As Integer Implements IGroupTable.dEntered
        Get
            dEntered = Record.dEntered
        End Get
        Set(ByVal Value As Integer)
            Record.dEntered = Value
        End Set
    End Property
    Public Property dFirstSale() As Integer Implements IGroupTable.dFirstSale
        Get
            dFirstSale = Record.dFirstSale
        End Get
        Set(ByVal Value As Integer)
            Record.dFirstSale = Value
        End Set
    End Property
    Public Property dLastSale() As Integer Implements IGroupTable.dLastSale
        Get
            dLastSale = Record.dLastSale
        End Get
        Set(ByVal Value As Integer)
            Record.dLastSale = Value
        End Set
    End Property
    Public Property lOrders() As Integer Implements IGroupTable.lOrders
        Get
            lOrders = Record.lOrders
        End Get
        Set(ByVal Value As Integer)
            Record.lOrders = Value
        End Set
    End Property
    Public Property cNetSales() As Decimal Implements IGroupTable.cNetSales
        Get
            cNetSales = Record.cNetSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cNetSales = Value
        End Set
    End Property
    Public Property cNetCosts() As Decimal Implements IGroupTable.cNetCosts
        Get
            cNetCosts = Record.cNetCosts
        End Get
        Set(ByVal Value As Decimal)
            Record.cNetCosts = Value
        End Set
    End Property
    Public Property cFixCosts() As Decimal Implements IGroupTable.cFixCosts
        Get
            cFixCosts = Record.cFixCosts
        End Get
        Set(ByVal Value As Decimal)
            Record.cFixCosts = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike its neighbours, this indexed property has no Implements clause. It can be reached
    ''' only through an AnalysisGroupTable reference and is invisible to callers holding an
    ''' IGroupTable. The index x goes unchecked to Record.sCostDesc, so the valid range is whatever
    ''' that member allows.
    ''' </summary>
    Public Property sCostDesc(ByVal x As Integer) As String
        Get
            sCostDesc = Record.sCostDesc(x)
        End Get
        Set(ByVal Value As String)
            Record.sCostDesc(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' This one does implement IGroupTable, so interface callers can read and write cost amounts
    ''' but not the sCostDesc entries above. The index is passed through without a bounds check.
    ''' </summary>
    Public Property cCostAmts(ByVal x As Integer) As Decimal Implements IGroupTable.cCostAmts
        Get
            cCostAmts = Record.cCostAmts(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCostAmts(x) = Value
        End Set
    End Property
    Public Property sClosed() As String Implements IGroupTable.sClosed
        Get
            sClosed = Record.sClosed
        End Get
        Set(ByVal Value As String)
            Record.sClosed = Value
        End Set
    End Property
    Public Property sReport() As String Implements IGroupTable.sReport
        Get
            sReport = Record.sReport
        End Get
        Set(ByVal Value As String)
            Record.sReport = Value
        End Set
    End Property
    Public Property sIncBBF() As String Implements IGroupTable.sIncBBF
        Get
            sIncBBF = Record.sIncBBF
        End Get
        Set(ByVal Value As String)
            Record.sIncBBF = Value
        End Set
    End Property
    Public Property sRunBal() As String Implements IGroupTable.sRunBal
        Get
            sRunBal = Record.sRunBal
        End Get
        Set(ByVal Value As String)
            Record.sRunBal = Value
        End Set
    End Property
    Public Property CalendarYear() As String Implements IGroupTable.CalendarYear
        Get
            CalendarYear = Record.CalendarYear
        End Get
        Set(ByVal Value As String)
            Record.CalendarYear = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IGroupTable.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' x and y go to Record.lFinOrders in the same order, with no bounds check here, so an
    ''' out-of-range pair fails inside MediaGroupRecord. cFinSales, cFinCosts and cFinFixed below
    ''' use the same two-index pass-through.
    ''' </summary>
    Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer Implements IGroupTable.lFinOrders
        Get
            lFinOrders = Record.lFinOrders(x, y)
        End Get
        Set(ByVal Value As Integer)
            Record.lFinOrders(x, y) = Value
        End Set
    End Property
    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IGroupTable.cFinSales
        Get
            cFinSales = Record.cFinSales(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Record.cFinSales(x, y) = Value
        End Set
    End Property
    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IGroupTable.cFinCosts
        Get
            cFinCosts = Record.cFinCosts(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Record.cFinCosts(x, y) = Value
        End Set
    End Property
    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IGroupTable.cFinFixed
        Get
            cFinFixed = Record.cFinFixed(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Record.cFinFixed(x, y) = Value
        End Set
    End Property
    Public Property sRecalc() As String Implements IGroupTable.sRecalc
        Get
            sRecalc = Record.sRecalc
        End Get
        Set(ByVal Value As String)
            Record.sRecalc = Value
        End Set
    End Property
    ''' <summary>
    ''' The year-to-date totals are stored fields of their own, and nothing in this class sums the
    ''' indexed Fin values into them. Changing cFinSales(x, y), for example, leaves cYTDFinSales as
    ''' it was.
    ''' </summary>
    Public Property lYTDFinOrders() As Integer Implements IGroupTable.lYTDFinOrders
        Get
            lYTDFinOrders = Record.lYTDFinOrders
        End Get
        Set(ByVal Value As Integer)
            Record.lYTDFinOrders = Value
        End Set
    End Property
    Public Property cYTDFinSales() As Decimal Implements IGroupTable.cYTDFinSales
        Get
            cYTDFinSales = Record.cYTDFinSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDFinSales = Value
        End Set
    End Property
    Public Property cYTDFinCosts() As Decimal Implements IGroupTable.cYTDFinCosts
        Get
            cYTDFinCosts = Record.cYTDFinCosts
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDFinCosts = Value
        End Set
    End Property
    Public Property cYTDFinFixed() As Decimal Implements IGroupTable.cYTDFinFixed
        Get
            cYTDFinFixed = Record.cYTDFinFixed
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDFinFixed = Value
        End Set
    End Property
    Public Property lCodes() As Integer Implements IGroupTable.lCodes
        Get
            lCodes = Record.lCodes
        End Get
        Set(ByVal Value As Integer)
            Record.lCodes = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the data file's Length equals Record.GetPosition(). With a Length of
    ''' 400, a position of 400 gives True and a position of 398 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IGroupTable.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Overloads Function GetLastError() As Integer Implements IGroupTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy runs the full constructor, so it gets a new MediaGroupTable of its own on which
    ''' Open has not been called. Only its record buffer is then overwritten with this instance's
    ''' buffer. The result carries the field values, but its file members act on that unopened data
    ''' file, not on this instance's file or position.
    ''' </summary>
    Public Function Clone() As IGroupTable Implements IGroupTable.Clone
        Dim cloned As New AnalysisGroupTable
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IGroupTable.CRC
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IGroupTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count and Length are read from the data file on every access, and this wrapper keeps no copy
    ''' of either.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IGroupTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IGroupTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IGroupTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function

    ''' <summary>
    ''' All four arguments go unchanged to OpenWithTrx, and its Boolean is returned as it is. The
    ''' optional FileName, OpenMode and TrxID take the defaults in the signature when omitted.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IGroupTable.Open
        Open = DataFile.OpenWithTrx(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IGroupTable.Close
        Close = DataFile.Close
    End Function

    ''' <summary>
    ''' SearchByKey0 and SearchByGroup make the identical SetKey call under two names. Neither one
    ''' reads or replaces Record, so the loaded row stays as it was until a Find runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sGroup As String) Implements IGroupTable.SearchByKey0
        DataFile.SetKey(sGroup)
    End Sub
    Public Sub SearchByGroup(ByVal sGroup As String) Implements IGroupTable.SearchByGroup
        DataFile.SetKey(sGroup)
    End Sub
    ''' <summary>
    ''' PopulateKey0 takes no arguments, so the key is built inside the data file by UseRecordKey
    ''' instead of from values passed in.
    ''' </summary>
    Public Sub PopulateKey0() Implements IGroupTable.PopulateKey0
        DataFile.UseRecordKey()
    End Sub
    ''' <summary>
    ''' The summary comes first and the group second, matching SetSummaryKey, and
    ''' SearchBySummaryGroup makes the same call. Swapping the two arguments puts each value in the
    ''' other's slot.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sSummary As String, ByVal sGroup As String) Implements IGroupTable.SearchByKey1
        DataFile.SetSummaryKey(sSummary, sGroup)
    End Sub
    Public Sub SearchBySummaryGroup(ByVal sSummary As String, ByVal sGroup As String) Implements IGroupTable.SearchBySummaryGroup
        DataFile.SetSummaryKey(sSummary, sGroup)
    End Sub
    Public Sub PopulateKey1() Implements IGroupTable.PopulateKey1
        DataFile.UseSummaryKey()
    End Sub

    ''' <summary>
    ''' Every Find method here keeps the data file's result as its return value and then replaces
    ''' Record from GetRecord, whether or not the find succeeded. After a False return the fields
    ''' show whatever GetRecord hands back, so test the Boolean before trusting them.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IGroupTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function

    ''' <summary>
    ''' Unlike Insert, Update passes no record to the data file and does not reload Record
    ''' afterward.
    ''' </summary>
    Public Function Update() As Boolean Implements IGroupTable.Update
        Update = DataFile.Update()
    End Function

    ''' <summary>
    ''' Insert writes this instance's own row by calling InsertFromSimilarTable with Me as the
    ''' source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IGroupTable.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The data file is given Table.Record.Clone rather than Table.Record itself, it then inserts,
    ''' and finally Record is reloaded from GetRecord. The reload happens even when the insert
    ''' returns False. With Table as Me, the row edited through the properties is what goes in. A
    ''' different AnalysisGroupTable's row can be written into this instance's file the same way.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As AnalysisGroupTable) As Boolean Implements IGroupTable.InsertFromSimilarTable
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.GetRecord
    End Function

    ''' <summary>
    ''' Zap passes straight to the data file and returns its result, and Record is not reloaded
    ''' afterward.
    ''' </summary>
    Public Function Zap() As Boolean Implements IGroupTable.Zap
        Zap = DataFile.Zap()
    End Function

End Class
