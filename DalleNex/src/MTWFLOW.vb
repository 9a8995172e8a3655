''' <summary>
''' Wraps WorkflowTable behind ICashFlowTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTWFLOW : Implements ICashFlowTable
    ''' <summary>
    ''' All file work goes to this table; the class only forwards calls and keeps Record pointing at
    ''' the table's CurrentRecord.
    ''' </summary>
    Dim DataFile As WorkflowTable
    Friend Record As WorkFlowRecord
    Public Sub New()
        Try
            DataFile = New WorkflowTable
            ' Unlike the chart of accounts wrapper, the record comes from the CurrentRecord
            ' property, and the properties use it until a Find or Insert replaces it.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Properties only touch Record; values reach the file through Update or Insert.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements ICashFlowTable.lNLAcct
        Get
            lNLAcct = Record.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements ICashFlowTable.sNLDept
        Get
            sNLDept = Record.sNLDept
        End Get
        Set(ByVal Value As String)
            Record.sNLDept = Value
        End Set
    End Property
    ''' <summary>
    ''' sIO is the first argument of both the key 1 and key 2 search methods.
    ''' </summary>
    Public Property sIO() As String Implements ICashFlowTable.sIO
        Get
            sIO = Record.sIO
        End Get
        Set(ByVal Value As String)
            Record.sIO = Value
        End Set
    End Property
    ''' <summary>
    ''' dBatchDate is held as an Integer and is the third value given for key 0.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements ICashFlowTable.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Record.dBatchDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lBatch appears in none of the Search or Populate methods here.
    ''' </summary>
    Public Property lBatch() As Integer Implements ICashFlowTable.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property sSource() As String Implements ICashFlowTable.sSource
        Get
            sSource = Record.sSource
        End Get
        Set(ByVal Value As String)
            Record.sSource = Value
        End Set
    End Property
    Public Property sCode() As String Implements ICashFlowTable.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property cAmt() As Decimal Implements ICashFlowTable.cAmt
        Get
            cAmt = Record.cAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cAmt = Value
        End Set
    End Property
    Public Property sDesc() As String Implements ICashFlowTable.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property sWho() As String Implements ICashFlowTable.sWho
        Get
            sWho = Record.sWho
        End Get
        Set(ByVal Value As String)
            Record.sWho = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements ICashFlowTable.RecordLengthIsValid
        ' True only when the table's Length matches Record.GetPosition, so a file whose record
        ' size differs from this layout gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements ICashFlowTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As ICashFlowTable Implements ICashFlowTable.Clone
        Dim cloned As New MTWFLOW
        ' The new instance has its own table, which this method never opens; only the buffer
        ' contents go through CopyFrom, and the clone's Record is the one its own constructor
        ' obtained.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements ICashFlowTable.CRC
        ' Reports Record.GetFlowRecordSize, not a value computed here.
        CRC = Record.GetFlowRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements ICashFlowTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements ICashFlowTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements ICashFlowTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements ICashFlowTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ICashFlowTable.Open
        ' Opens through OpenTransactional with the given mode and TrxID. Record is not reread
        ' here, so it stays the record taken in New or by the last Find or Insert.
        Open = DataFile.OpenTransactional(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements ICashFlowTable.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 is given account, department and batch date, all three required. This and
    ''' SearchByNLAcctNLDeptBatchDate are aliases that only set the key and leave Record unchanged.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer) Implements ICashFlowTable.SearchByKey0
        DataFile.WriteAcctDeptDate(lNLAcct, sNLDept, dBatchDate)
    End Sub
    Public Sub SearchByNLAcctNLDeptBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer) Implements ICashFlowTable.SearchByNLAcctNLDeptBatchDate
        DataFile.WriteAcctDeptDate(lNLAcct, sNLDept, dBatchDate)
    End Sub
    ''' <summary>
    ''' Takes no arguments, so key 0 comes from what the table already holds.
    ''' </summary>
    Public Sub PopulateKey0() Implements ICashFlowTable.PopulateKey0
        DataFile.WriteCurrentAcctDeptDate()
    End Sub
    ''' <summary>
    ''' Key 1 takes sIO, account and department in that order, with no batch date;
    ''' SearchByIONLAcctNLDept is an alias and neither call searches.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements ICashFlowTable.SearchByKey1
        DataFile.WriteIoAcctDept(sIO, lNLAcct, sNLDept)
    End Sub
    Public Sub SearchByIONLAcctNLDept(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements ICashFlowTable.SearchByIONLAcctNLDept
        DataFile.WriteIoAcctDept(sIO, lNLAcct, sNLDept)
    End Sub
    ''' <summary>
    ''' Fills key 1 from the table's own state, like PopulateKey0.
    ''' </summary>
    Public Sub PopulateKey1() Implements ICashFlowTable.PopulateKey1
        DataFile.WriteCurrentIoAcctDept()
    End Sub
    ''' <summary>
    ''' Key 2 takes sIO and sSource only; SearchByIOSource is an alias.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sIO As String, ByVal sSource As String) Implements ICashFlowTable.SearchByKey2
        DataFile.WriteIoSource(sIO, sSource)
    End Sub
    Public Sub SearchByIOSource(ByVal sIO As String, ByVal sSource As String) Implements ICashFlowTable.SearchByIOSource
        DataFile.WriteIoSource(sIO, sSource)
    End Sub
    ''' <summary>
    ''' Fills key 2 from the table's own state.
    ''' </summary>
    Public Sub PopulateKey2() Implements ICashFlowTable.PopulateKey2
        DataFile.WriteCurrentIoSource()
    End Sub
    ''' <summary>
    ''' LockType defaults to btrLock.None. The result is the table's Boolean, and Record is reread
    ''' from CurrentRecord whether or not a record was found.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICashFlowTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements ICashFlowTable.Update
        ' Writes through the table with no record argument; Record is not reread afterwards.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements ICashFlowTable.Insert
        ' Routed through InsertFromSimilarTable with Me, so a single insert path serves both
        ' calls.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTWFLOW) As Boolean Implements ICashFlowTable.InsertFromSimilarTable
        ' SetRecord receives the result of Table.Record.Clone rather than Table.Record itself;
        ' Table may be Me, as Insert passes.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Reread even if Insert returned False, so afterwards the properties reflect whatever
        ' record the table holds.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements ICashFlowTable.Zap
        ' Zap is forwarded as is; Record is not reread.
        Zap = DataFile.Zap()
    End Function
End Class
