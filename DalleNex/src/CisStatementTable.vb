''' <summary>
''' Gives keyed access to CisStatementRecord rows through TableBase, with three indexes: unique id
''' (0), the lCISSSID value (1), and a composite of name id, tax year and tax month (2). Initialise
''' creates the record and binds RecordBuffer to it before any open, and the opening constructors
''' and OpenWithTransaction then write the index 0 key from that record. The key writers select an
''' index and fill KeyBuffer, the Put variants forward to them, and the WriteCurrent variants take
''' their values from the live record.
''' </summary>
Friend NotInheritable Class CisStatementTable
    Inherits TableBase

    ''' <summary>
    ''' Prepares the record and key buffers without opening the file or writing a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287122918)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub
    Public Sub New(ByVal DataPath As String)
        _fileName = ResourceStrings.Lookup(1287122918)
        Initialise(DataPath, btrOpen.Normal)
        OpenTable()
        WriteCurrentUniqueIdKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal Mode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287122918)
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentUniqueIdKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen)
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287122918)
        End If
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentUniqueIdKey()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287122918)
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the file by compacting this table into a freshly created work file, opened through
    ''' the three-argument constructor; Zap runs first only for file names that carry the looked-up
    ''' prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287122935))
        Return CompactInto(Me, New CisStatementTable(GetFolderPath(), ResourceStrings.Lookup(1287122935), _openMode), ResourceStrings.Lookup(1287122935))
    End Function
    Private Sub Initialise(ByVal DataPath As String, ByVal Mode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122882)
        m_Data = New CisStatementRecord()
        RecordBuffer = m_Data._recordBuffer2
        ' KeyBuffer starts at 4 bytes; SetIndex is told each key's own length, which is 8 for the
        ' composite index 2.
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(DataPath)
        _openMode = Mode
    End Sub

    Private m_Data As CisStatementRecord
    ''' <summary>
    ''' A TableFileName of Nothing throws on the Length check. An empty one keeps the default file name.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen, ByVal TransactionId As TransactionIds) As Boolean
        ' Only this path adds the suffix to DataPath; the constructors pass DataPath to
        ' SetFolderPath unchanged.
        If Not DataPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            DataPath &= ResourceStrings.Lookup(1287122108)
        End If
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287122918)
        End If
        Initialise(DataPath, Mode)
        ' The open result is returned, but the key is written whether or not the open succeeded.
        OpenWithTransaction = OpenWithModeAndTransaction(Mode, TransactionId)
        WriteCurrentUniqueIdKey()
    End Function
    Public Sub WriteUniqueIdKey(ByVal lUniqueID As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub
    Public Sub PutUniqueIdKey(ByVal lUniqueID As Integer)
        WriteUniqueIdKey(lUniqueID)
    End Sub
    Public Sub WriteCurrentUniqueIdKey()
        WriteUniqueIdKey(GetStatementRecord().lUniqueID)
    End Sub

    Public Sub WriteCissIdKey(ByVal lCISSSID As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(lCISSSID, 0)
    End Sub
    Public Sub PutCissIdKey(ByVal lCISSSID As Integer)
        WriteCissIdKey(lCISSSID)
    End Sub
    Public Sub WriteCurrentCissIdKey()
        WriteCissIdKey(GetStatementRecord().lCISSSID)
    End Sub

    Public Sub WriteNamTaxKey(ByVal lNamID As Integer, ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
        ' Index 2 uses 8 bytes in the record's own order: lNamID at 0, year at 4 and month at 6.
        ' For name 25, year 10 and month 4, the key carries 25, 10 and 4 in those slots.
        SetIndex(2, 8)
        KeyBuffer.WriteInt32(lNamID, 0)
        KeyBuffer.WriteInt16(iTaxYear, 4)
        KeyBuffer.WriteInt16(iTaxMonth, 6)
    End Sub
    Public Sub PutNamTaxKey(ByVal lNamID As Integer, ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
        WriteNamTaxKey(lNamID, iTaxYear, iTaxMonth)
    End Sub
    Public Sub WriteCurrentNamTaxKey()
        WriteNamTaxKey(GetStatementRecord().lNamID, GetStatementRecord().iTaxYear, GetStatementRecord().iTaxMonth)
    End Sub

    Public Function GetStatementRecord() As IMTACISSTRecord
        Return m_Data
    End Function
    Public Sub SetStatementRecord(ByVal value As IMTACISSTRecord)
        m_Data = CType(value, CisStatementRecord)
        RecordBuffer = m_Data._recordBuffer2
    End Sub
End Class
