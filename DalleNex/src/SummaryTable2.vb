''' <summary>
''' Opens and keys the table file whose records are SummaryRecord entries. Init creates the record,
''' binds RecordBuffer to its buffer and builds a 4-byte key buffer. The constructors that open the
''' table, and OpenTransaction, then write key index 0 from the record's GetKey. SetRecord swaps the
''' record and rebinds the buffer, and ReIndex compacts the file into a newly created copy.
''' </summary>
Friend NotInheritable Class SummaryTable2
    Inherits TableBase

    Private _record As SummaryRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287125661)
        ' Buffers are prepared but the table is not opened, so an open such as OpenTransaction has
        ' to follow.
        Call Init(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal FileName As String)
        _fileName = ResourceStrings.Lookup(1287125661)
        Call Init(FileName, DalleNex.btrOpen.Normal)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal intOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287125661)
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen)
        ' A non-empty strUniqueFilename replaces the default name, as ReIndex does for its target.
        ' Nothing raises a NullReferenceException here.
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125661)
        End If
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287125661)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the current file name starts with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If
        ' The target is created before it is constructed, because the constructor opens it at
        ' once. It uses the same folder and open mode as this table.
        Call CreateFile(ResourceStrings.Lookup(1287125613))
        ReIndex = CompactInto(Me, New SummaryTable2(GetFolderPath(), ResourceStrings.Lookup(1287125613), _openMode), ResourceStrings.Lookup(1287125613))
    End Function

    Private Sub Init(ByVal strFile As String, ByVal intOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287125627)
        _record = New SummaryRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The key prefix with the text 0 appended and 4 bytes, which is exactly the one Int32 of
        ' key index 0.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        Call SetFolderPath(strFile)
        _openMode = intOpenMode
    End Sub

    Friend Function OpenTransaction(ByVal strFile As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is added only when missing, and the EndsWith check is case-sensitive.
        If strFile.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then strFile = strFile & ResourceStrings.Lookup(1287122108)
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125661)
        End If
        ' Init replaces _record, so a record set earlier with SetRecord does not survive this
        ' call.
        Call Init(strFile, intOpenMode)
        OpenTransaction = OpenWithModeAndTransaction(intOpenMode, TrxID)
        ' SaveKey is called whatever value the open returned.
        Call Me.SaveKey()
    End Function

    Public Sub WriteKey(ByVal keyValue As Integer)
        Call SetIndex(0, 4)
        ' For example, WriteKey(42) selects index 0 with length 4 and puts 42 in bytes 0–3 of the
        ' key buffer.
        KeyBuffer.WriteInt32(keyValue, 0)
    End Sub

    Public Sub SetKey(ByVal keyValue As Integer)
        Call WriteKey(keyValue)
    End Sub

    Public Sub SaveKey()
        Call WriteKey(GetRecord().GetKey())
    End Sub

    Public Function GetRecord() As SummaryRecord
        GetRecord = _record
    End Function

    Public Sub SetRecord(ByVal Current As SummaryRecord)

        Me._record = Current
        ' Rebinding is required, or RecordBuffer would keep pointing at the previous record's
        ' bytes.
        Me.RecordBuffer = _record._recordBuffer2

    End Sub

End Class
