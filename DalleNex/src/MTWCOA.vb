''' <summary>
''' Wraps ChartOfAccountsTable behind IChartOfAccountsTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTWCOA : Implements IChartOfAccountsTable
    ''' <summary>
    ''' The underlying table does all opening, key setting, searching and writing; this class only
    ''' forwards to it and keeps Record in step with the table's current record.
    ''' </summary>
    Dim DataFile As ChartOfAccountsTable
    Friend Record As ChartOfAccountsRecord
    Public Sub New()
        Try
            DataFile = New ChartOfAccountsTable
            ' Record is taken from the table straight after construction, so the properties can be
            ' read and set before any Open or Find.
            Record = DataFile.GetChartOfAccountsRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property reads or writes the field on Record only; nothing reaches the file until
    ''' Update or Insert is called.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IChartOfAccountsTable.lNLAcct
        Get
            lNLAcct = Record.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IChartOfAccountsTable.sNLDept
        Get
            sNLDept = Record.sNLDept
        End Get
        Set(ByVal Value As String)
            Record.sNLDept = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IChartOfAccountsTable.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property cDrAmt() As Decimal Implements IChartOfAccountsTable.cDrAmt
        Get
            cDrAmt = Record.cDrAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cDrAmt = Value
        End Set
    End Property
    Public Property cCrAmt() As Decimal Implements IChartOfAccountsTable.cCrAmt
        Get
            cCrAmt = Record.cCrAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCrAmt = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IChartOfAccountsTable.RecordLengthIsValid
        ' True only when the table's Length equals the position Record.GetPosition reports, so a
        ' mismatch between the file's record size and this record layout shows up as False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IChartOfAccountsTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone is a fresh instance with its own table, which this method never opens; only the
    ''' record buffer goes through CopyFrom, and the clone's Record stays the one its constructor
    ''' obtained.
    ''' </summary>
    Public Function Clone() As IChartOfAccountsTable Implements IChartOfAccountsTable.Clone
        Dim cloned As New MTWCOA
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IChartOfAccountsTable.CRC
        ' Returns the value of Record.RecordLength rather than computing anything here.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IChartOfAccountsTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IChartOfAccountsTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IChartOfAccountsTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IChartOfAccountsTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IChartOfAccountsTable.Open
        ' Opening goes through OpenWithTransaction so the optional TrxID reaches the table; the
        ' defaults are btrOpen.Normal and TransactionIds.eTrxNone.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is reread after opening so the properties work on the record the opened table
        ' holds, not the one taken in New.
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function Close() As Boolean Implements IChartOfAccountsTable.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Sets key 0 from the account and department without searching; SearchByNLAcctNLDept does the
    ''' same, and Record changes only when a Find follows.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IChartOfAccountsTable.SearchByKey0
        DataFile.SetAccountDept(lNLAcct, sNLDept)
    End Sub
    Public Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IChartOfAccountsTable.SearchByNLAcctNLDept
        DataFile.SetAccountDept(lNLAcct, sNLDept)
    End Sub
    ''' <summary>
    ''' Passes no values, so key 0 is filled from what the table already holds rather than from
    ''' arguments.
    ''' </summary>
    Public Sub PopulateKey0() Implements IChartOfAccountsTable.PopulateKey0
        DataFile.RefreshAccountDept()
    End Sub
    ''' <summary>
    ''' The Boolean comes straight from the table; Record is reread whether the search found a match
    ''' or not, so after a failed Find it reflects whatever the table then holds.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IChartOfAccountsTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    ''' <summary>
    ''' Writes through the table without taking a record argument and leaves Record as it is.
    ''' </summary>
    Public Function Update() As Boolean Implements IChartOfAccountsTable.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IChartOfAccountsTable.Insert
        ' Insert is InsertFromSimilarTable applied to itself, so both share one path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTWCOA) As Boolean Implements IChartOfAccountsTable.InsertFromSimilarTable
        ' The table is given the result of Table.Record.Clone rather than Table.Record itself;
        ' Table may be Me, as Insert passes.
        DataFile.AssignChartOfAccountsRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' This happens even when Insert fails, so afterwards the properties read whatever record
        ' the table then holds.
        Record = DataFile.GetChartOfAccountsRecord
    End Function
    Public Function Zap() As Boolean Implements IChartOfAccountsTable.Zap
        ' Zap is passed straight to the table; Record is not reread.
        Zap = DataFile.Zap()
    End Function
End Class
