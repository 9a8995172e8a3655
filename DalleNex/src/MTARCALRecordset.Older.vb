''' <summary>
''' Record of the posting calendar file (IMTARCAL).
''' </summary>
Friend NotInheritable Class CalendarRecord
    Inherits RecordBase
    Implements IMTARCALRecord

    Public Sub New()
        ' The record buffer is 28 bytes, but only the first 8 are exposed here: unique ID at bytes
        ' 0-3 and posting date at 4-7.
        oBuf = New RecordBuffer(StringLookup.GetString(1402008553), 28)
    End Sub

    Public Property lUniqueID() As Integer Implements IMTARCALRecord.lUniqueID
        Get
            Return oBuf.GetInteger(0)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 0)
        End Set
    End Property

    Public Property dPostDate() As Integer Implements IMTARCALRecord.dPostDate
        Get
            Return oBuf.GetInteger(4)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' The new CalendarRecord brings its own buffer, and this record's bytes are copied into it.
    ''' The clone and the table's record are separate buffer objects.
    ''' </summary>
    Public Function Clone() As IMTARCALRecord Implements IMTARCALRecord.Clone
        Dim oClone As New CalendarRecord
        oClone.oBuf.CopyFrom(oBuf)
        Clone = oClone
    End Function

    Public Function RecordLength() As Integer
        Return oBuf.GetLength()
    End Function

End Class

''' <summary>
''' Table class for the posting calendar file (IMTARCAL).
''' </summary>
Friend NotInheritable Class CalendarTable
    Inherits TableBase

#Region "Private Members"
    ''' <summary>
    ''' Holds the current record. Initialise and SetRecord both point bsRecordBase at its buffer so
    ''' the base class works on it.
    ''' </summary>
    Private moRecord As CalendarRecord
#End Region

#Region "Initialize and finalize"
    ''' <summary>
    ''' This constructor prepares names and buffers with an empty path, but does not open the file
    ''' or build a key.
    ''' </summary>
    Public Sub New()
        sFileName = StringLookup.GetString(1402008568)
        Call Initialise(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal ClientDBPath As String)
        sFileName = StringLookup.GetString(1402008568)
        Call Initialise(ClientDBPath, btrOpen.Normal)
        ' The file is opened before the key. SetKeyFromRecord then copies the new record's ID and
        ' date into the key buffer.
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        sFileName = StringLookup.GetString(1402008568)
        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen)
        ' An empty FileName means the default looked-up name is used. FileName itself must not be
        ' Nothing.
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1402008568)
        End If

        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return StringLookup.GetString(1402008568)
        End Get
    End Property

    ''' <summary>
    ''' This method re-indexes a given table in a target location with the new index.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' If the file is a temp file then it is best idea to zap the records otherwise while moving
        'we will eventualy reach maximum file record count.
        If sFileName.StartsWith(StringLookup.GetString(1402005094)) Then Call Zap()

        ' The same looked-up string names the index to delete, the file of the target
        ' CalendarTable and the index passed to MoveRecords. ReIndex returns MoveRecords' result.
        Call DeleteIndex(StringLookup.GetString(1402008456)) 'delete the current index.
        'recreate the index.
        ReIndex = MoveRecords(Me, New CalendarTable(GetDBPath(), StringLookup.GetString(1402008456), geOpenMode), StringLookup.GetString(1402008456))
    End Function

    Private Sub Initialise(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        FILE_NAME = StringLookup.GetString(1402008478)
        moRecord = New CalendarRecord
        bsRecordBase = moRecord.oBuf
        ' The key buffer is exactly 8 bytes, the size of the one key: two four-byte integers.
        m_recDataBuffer = New RecordBuffer(FILE_NAME & CStr(0), 8)
        SetDBPath(ClientDBPath)
        geOpenMode = OpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        ' The suffix is appended only when it is absent, so repeated calls do not double it.
        If Not ClientDBPath.EndsWith(StringLookup.GetString(1402005009)) Then
            ClientDBPath &= StringLookup.GetString(1402005009)
        End If
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1402008568)
        End If
        Call Initialise(ClientDBPath, OpenMode)
        ' The return value is OpenFile's result. The key is built from the record even if that
        ' result is False.
        OpenWithTransaction = OpenFile(OpenMode, TrxID)
        Call SetKeyFromRecord()
    End Function

#End Region

#Region "Key Methods"

    Public Sub SetKeyFields(ByVal lUniqueID As Integer, ByVal dPostDate As Integer)
        ' Key 0 mirrors the record's first 8 bytes in the same order and widths: unique ID at 0-3,
        ' then posting date at 4-7. An ID of 5 with date d gives key bytes holding 5 then d.
        SetKeyInfo(0, 8)
        m_recDataBuffer.SetValue(lUniqueID, 0)
        m_recDataBuffer.SetValue(dPostDate, 4)
    End Sub

    Public Sub SetKeyFieldsAlias(ByVal lUniqueID As Integer, ByVal dPostDate As Integer)
        SetKeyFields(lUniqueID, dPostDate)
    End Sub

    Public Sub SetKeyFromRecord()
        ' Reads both key values from the current record. Call it again after SetRecord or after
        ' changing lUniqueID or dPostDate.
        SetKeyFields(GetRecord().lUniqueID, GetRecord().dPostDate)
    End Sub

    Public Function GetRecord() As IMTARCALRecord
        GetRecord = moRecord
    End Function

    Public Sub SetRecord(ByVal Record As IMTARCALRecord)
        ' CType throws InvalidCastException unless the record is a CalendarRecord. bsRecordBase is
        ' repointed to the new buffer.
        moRecord = CType(Record, CalendarRecord)
        bsRecordBase = moRecord.oBuf
    End Sub

#End Region

End Class
