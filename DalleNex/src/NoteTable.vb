''' <summary>
''' Gives keyed access to NoteRecord rows through TableBase, with three indexes: note id (0), type
''' with batch and date-time (1), and code with date-time (2). Initialise creates the record, binds
''' RecordBuffer to its buffer and builds a 4-byte KeyBuffer; the opening constructors and
''' OpenWithTransaction write the index 0 key from that record after opening. Each key writer picks
''' its index with SetIndex and fills KeyBuffer at fixed offsets, the Put variants forward to the
''' writers, and the WriteCurrent variants read the live record.
''' </summary>
Friend NotInheritable Class NoteTable
    Inherits TableBase

    ''' <summary>
    ''' Prepares names and buffers without opening the file or writing a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287119490)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub
    Public Sub New(ByVal DataPath As String)
        _fileName = ResourceStrings.Lookup(1287119490)
        Initialise(DataPath, btrOpen.Normal)
        OpenTable()
        WriteCurrentNoteIdKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal Mode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287119490)
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentNoteIdKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen)
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287119490)
        End If
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentNoteIdKey()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287119490)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        ' The work file must exist before the new NoteTable below is constructed, since that
        ' constructor opens it straight away in this table's folder and mode.
        CreateFile(ResourceStrings.Lookup(1287119507))
        Return CompactInto(Me, New NoteTable(GetFolderPath(), ResourceStrings.Lookup(1287119507), _openMode), ResourceStrings.Lookup(1287119507))
    End Function
    Private Sub Initialise(ByVal DataPath As String, ByVal Mode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287119470)
        m_Data = New NoteRecord()
        RecordBuffer = m_Data._recordBuffer2
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(DataPath)
        _openMode = Mode
    End Sub

    Private m_Data As NoteRecord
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
            _fileName = ResourceStrings.Lookup(1287119490)
        End If
        Initialise(DataPath, Mode)
        ' Returns the open result, yet still writes the key afterwards regardless of that result.
        OpenWithTransaction = OpenWithModeAndTransaction(Mode, TransactionId)
        WriteCurrentNoteIdKey()
    End Function
    Public Sub WriteNoteIdKey(ByVal lNoteID As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lNoteID, 0)
    End Sub
    Public Sub PutNoteIdKey(ByVal lNoteID As Integer)
        WriteNoteIdKey(lNoteID)
    End Sub
    Public Sub WriteCurrentNoteIdKey()
        WriteNoteIdKey(GetNoteRecord().lNoteID)
    End Sub

    Public Sub WriteTypeBatchDateKey(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double)
        ' Index 1 uses 16 bytes: four characters in 0 to 3, the batch in 4 to 7, and the date-time
        ' as an 8-byte Double in 8 to 15.
        SetIndex(1, 16)
        KeyBuffer.WriteStringRaw(sType, 0, 4)
        KeyBuffer.WriteInt32(lBatch, 4)
        KeyBuffer.WriteDouble(dtDateTime, 8)
    End Sub
    Public Sub PutTypeBatchDateKey(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double)
        WriteTypeBatchDateKey(sType, lBatch, dtDateTime)
    End Sub
    Public Sub WriteCurrentTypeBatchDateKey()
        WriteTypeBatchDateKey(GetNoteRecord().sType, GetNoteRecord().lBatch, GetNoteRecord().dtDateTime)
    End Sub

    Public Sub WriteCodeDateKey(ByVal sCode As String, ByVal dtDateTime As Double)
        ' Index 2 uses 20 bytes: ten characters in 0 to 9, bytes 10 and 11 not written, and the
        ' Double in 12 to 19.
        SetIndex(2, 20)
        KeyBuffer.WriteStringRaw(sCode, 0, 10)
        KeyBuffer.WriteDouble(dtDateTime, 12)
    End Sub
    Public Sub PutCodeDateKey(ByVal sCode As String, ByVal dtDateTime As Double)
        WriteCodeDateKey(sCode, dtDateTime)
    End Sub
    Public Sub WriteCurrentCodeDateKey()
        WriteCodeDateKey(GetNoteRecord().sCode, GetNoteRecord().dtDateTime)
    End Sub

    Public Function GetNoteRecord() As IMTANOTESRecord
        Return m_Data
    End Function
    Public Sub SetNoteRecord(ByVal value As IMTANOTESRecord)
        ' CType throws InvalidCastException for other IMTANOTESRecord implementations, and a
        ' NullReferenceException follows on the next line for Nothing; rebinding RecordBuffer
        ' points base-class reads and writes at the new record.
        m_Data = CType(value, NoteRecord)
        RecordBuffer = m_Data._recordBuffer2
    End Sub
End Class
