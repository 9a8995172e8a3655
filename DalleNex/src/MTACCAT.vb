''' <summary>
''' Wraps CatalogTable behind IMTACCAT. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTACCAT : Implements IMTACCAT
    ''' <summary>
    ''' One CatalogTable per wrapper, never shared; Clone creates a new one for its copy.
    ''' </summary>
    Dim DataFile As CatalogTable
    ''' <summary>
    ''' The field properties act on this object directly; GetCatRecord supplies it in the
    ''' constructor, after Open and after each Find or Insert.
    ''' </summary>
    Friend Record As CategoryRecord4
    Public Sub New()
        Try
            ' The table comes first because Record is read from it; an exception in either step is
            ' rethrown to the caller.
            DataFile = New CatalogTable
            Record = DataFile.GetCatRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sParent() As String Implements IMTACCAT.sParent
        Get
            sParent = Record.sParent
        End Get
        Set(ByVal Value As String)
            Record.sParent = Value
        End Set
    End Property
    ''' <summary>
    ''' Interface name sCat maps onto Record.Category; this is the only property here whose record
    ''' field has a different name.
    ''' </summary>
    Public Property sCat() As String Implements IMTACCAT.sCat
        Get
            sCat = Record.Category
        End Get
        Set(ByVal Value As String)
            Record.Category = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTACCAT.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed by accounting year and period, which pass through unchanged to the record's own
    ''' indexed cCost. Any range checking on Year or Period happens there, not in this wrapper.
    ''' </summary>
    Public Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTACCAT.cCost
        Get
            cCost = Record.cCost(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCost(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain pass-through to the bound record, as with every non-indexed property in this class.
    ''' </summary>
    Public Property cYTDSales() As Decimal Implements IMTACCAT.cYTDSales
        Get
            cYTDSales = Record.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As Decimal Implements IMTACCAT.cYTDCost
        Get
            cYTDCost = Record.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDCost = Value
        End Set
    End Property
    Public Property lCustomers() As Integer Implements IMTACCAT.lCustomers
        Get
            lCustomers = Record.lCustomers
        End Get
        Set(ByVal Value As Integer)
            Record.lCustomers = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACCAT.RecordLengthIsValid
        ' True only when the table's Length equals the bound record's GetPosition. For example,
        ' 150 and 150 give True, while 150 and 148 give False. A mismatch does not throw.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTACCAT.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTACCAT Implements IMTACCAT.Clone
        ' The copy gets a separate table and record, and then _recordBuffer2's bytes are copied
        ' in. Neither record is shared afterwards.
        Dim cloned As New MTACCAT
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTACCAT.CRC
        ' Reports GetRecordLength of the currently bound record, so the result follows whatever
        ' record was last rebound.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACCAT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACCAT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACCAT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACCAT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTACCAT.Open
        ' Here TrxID is typed TransactionIds rather than eTrxIDs, and it is passed through
        ' unchanged. Record is rebound afterwards whatever the result.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetCatRecord
    End Function
    Public Function Close() As Boolean Implements IMTACCAT.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sCat As String) Implements IMTACCAT.SearchByKey0
        ' Same call as SearchByCat; the aliases both go to WriteFirstKey with the category alone.
        DataFile.WriteFirstKey(sCat)
    End Sub
    Public Sub SearchByCat(ByVal sCat As String) Implements IMTACCAT.SearchByCat
        DataFile.WriteFirstKey(sCat)
    End Sub
    Public Sub PopulateKey0() Implements IMTACCAT.PopulateKey0
        ' Takes nothing, so the key is built from the table's current state rather than from
        ' arguments.
        DataFile.WriteCatKey()
    End Sub
    Public Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String) Implements IMTACCAT.SearchByKey1
        ' Alias of SearchByParentCat; parent comes before category, matching WriteKeyPair's
        ' parameter order. This class has two keys, where the other wrappers have three.
        DataFile.WriteKeyPair(sParent, sCat)
    End Sub
    Public Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String) Implements IMTACCAT.SearchByParentCat
        DataFile.WriteKeyPair(sParent, sCat)
    End Sub
    Public Sub PopulateKey1() Implements IMTACCAT.PopulateKey1
        DataFile.WriteParentCatKey()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindExact
        ' The status is captured first, and Record is rebound even after a failed find. Every Find
        ' below follows the same order.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACCAT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetCatRecord
    End Function
    Public Function Update() As Boolean Implements IMTACCAT.Update
        ' Writes the table's current record as it stands, without rebinding Record.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACCAT.Insert
        ' Self-insert reuses InsertFromSimilarTable, so this instance's record is also cloned
        ' before storage.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTACCAT) As Boolean Implements IMTACCAT.InsertFromSimilarTable
        ' Cloning keeps the source's Record separate from what the table stores. SetCatRecord must
        ' run before Insert, which takes no record. A Nothing Table throws before any insert.
        DataFile.SetCatRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After this, the properties point at the table's current record, not at the source
        ' instance's record.
        Record = DataFile.GetCatRecord
    End Function
    Public Function Zap() As Boolean Implements IMTACCAT.Zap
        ' Handed straight to the table with no confirmation at this level.
        Zap = DataFile.Zap()
    End Function
End Class
