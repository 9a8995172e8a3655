''' <summary>
''' Opens and keys the table file whose records are HeaderRecord entries. Init creates one
''' HeaderRecord, points the inherited RecordBuffer at that record's buffer and builds a KeyBuffer.
''' The constructors that take a file name, and OpenTransaction, open the table and then build key
''' index 0 from the record's id. Index 1 is built from the date and line number. ReIndex rebuilds
''' the file by compacting it into a freshly created copy.
''' </summary>
Friend NotInheritable Class BatchHeaderTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current record. RecordBuffer must stay bound to this record's buffer, and
    ''' SetRecord keeps the two in step.
    ''' </summary>
    Private _record As HeaderRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287125713)
        ' Only the buffers and an empty folder path are set up, and nothing here opens the table,
        ' so OpenTransaction or another open has to follow before use.
        Call Init(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal FileName As String)
        _fileName = ResourceStrings.Lookup(1287125713)
        Call Init(FileName, DalleNex.btrOpen.Normal)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal intOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287125713)
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen)
        ' A non-empty strUniqueFilename replaces the default file name, and ReIndex uses this to
        ' open its compaction target under another name. Passing Nothing raises a
        ' NullReferenceException at .Length.
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125713)
        End If
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287125713)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the current file name starts with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If
        ' CreateFile gets the same name that the target table is built with on the next line. That
        ' constructor opens the table at once, so this call comes first.
        Call CreateFile(ResourceStrings.Lookup(1287125665))
        ' The target uses this table's folder and open mode, and the Boolean returned by
        ' CompactInto becomes ReIndex's result.
        Return CompactInto(Me, New BatchHeaderTable(GetFolderPath(), ResourceStrings.Lookup(1287125665), _openMode), ResourceStrings.Lookup(1287125665))
    End Function

    Private Sub Init(ByVal strFile As String, ByVal intOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287125695)
        _record = New HeaderRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The first argument is the key prefix with the text 0 appended (& converts the integer).
        ' The 4 bytes match the length of key index 0.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        Call SetFolderPath(strFile)
        _openMode = intOpenMode
    End Sub

    Friend Function OpenTransaction(ByVal strFile As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The looked-up suffix is appended only when it is missing, so a path that already ends
        ' with it is not doubled. EndsWith here is case-sensitive.
        If strFile.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then strFile = strFile & ResourceStrings.Lookup(1287122108)
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125713)
        End If
        ' Init creates a new HeaderRecord, so any record set with SetRecord before this call is
        ' dropped.
        Call Init(strFile, intOpenMode)
        OpenTransaction = OpenWithModeAndTransaction(intOpenMode, TrxID)
        ' SaveKey is called whatever value the open returned, and it builds key 0 from the fresh
        ' record's id.
        Call Me.SaveKey()
    End Function

    Public Sub WriteKey(ByVal id As Integer)
        Call SetIndex(0, 4)
        KeyBuffer.WriteInt32(id, 0)
    End Sub

    Public Sub SetKey(ByVal id As Integer)
        Call WriteKey(id)
    End Sub

    Public Sub SaveKey()
        Call WriteKey(GetRecord().GetId())
    End Sub

    Public Sub WriteKeys(ByVal dateValue As Integer, ByVal lineNo As Short)
        ' Key index 1 is 6 bytes: the date as an Int32 at 0 and the line number as an Int16 at 4,
        ' fed by GetDate and GetLineNo in SaveKeys.
        Call SetIndex(1, 6)
        KeyBuffer.WriteInt32(dateValue, 0)
        KeyBuffer.WriteInt16(lineNo, 4)
    End Sub

    Public Sub SetKeys(ByVal dateValue As Integer, ByVal lineNo As Short)
        Call WriteKeys(dateValue, lineNo)
    End Sub

    Public Sub SaveKeys()
        Call WriteKeys(GetRecord().GetDate(), GetRecord().GetLineNo())
    End Sub

    Public Function GetRecord() As HeaderRecord
        GetRecord = _record
    End Function

    Public Sub SetRecord(ByVal Current As HeaderRecord)

        Me._record = Current
        ' Rebinding is required, because otherwise RecordBuffer would still refer to the previous
        ' record's buffer.
        Me.RecordBuffer = _record._recordBuffer2

    End Sub

End Class
