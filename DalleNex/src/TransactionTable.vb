''' <summary>
''' Opens and keys the table file whose records are TrnRecord entries, handed out as IMTARTRNRecord.
''' Init creates the record, binds RecordBuffer to its buffer and builds a 6-byte key buffer. Key
''' index 0 combines lUniqueID and iLine, and the constructors that open the table, and
''' OpenTransaction, fill it from the current record. SetRecord swaps the record and rebinds the
''' buffer, and ReIndex compacts into a fresh copy.
''' </summary>
Friend NotInheritable Class TransactionTable
    Inherits TableBase

    Private _record As TrnRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124201)
        ' The table is not opened here, and only the buffers and an empty folder path are set.
        Call Init(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal FileName As String)
        _fileName = ResourceStrings.Lookup(1287124201)
        Call Init(FileName, DalleNex.btrOpen.Normal)
        Call Me.OpenTable()
        Call Me.SaveKeys()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal intOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287124201)
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKeys()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen)
        ' A non-empty name overrides the default, which is how ReIndex opens its target.
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287124201)
        End If
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKeys()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124201)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only for file names with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If
        ' CreateFile comes before the target constructor, because that constructor opens the file
        ' immediately.
        Call CreateFile(ResourceStrings.Lookup(1287124217))
        Return CompactInto(Me, New TransactionTable(GetFolderPath(), ResourceStrings.Lookup(1287124217), _openMode), ResourceStrings.Lookup(1287124217))
    End Function

    Private Sub Init(ByVal strFile As String, ByVal intOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124183)
        _record = New TrnRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The 6 bytes hold key index 0: an Int32 followed by an Int16.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & 0, 6)
        Call SetFolderPath(strFile)
        _openMode = intOpenMode
    End Sub

    Friend Function OpenTransaction(ByVal strFile As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended unless strFile already ends with it (a case-sensitive check).
        If strFile.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then strFile = strFile & ResourceStrings.Lookup(1287122108)
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287124201)
        End If
        Call Init(strFile, intOpenMode)
        OpenTransaction = OpenWithModeAndTransaction(intOpenMode, TrxID)
        ' This runs whatever value the open returned, using the new record created by Init.
        Call Me.SaveKeys()
    End Function

    Public Sub WriteKeys(ByVal lUniqueID As Integer, ByVal iLine As Short)
        ' For example, WriteKeys(7, 3) puts 7 in bytes 0–3 and 3 in bytes 4–5. These mirror
        ' TrnRecord's own offsets for lUniqueID and iLine.
        Call SetIndex(0, 6)
        KeyBuffer.WriteInt32(lUniqueID, 0)
        KeyBuffer.WriteInt16(iLine, 4)
    End Sub

    Public Sub SetKeys(ByVal lUniqueID As Integer, ByVal iLine As Short)
        Call WriteKeys(lUniqueID, iLine)
    End Sub

    Public Sub SaveKeys()
        Call WriteKeys(GetRecord().lUniqueID, GetRecord().iLine)
    End Sub

    ''' <summary>Represents a Business Object containing the record data with business properties.</summary>
    Public Function GetRecord() As DalleNex.IMTARTRNRecord
        GetRecord = _record
    End Function

    Public Sub SetRecord(ByVal Current As DalleNex.IMTARTRNRecord)

        ' CType throws InvalidCastException for an IMTARTRNRecord that is not a TrnRecord, and the
        ' concrete type is needed for _recordBuffer2.
        Me._record = CType(Current, TrnRecord)
        Me.RecordBuffer = _record._recordBuffer2

    End Sub

End Class
