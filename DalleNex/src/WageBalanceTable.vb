''' <summary>
''' Gives keyed access to WageBalanceRecord rows through TableBase, with one index on batch (0) and
''' one on user code with batch (1). Initialise creates the record, binds RecordBuffer to it and
''' builds a 4-byte KeyBuffer; the opening constructors and OpenWithTransaction then write the batch
''' key from that record. GetWageRecord returns the live record, and SetWageRecord replaces it and
''' rebinds the buffer. ReIndex compacts the file into a newly created work file.
''' </summary>
Friend NotInheritable Class WageBalanceTable
    Inherits TableBase

    ''' <summary>
    ''' Builds names and buffers only; no file is opened and no key is written.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287113176)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub
    Public Sub New(ByVal DataPath As String)
        _fileName = ResourceStrings.Lookup(1287113176)
        Initialise(DataPath, btrOpen.Normal)
        OpenTable()
        WriteCurrentBatchKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal Mode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287113176)
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentBatchKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen)
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113176)
        End If
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentBatchKey()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287113176)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287113128))
        ' CreateFile runs first so that the work file exists when the new WageBalanceTable, opened
        ' in the same folder and mode, is constructed.
        Return CompactInto(Me, New WageBalanceTable(GetFolderPath(), ResourceStrings.Lookup(1287113128), _openMode), ResourceStrings.Lookup(1287113128))
    End Function
    Private Sub Initialise(ByVal DataPath As String, ByVal Mode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113094)
        m_Data = New WageBalanceRecord()
        RecordBuffer = m_Data._recordBuffer2
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(DataPath)
        _openMode = Mode
    End Sub

    Private m_Data As WageBalanceRecord
    Friend Overloads Function OpenWithTransaction(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen, ByVal TransactionId As TransactionIds) As Boolean
        ' Only this path appends the looked-up suffix to DataPath, and only when it is missing.
        If Not DataPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            DataPath &= ResourceStrings.Lookup(1287122108)
        End If
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113176)
        End If
        Initialise(DataPath, Mode)
        OpenWithTransaction = OpenWithModeAndTransaction(Mode, TransactionId)
        WriteCurrentBatchKey()
    End Function
    Public Sub WriteBatchKey(ByVal lBatch As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lBatch, 0)
    End Sub
    Public Sub PutBatchKey(ByVal lBatch As Integer)
        WriteBatchKey(lBatch)
    End Sub
    Public Sub WriteCurrentBatchKey()
        WriteBatchKey(GetWageRecord().lBatch)
    End Sub

    Public Sub WriteUserBatchKey(ByVal sUserCode As String, ByVal lBatch As Integer)
        ' Index 1 uses 8 bytes: user code in 0 to 2, byte 3 not written, and batch in 4 to 7, the
        ' same offsets the two fields have in the record.
        SetIndex(1, 8)
        KeyBuffer.WriteStringRaw(sUserCode, 0, 3)
        KeyBuffer.WriteInt32(lBatch, 4)
    End Sub
    Public Sub PutUserBatchKey(ByVal sUserCode As String, ByVal lBatch As Integer)
        WriteUserBatchKey(sUserCode, lBatch)
    End Sub
    Public Sub WriteCurrentUserBatchKey()
        WriteUserBatchKey(GetWageRecord().sUserCode, GetWageRecord().lBatch)
    End Sub

    Public Function GetWageRecord() As IMTWAGEDRecord
        Return m_Data
    End Function
    Public Sub SetWageRecord(ByVal value As IMTWAGEDRecord)
        ' CType throws for any other IMTWAGEDRecord implementation; rebinding RecordBuffer makes
        ' the base class read and write the new record's buffer.
        m_Data = CType(value, WageBalanceRecord)
        RecordBuffer = m_Data._recordBuffer2
    End Sub
End Class
