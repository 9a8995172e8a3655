''' <summary>
''' Gives keyed access to CisStatusRecord rows through TableBase, with one composite index of name
''' id and active date. Initialise creates the record, binds RecordBuffer to its buffer and sizes
''' KeyBuffer at 8 bytes; the opening constructors and OpenWithTransaction then open the file and
''' write the key from that record. GetStatusRecord exposes the live record, and SetStatusRecord
''' replaces it. ReIndex compacts the file into a newly created work copy.
''' </summary>
Friend NotInheritable Class CisStatusTable
    Inherits TableBase

    ''' <summary>
    ''' Sets names and buffers only; no file is opened and no key is written.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287122806)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub
    Public Sub New(ByVal DataPath As String)
        _fileName = ResourceStrings.Lookup(1287122806)
        Initialise(DataPath, btrOpen.Normal)
        OpenTable()
        WriteCurrentNamDateKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal Mode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287122806)
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentNamDateKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen)
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287122806)
        End If
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentNamDateKey()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287122806)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287122759))
        ' The work table is opened by the three-argument constructor in this table's folder and
        ' open mode, after CreateFile has made its file.
        Return CompactInto(Me, New CisStatusTable(GetFolderPath(), ResourceStrings.Lookup(1287122759), _openMode), ResourceStrings.Lookup(1287122759))
    End Function
    Private Sub Initialise(ByVal DataPath As String, ByVal Mode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122770)
        m_Data = New CisStatusRecord()
        RecordBuffer = m_Data._recordBuffer2
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 8)
        SetFolderPath(DataPath)
        _openMode = Mode
    End Sub

    Private m_Data As CisStatusRecord
    ''' <summary>
    ''' The suffix is added only when missing. An empty TableFileName keeps the default file name, and
    ''' Nothing throws on Length.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen, ByVal TransactionId As TransactionIds) As Boolean
        If Not DataPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            DataPath &= ResourceStrings.Lookup(1287122108)
        End If
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287122806)
        End If
        Initialise(DataPath, Mode)
        OpenWithTransaction = OpenWithModeAndTransaction(Mode, TransactionId)
        WriteCurrentNamDateKey()
    End Function
    Public Sub WriteNamDateKey(ByVal lNamID As Integer, ByVal dActiveDate As Integer)
        ' Index 0 uses all 8 bytes: lNamID in bytes 0 to 3 and dActiveDate in bytes 4 to 7, the
        ' same order they have in the record.
        SetIndex(0, 8)
        KeyBuffer.WriteInt32(lNamID, 0)
        KeyBuffer.WriteInt32(dActiveDate, 4)
    End Sub
    Public Sub PutNamDateKey(ByVal lNamID As Integer, ByVal dActiveDate As Integer)
        WriteNamDateKey(lNamID, dActiveDate)
    End Sub
    Public Sub WriteCurrentNamDateKey()
        WriteNamDateKey(GetStatusRecord().lNamID, GetStatusRecord().dActiveDate)
    End Sub

    Public Function GetStatusRecord() As IMTACISTSRecord
        Return m_Data
    End Function
    Public Sub SetStatusRecord(ByVal value As IMTACISTSRecord)
        ' The cast throws InvalidCastException for any other IMTACISTSRecord implementation, and
        ' rebinding RecordBuffer makes later base-class reads and writes use the new record's
        ' buffer.
        m_Data = CType(value, CisStatusRecord)
        RecordBuffer = m_Data._recordBuffer2
    End Sub
End Class
