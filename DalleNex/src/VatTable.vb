''' <summary>
''' Opens and keys the table file whose records are VatRecord entries, handed out as IMTARVATRecord.
''' Init creates the record, binds RecordBuffer to its buffer and builds a 4-byte key buffer. The
''' constructors that open the table, and OpenTransaction, then write key index 0 from the record's
''' lUniqueID. SetRecord swaps the record and rebinds the buffer, and ReIndex compacts the file into
''' a freshly created copy.
''' </summary>
Friend NotInheritable Class VatTable
    Inherits TableBase

    Private _record As VatRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124149)
        ' Only the buffers are prepared here, and the table stays unopened until an open such as
        ' OpenTransaction.
        Call Init(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal FileName As String)
        _fileName = ResourceStrings.Lookup(1287124149)
        Call Init(FileName, DalleNex.btrOpen.Normal)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal intOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287124149)
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen)
        ' A non-empty strUniqueFilename overrides the default name, as ReIndex does for its
        ' target.
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287124149)
        End If
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124149)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the file name starts with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If
        ' The file is created before the target table is constructed, since that constructor opens
        ' it straight away.
        Call CreateFile(ResourceStrings.Lookup(1287124101))
        ReIndex = CompactInto(Me, New VatTable(GetFolderPath(), ResourceStrings.Lookup(1287124101), _openMode), ResourceStrings.Lookup(1287124101))
    End Function

    Private Sub Init(ByVal strFile As String, ByVal intOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124115)
        _record = New VatRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The 4 bytes hold key index 0, a single Int32 taken from offset 0 of VatRecord.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        Call SetFolderPath(strFile)
        _openMode = intOpenMode
    End Sub

    Friend Function OpenTransaction(ByVal strFile As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended only when missing, compared case-sensitively.
        If strFile.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then strFile = strFile & ResourceStrings.Lookup(1287122108)
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287124149)
        End If
        ' Init replaces _record, so any record set earlier is dropped.
        Call Init(strFile, intOpenMode)
        OpenTransaction = OpenWithModeAndTransaction(intOpenMode, TrxID)
        ' SaveKey is called whatever value the open returned.
        Call Me.SaveKey()
    End Function

    Public Sub WriteKey(ByVal lUniqueID As Integer)
        Call SetIndex(0, 4)
        KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub

    Public Sub SetKey(ByVal lUniqueID As Integer)
        Call WriteKey(lUniqueID)
    End Sub

    Public Sub SaveKey()
        Call WriteKey(GetRecord().lUniqueID)
    End Sub

    ''' <summary>Represents a Business Object containing the record data with business properties.</summary>
    Public Function GetRecord() As DalleNex.IMTARVATRecord
        GetRecord = _record
    End Function

    Public Sub SetRecord(ByVal Current As DalleNex.IMTARVATRecord)

        ' CType throws InvalidCastException for an IMTARVATRecord that is not a VatRecord, and the
        ' concrete type is needed to reach _recordBuffer2.
        Me._record = CType(Current, VatRecord)
        Me.RecordBuffer = _record._recordBuffer2

    End Sub

End Class
