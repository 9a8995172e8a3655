''' <summary>
''' Record of the batch line file (IMTW242).
''' </summary>
Friend NotInheritable Class BatchLineRecord
    Inherits RecordBase
    Implements IMTW242Record

    Public Sub New()
        ' The 22-byte buffer is filled end to end by the four properties: batch number at bytes
        ' 0-3, batch date at 4-7, sales person code at 8-11 and customer code at 12-21.
        oBuf = New RecordBuffer(StringLookup.GetString(1401996942), 22)
    End Sub

    Public Property lBatch() As Integer Implements IMTW242Record.lBatch
        Get
            Return oBuf.GetInteger(0)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 0)
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements IMTW242Record.dBatchDate
        Get
            Return oBuf.GetInteger(4)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' The interface exposes this as SalesPersonCode. SetKeyFromRecord reads it under that name, so
    ''' the four bytes at offset 8 become the first field of key 0.
    ''' </summary>
    Public Property sSlsp() As String Implements IMTW242Record.SalesPersonCode
        Get
            Return oBuf.GetString(8, 4)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 8, 4)
        End Set
    End Property

    Public Property sCustCode() As String Implements IMTW242Record.sCustCode
        Get
            Return oBuf.GetString(12, 10)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 12, 10)
        End Set
    End Property

    ''' <summary>
    ''' The clone is built with its own RecordBuffer from New and the bytes are copied into it.
    ''' Writing to the clone therefore goes to a different buffer object from the one a table holds
    ''' through bsRecordBase.
    ''' </summary>
    Public Function Clone() As IMTW242Record Implements IMTW242Record.Clone
        Dim oClone As New BatchLineRecord
        oClone.oBuf.CopyFrom(oBuf)
        Clone = oClone
    End Function

    Public Function RecordLength() As Integer
        Return oBuf.GetLength()
    End Function

End Class

''' <summary>
''' Table class for the batch line file (IMTW242).
''' </summary>
Friend NotInheritable Class BatchLineTable
    Inherits TableBase

#Region "Private Members"
    ''' <summary>
    ''' Holds the current record. Initialise replaces it and SetRecord swaps it, and each time
    ''' bsRecordBase is pointed at its buffer so the base class reads and writes through this
    ''' record.
    ''' </summary>
    Private moRecord As BatchLineRecord
#End Region

#Region "Initialize and finalize"
    ''' <summary>
    ''' Unlike the other constructors, this one neither calls OpenFile nor builds a key. It only
    ''' sets the names, the buffers and an empty database path.
    ''' </summary>
    Public Sub New()
        sFileName = StringLookup.GetString(1401996958)
        Call Initialise(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal ClientDBPath As String)
        sFileName = StringLookup.GetString(1401996958)
        Call Initialise(ClientDBPath, btrOpen.Normal)
        ' OpenFile runs first. SetKeyFromRecord then fills the key buffer from the record that
        ' Initialise has just created.
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        sFileName = StringLookup.GetString(1401996958)
        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen)
        ' An empty FileName falls back to the default looked-up name. FileName must not be
        ' Nothing, because .Length is read on it.
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401996958)
        End If

        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return StringLookup.GetString(1401996958)
        End Get
    End Property

    ''' <summary>
    ''' This method re-indexes a given table in a target location with the new index.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' If the file is a temp file then it is best idea to zap the records otherwise while moving
        'we will eventualy reach maximum file record count.
        If sFileName.StartsWith(StringLookup.GetString(1402005094)) Then Call Zap()

        ' The same looked-up string serves three roles here: the index deleted, the file name of
        ' the target BatchLineTable, and the name passed to MoveRecords. ReIndex returns whatever
        ' MoveRecords reports.
        Call DeleteIndex(StringLookup.GetString(1401996975)) 'delete the current index.
        'recreate the index.
        ReIndex = MoveRecords(Me, New BatchLineTable(GetDBPath(), StringLookup.GetString(1401996975), geOpenMode), StringLookup.GetString(1401996975))
    End Function

    Private Sub Initialise(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        FILE_NAME = StringLookup.GetString(1401996990)
        moRecord = New BatchLineRecord
        bsRecordBase = moRecord.oBuf
        ' The key buffer is named FILE_NAME followed by "0" and is 20 bytes long, the length that
        ' SetKeyFields passes to SetKeyInfo.
        m_recDataBuffer = New RecordBuffer(FILE_NAME & CStr(0), 20)
        SetDBPath(ClientDBPath)
        geOpenMode = OpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        ' The looked-up suffix is appended only when it is missing, so a path given with or
        ' without it ends up in the same form.
        If Not ClientDBPath.EndsWith(StringLookup.GetString(1402005009)) Then
            ClientDBPath &= StringLookup.GetString(1402005009)
        End If
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401996958)
        End If
        Call Initialise(ClientDBPath, OpenMode)
        ' The result of OpenFile is returned, but SetKeyFromRecord still runs afterwards whether
        ' or not the open succeeded.
        OpenWithTransaction = OpenFile(OpenMode, TrxID)
        Call SetKeyFromRecord()
    End Function

#End Region

#Region "Key Methods"

    Public Sub SetKeyFields(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
        ' Key 0 orders its fields differently from the record. Sales person goes to key bytes 0-3,
        ' customer code to 4-13 and batch date to 16-19, and bytes 14 and 15 are left as they are.
        ' The 20 passed here covers 0 through 19.
        SetKeyInfo(0, 20)
        m_recDataBuffer.SetString(sSlsp, 0, 4)
        m_recDataBuffer.SetString(sCustCode, 4, 10)
        m_recDataBuffer.SetValue(dBatchDate, 16)
    End Sub

    Public Sub SetKeyFieldsAlias(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
        SetKeyFields(sSlsp, sCustCode, dBatchDate)
    End Sub

    Public Sub SetKeyFromRecord()
        ' The three key fields are read from the current record. Calling this after SetRecord or
        ' after a field change rebuilds key 0 to match.
        SetKeyFields(GetRecord().SalesPersonCode, GetRecord().sCustCode, GetRecord().dBatchDate)
    End Sub

    Public Function GetRecord() As IMTW242Record
        GetRecord = moRecord
    End Function

    Public Sub SetRecord(ByVal Record As IMTW242Record)
        ' CType throws InvalidCastException for any IMTW242Record that is not a BatchLineRecord.
        ' Rebinding bsRecordBase makes the base class use the new record's buffer from now on.
        moRecord = CType(Record, BatchLineRecord)
        bsRecordBase = moRecord.oBuf
    End Sub

#End Region

End Class
