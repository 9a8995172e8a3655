''' <summary>
''' Wraps a CodeTable data file and exposes one code row through IMTAMCOD. The row carries group and
''' summary links, sales and cost totals, two-index period figures, year-to-date totals and text
''' flags. New creates the data file and takes Record from CurrentRecord, the properties edit that
''' Record directly, and each Find and Insert reloads it from CurrentRecord. Three keys are offered,
''' each ending in the code: code alone, group plus code, and summary plus group plus code. Each key
''' has a numbered and a named search method that make the same call, and a PopulateKey method that
''' passes no values.
''' </summary>
Public Class MTAMCOD : Implements IMTAMCOD
    ''' <summary>
    ''' Each MTAMCOD has its own CodeTable, built in New, and that includes copies made by Clone.
    ''' </summary>
    Dim DataFile As CodeTable
    ''' <summary>
    ''' Friend lets Clone and InsertFromSimilarTable read another MTAMCOD's row. The reference is
    ''' replaced after every Find and after Insert, not edited in place.
    ''' </summary>
    Friend Record As MediaCodeRecord
    Public Sub New()
        Try
            DataFile = New CodeTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The properties pass straight through to Record with no checks. sCode is the last part of all
    ''' three keys passed to the search methods.
    ''' </summary>
    Public Property sCode() As String Implements IMTAMCOD.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    ''' <summary>
    ''' sGroup appears in keys 1 and 2, and sSummary appears only in key 2.
    ''' </summary>
    Public Property sGroup() As String Implements IMTAMCOD.sGroup
        Get
            sGroup = Record.sGroup
        End Get
        Set(ByVal Value As String)
            Record.sGroup = Value
        End Set
    End Property
    Public Property sSummary() As String Implements IMTAMCOD.sSummary
        Get
            sSummary = Record.sSummary
        End Get
        Set(ByVal Value As String)
            Record.sSummary = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAMCOD.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property dEntered() As Integer Implements IMTAMCOD.dEntered
        Get
            dEntered = Record.dEntered
        End Get
        Set(ByVal Value As Integer)
            Record.dEntered = Value
        End Set
    End Property
    Public Property dFirstSale() As Integer Implements IMTAMCOD.dFirstSale
        Get
            dFirstSale = Record.dFirstSale
        End Get
        Set(ByVal Value As Integer)
            Record.dFirstSale = Value
        End Set
    End Property
    Public Property dLastSale() As Integer Implements IMTAMCOD.dLastSale
        Get
            dLastSale = Record.dLastSale
        End Get
        Set(ByVal Value As Integer)
            Record.dLastSale = Value
        End Set
    End Property
    Public Property lOrders() As Integer Implements IMTAMCOD.lOrders
        Get
            lOrders = Record.lOrders
        End Get
        Set(ByVal Value As Integer)
            Record.lOrders = Value
        End Set
    End Property
    Public Property cNetSales() As Decimal Implements IMTAMCOD.cNetSales
        Get
            cNetSales = Record.cNetSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cNetSales = Value
        End Set
    End Property
    Public Property cNetCosts() As Decimal Implements IMTAMCOD.cNetCosts
        Get
            cNetCosts = Record.cNetCosts
        End Get
        Set(ByVal Value As Decimal)
            Record.cNetCosts = Value
        End Set
    End Property
    Public Property cFixCosts() As Decimal Implements IMTAMCOD.cFixCosts
        Get
            cFixCosts = Record.cFixCosts
        End Get
        Set(ByVal Value As Decimal)
            Record.cFixCosts = Value
        End Set
    End Property
    ''' <summary>
    ''' Here cCostAmts has no Implements clause, so it is reachable only through an MTAMCOD
    ''' reference and not through IMTAMCOD. The index goes to Record unchecked.
    ''' </summary>
    Public Property cCostAmts(ByVal x As Integer) As Decimal
        Get
            cCostAmts = Record.cCostAmts(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCostAmts(x) = Value
        End Set
    End Property
    Public Property sClosed() As String Implements IMTAMCOD.sClosed
        Get
            sClosed = Record.sClosed
        End Get
        Set(ByVal Value As String)
            Record.sClosed = Value
        End Set
    End Property
    Public Property sReport() As String Implements IMTAMCOD.sReport
        Get
            sReport = Record.sReport
        End Get
        Set(ByVal Value As String)
            Record.sReport = Value
        End Set
    End Property
    Public Property sIncBBF() As String Implements IMTAMCOD.sIncBBF
        Get
            sIncBBF = Record.sIncBBF
        End Get
        Set(ByVal Value As String)
            Record.sIncBBF = Value
        End Set
    End Property
    Public Property sRunBal() As String Implements IMTAMCOD.sRunBal
        Get
            sRunBal = Record.sRunBal
        End Get
        Set(ByVal Value As String)
            Record.sRunBal = Value
        End Set
    End Property
    Public Property CalendarYear() As String Implements IMTAMCOD.CalendarYear
        Get
            CalendarYear = Record.CalendarYear
        End Get
        Set(ByVal Value As String)
            Record.CalendarYear = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTAMCOD.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' x and y pass to Record in the same order with no bounds check, and cFinSales, cFinCosts and
    ''' cFinFixed below work the same way.
    ''' </summary>
    Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer Implements IMTAMCOD.lFinOrders
        Get
            lFinOrders = Record.lFinOrders(x, y)
        End Get
        Set(ByVal Value As Integer)
            Record.lFinOrders(x, y) = Value
        End Set
    End Property
    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IMTAMCOD.cFinSales
        Get
            cFinSales = Record.cFinSales(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Record.cFinSales(x, y) = Value
        End Set
    End Property
    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IMTAMCOD.cFinCosts
        Get
            cFinCosts = Record.cFinCosts(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Record.cFinCosts(x, y) = Value
        End Set
    End Property
    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal Implements IMTAMCOD.cFinFixed
        Get
            cFinFixed = Record.cFinFixed(x, y)
        End Get
        Set(ByVal Value As Decimal)
            Record.cFinFixed(x, y) = Value
        End Set
    End Property
    ''' <summary>
    ''' The year-to-date fields are stored on their own, and nothing here sums the indexed Fin
    ''' values into them. Changing cFinCosts(x, y), for example, leaves cYTDFinCosts unchanged.
    ''' </summary>
    Public Property lYTDFinOrders() As Integer Implements IMTAMCOD.lYTDFinOrders
        Get
            lYTDFinOrders = Record.lYTDFinOrders
        End Get
        Set(ByVal Value As Integer)
            Record.lYTDFinOrders = Value
        End Set
    End Property
    Public Property cYTDFinSales() As Decimal Implements IMTAMCOD.cYTDFinSales
        Get
            cYTDFinSales = Record.cYTDFinSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDFinSales = Value
        End Set
    End Property
    Public Property cYTDFinCosts() As Decimal Implements IMTAMCOD.cYTDFinCosts
        Get
            cYTDFinCosts = Record.cYTDFinCosts
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDFinCosts = Value
        End Set
    End Property
    Public Property cYTDFinFixed() As Decimal Implements IMTAMCOD.cYTDFinFixed
        Get
            cYTDFinFixed = Record.cYTDFinFixed
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDFinFixed = Value
        End Set
    End Property
    Public Property lActivityType() As Integer Implements IMTAMCOD.lActivityType
        Get
            lActivityType = Record.lActivityType
        End Get
        Set(ByVal Value As Integer)
            Record.lActivityType = Value
        End Set
    End Property
    ''' <summary>
    ''' sMediaCode is a separate field from sCode, and the search methods below take sCode, not
    ''' sMediaCode.
    ''' </summary>
    Public Property sMediaCode() As String Implements IMTAMCOD.sMediaCode
        Get
            sMediaCode = Record.sMediaCode
        End Get
        Set(ByVal Value As String)
            Record.sMediaCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 500 against
    ''' 500 gives True and 496 against 500 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAMCOD.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Overloads Function GetLastError() As Integer Implements IMTAMCOD.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new wrapper runs New, so it has its own CodeTable on which Open has not been called.
    ''' Only this instance's record buffer is then copied into it.
    ''' </summary>
    Public Function Clone() As IMTAMCOD Implements IMTAMCOD.Clone
        Dim cloned As New MTAMCOD
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAMCOD.CRC
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAMCOD.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAMCOD.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAMCOD.Length
        Get
            Length = DataFile.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTAMCOD.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function

    ''' <summary>
    ''' The four arguments go unchanged to OpenTable, and its Boolean is returned as it is.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAMCOD.Open
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTAMCOD.Close
        Close = DataFile.Close
    End Function

    ''' <summary>
    ''' SearchByKey0 and SearchByCode make the same WriteCode call. Neither one reloads Record.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAMCOD.SearchByKey0
        DataFile.WriteCode(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAMCOD.SearchByCode
        DataFile.WriteCode(sCode)
    End Sub
    ''' <summary>
    ''' The three PopulateKey methods take no values, so the data file builds each key itself
    ''' through its FromRecord routine.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAMCOD.PopulateKey0
        DataFile.WriteCodeFromRecord()
    End Sub
    ''' <summary>
    ''' The group comes before the code here. SearchByGroupCode makes the identical call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchByKey1
        DataFile.WriteGroupAndCode(sGroup, sCode)
    End Sub
    Public Sub SearchByGroupCode(ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchByGroupCode
        DataFile.WriteGroupAndCode(sGroup, sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAMCOD.PopulateKey1
        DataFile.WriteGroupAndCodeFromRecord()
    End Sub
    ''' <summary>
    ''' The order is summary, group, code, as WriteSummaryGroupAndCode takes them.
    ''' SearchBySummaryGroupCode is the same call under a second name.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchByKey2
        DataFile.WriteSummaryGroupAndCode(sSummary, sGroup, sCode)
    End Sub
    Public Sub SearchBySummaryGroupCode(ByVal sSummary As String, ByVal sGroup As String, ByVal sCode As String) Implements IMTAMCOD.SearchBySummaryGroupCode
        DataFile.WriteSummaryGroupAndCode(sSummary, sGroup, sCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAMCOD.PopulateKey2
        DataFile.WriteSummaryGroupAndCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Each Find returns the data file's Boolean and then reloads Record from CurrentRecord even
    ''' when the find fails, so test the result before reading fields.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAMCOD.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function

    ''' <summary>
    ''' Update passes no record to the data file and does not reload Record afterward.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAMCOD.Update
        Update = DataFile.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTAMCOD.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' BindRecord receives Table.Record.Clone, the data file inserts it, and Record is reloaded
    ''' from CurrentRecord whatever the result. Insert passes Me, and another MTAMCOD's row can be
    ''' added through this file the same way.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAMCOD) As Boolean Implements IMTAMCOD.InsertFromSimilarTable
        DataFile.BindRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.CurrentRecord
    End Function

    ''' <summary>
    ''' Zap delegates to the data file and leaves Record as it was.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAMCOD.Zap
        Zap = DataFile.Zap()
    End Function

End Class
