''' <summary>
''' Gives keyed access to CisRateRecord rows through TableBase, with one index on the 4-byte active
''' date. Initialise creates a fresh record, points RecordBuffer at its buffer and builds KeyBuffer;
''' the opening constructors then open the file and write the date key from that record.
''' GetRateRecord returns the live record that the base class fills, and SetRateRecord swaps it.
''' ReIndex rebuilds the file by compacting it into a work copy.
''' </summary>
Friend NotInheritable Class CisRateTable
    Inherits TableBase

    ''' <summary>
    ''' Sets up names and buffers only; unlike the other constructors, it opens nothing and writes
    ''' no key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287122862)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub
    Public Sub New(ByVal DataPath As String)
        _fileName = ResourceStrings.Lookup(1287122862)
        Initialise(DataPath, btrOpen.Normal)
        OpenTable()
        WriteCurrentDateKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal Mode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287122862)
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentDateKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen)
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287122862)
        End If
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentDateKey()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287122862)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the file name starts with the looked-up prefix; other names go
        ' straight to the rebuild.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        ' The work file is created before the New CisRateTable argument is built, because that
        ' constructor opens its file at once, in this table's folder and open mode.
        CreateFile(ResourceStrings.Lookup(1287122879))
        Return CompactInto(Me, New CisRateTable(GetFolderPath(), ResourceStrings.Lookup(1287122879), _openMode), ResourceStrings.Lookup(1287122879))
    End Function
    Private Sub Initialise(ByVal DataPath As String, ByVal Mode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122826)
        m_Data = New CisRateRecord()
        RecordBuffer = m_Data._recordBuffer2
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(DataPath)
        _openMode = Mode
    End Sub

    Private m_Data As CisRateRecord
    ''' <summary>
    ''' The suffix is appended only when missing. An empty TableFileName keeps the default file name, and
    ''' Nothing throws.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen, ByVal TransactionId As TransactionIds) As Boolean
        If Not DataPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            DataPath &= ResourceStrings.Lookup(1287122108)
        End If
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287122862)
        End If
        Initialise(DataPath, Mode)
        OpenWithTransaction = OpenWithModeAndTransaction(Mode, TransactionId)
        WriteCurrentDateKey()
    End Function
    Public Sub WriteDateKey(ByVal dActiveDate As Integer)
        ' Selects index 0 with a 4-byte key; the date goes to offset 0, the same slot dActiveDate
        ' holds in the record.
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(dActiveDate, 0)
    End Sub
    Public Sub PutDateKey(ByVal dActiveDate As Integer)
        WriteDateKey(dActiveDate)
    End Sub
    Public Sub WriteCurrentDateKey()
        WriteDateKey(GetRateRecord().dActiveDate)
    End Sub

    Public Function GetRateRecord() As IMTACISTRRecord
        Return m_Data
    End Function
    Public Sub SetRateRecord(ByVal value As IMTACISTRRecord)
        m_Data = CType(value, CisRateRecord)
        RecordBuffer = m_Data._recordBuffer2
    End Sub
End Class
