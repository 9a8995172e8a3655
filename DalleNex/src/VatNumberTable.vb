''' <summary>
''' Table class for the VAT number file (IMTW036).
''' </summary>
Friend NotInheritable Class VatNumberTable
    Inherits TableBase

#Region "Private Members"
    ''' <summary>
    ''' Holds the current record. Initialise and SetRecord repoint bsRecordBase at its buffer, so
    ''' base-class reads and writes land here.
    ''' </summary>
    Private moRecord As VatNumberRecord
#End Region

#Region "Initialize and finalize"
    ''' <summary>
    ''' Only names, buffers and an empty path are set. No file is opened and no key is built.
    ''' </summary>
    Public Sub New()
        sFileName = StringLookup.GetString(1401997022)
        Call Initialise(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal ClientDBPath As String)
        sFileName = StringLookup.GetString(1401997022)
        Call Initialise(ClientDBPath, btrOpen.Normal)
        ' The file is opened before the key. The full key 0 is then built from the newly created
        ' record.
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        sFileName = StringLookup.GetString(1401997022)
        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen)
        ' An empty FileName falls back to the default looked-up name. A Nothing FileName throws on
        ' .Length.
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401997022)
        End If

        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return StringLookup.GetString(1401997022)
        End Get
    End Property

    ''' <summary>
    ''' This method re-indexes a given table in a target location with the new index.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' If the file is a temp file then it is best idea to zap the records otherwise while moving
        'we will eventualy reach maximum file record count.
        If sFileName.StartsWith(StringLookup.GetString(1402005094)) Then Call Zap()

        ' One looked-up string is used as the index to delete, as the file name of the target
        ' VatNumberTable and as the name for MoveRecords. Its result is returned directly.
        Call DeleteIndex(StringLookup.GetString(1401997039)) 'delete the current index.
        'recreate the index.
        Return MoveRecords(Me, New VatNumberTable(GetDBPath(), StringLookup.GetString(1401997039), geOpenMode), StringLookup.GetString(1401997039))
    End Function

    Private Sub Initialise(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        FILE_NAME = StringLookup.GetString(1401997054)
        moRecord = New VatNumberRecord
        bsRecordBase = moRecord.oBuf
        ' The 34-byte key buffer matches the full key exactly, so the longer of the two keys fills
        ' it completely.
        m_recDataBuffer = New RecordBuffer(FILE_NAME & CStr(0), 34)
        SetDBPath(ClientDBPath)
        geOpenMode = OpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        ' The looked-up suffix is appended only when the path does not already end with it.
        If Not ClientDBPath.EndsWith(StringLookup.GetString(1402005009)) Then
            ClientDBPath &= StringLookup.GetString(1402005009)
        End If
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401997022)
        End If
        Call Initialise(ClientDBPath, OpenMode)
        ' OpenFile's result is returned, and the full key is rebuilt from the record regardless of
        ' that result.
        OpenWithTransaction = OpenFile(OpenMode, TrxID)
        Call SetKeyFromRecord()
    End Function

#End Region

#Region "Key Methods"

    Public Sub SetFullKey(ByVal sCode As String, ByVal sCountry As String, ByVal sVATNum As String, ByVal sIndicator As String)
        ' Key 0 is 34 bytes: code 0-9, country 10-12, VAT number 13-32 and indicator 33, that is
        ' 10 + 3 + 20 + 1.
        SetKeyInfo(0, 34)
        m_recDataBuffer.SetString(sCode, 0, 10)
        m_recDataBuffer.SetString(sCountry, 10, 3)
        m_recDataBuffer.SetString(sVATNum, 13, 20)
        m_recDataBuffer.SetString(sIndicator, 33, 1)
    End Sub

    Public Sub SetFullKeyAlias(ByVal sCode As String, ByVal sCountry As String, ByVal sVATNum As String, ByVal sIndicator As String)
        SetFullKey(sCode, sCountry, sVATNum, sIndicator)
    End Sub

    Public Sub SetKeyFromRecord()
        ' All four key 0 fields are read from the current record. This is the key the opening
        ' constructors leave active.
        SetFullKey(GetRecord().sCode, GetRecord().sCountry, GetRecord().sVATNum, GetRecord().sIndicator)
    End Sub

    Public Sub SetCountryKey(ByVal sCountry As String, ByVal sVATNum As String)
        ' Key 1 is 23 bytes: country at 0-2, then VAT number at 3-22. It writes from offset 0 of
        ' the same buffer as key 0, so it replaces the start of any full key set before.
        SetKeyInfo(1, 23)
        m_recDataBuffer.SetString(sCountry, 0, 3)
        m_recDataBuffer.SetString(sVATNum, 3, 20)
    End Sub

    Public Sub SetCountryKeyAlias(ByVal sCountry As String, ByVal sVATNum As String)
        SetCountryKey(sCountry, sVATNum)
    End Sub

    Public Sub SetCountryKeyFromRecord()
        SetCountryKey(GetRecord().sCountry, GetRecord().sVATNum)
    End Sub

    Public Function GetRecord() As IMTW036Record
        GetRecord = moRecord
    End Function

    Public Sub SetRecord(ByVal Record As IMTW036Record)
        ' CType throws InvalidCastException unless the record is a VatNumberRecord. bsRecordBase
        ' is repointed so the base class uses the new buffer.
        moRecord = CType(Record, VatNumberRecord)
        bsRecordBase = moRecord.oBuf
    End Sub

#End Region

End Class
