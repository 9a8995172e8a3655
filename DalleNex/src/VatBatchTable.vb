''' <summary>
''' Gives keyed access to the VAT batch file, with the table's one VatBatchRecord buffer bound as
''' the base class's RecordBuffer. Opening through a path constructor or OpenForTransaction rebuilds
''' the buffers, opens the file and keys on the current record's batch number. Two indexes exist:
''' batch number alone, and VAT number followed by batch date.
''' </summary>
Friend NotInheritable Class VatBatchTable
    Inherits TableBase

    Private _record As VatBatchRecord

#Region " Constructors "

    ''' <summary>
    ''' Prepares buffers without opening the file or setting a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287113264)
        InitialiseBuffers(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        _fileName = ResourceStrings.Lookup(1287113264)
        InitialiseBuffers(path, btrOpen.Normal)
        OpenTable()
        FindCurrentBatch()
    End Sub

    Public Sub New(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287113264)
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentBatch()
    End Sub

    Public Sub New(ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen)
        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113264)
        End If
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentBatch()
    End Sub

#End Region

#Region " Public Overrides "

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287113264)
        End Get
    End Property

    ''' <summary>
    ''' Zap happens only when the file name starts with a fixed prefix. The target file is created
    ''' before the second table is constructed, because that constructor opens it; CompactInto's
    ''' result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287113216))
        ReIndex = CompactInto(Me, New VatBatchTable(GetFolderPath(), ResourceStrings.Lookup(1287113216), _openMode), ResourceStrings.Lookup(1287113216))
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Starts a fresh record on each call and binds RecordBuffer to it; the key buffer starts at 4
    ''' bytes, the batch-number key length.
    ''' </summary>
    Private Sub InitialiseBuffers(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113246)
        _record = New VatBatchRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        SetFolderPath(path)
        _openMode = btrOpenMode
    End Sub

#End Region

#Region " Public Overloads "

    ''' <summary>
    ''' Appends the missing delimiter, which the constructors never do, and uses the default file
    ''' name when tableFileName is empty. The open result is returned, and the batch key is set even
    ''' on failure.
    ''' </summary>
    Friend Function OpenForTransaction( _
            ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen, ByVal eTrxIDs As TransactionIds) As Boolean

        ' Append file delimiter to path if omitted.
        If (Not path.EndsWith(ResourceStrings.Lookup(1287122108))) Then
            path = path & ResourceStrings.Lookup(1287122108)
        End If

        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113264)
        End If

        InitialiseBuffers(path, btrOpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(btrOpenMode, eTrxIDs)
        FindCurrentBatch()
    End Function

#End Region

#Region " Primary Key Collection Methods "

    Public Sub SetBatchKey(ByVal p1 As Int32)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindByBatch(ByVal p1 As Int32)
        SetBatchKey(p1)
    End Sub

    Public Sub FindCurrentBatch()
        SetBatchKey(CurrentRecord.lBatch)
    End Sub

    ''' <summary>
    ''' Index 1 is 20 bytes and has the same layout as record bytes 0–19: the 16-character VAT
    ''' number, then the batch date as an Int32 at offset 16.
    ''' </summary>
    Public Sub SetVatNoDateKey(ByVal p1 As String, ByVal p2 As Int32)
        SetIndex(1, 20)
        KeyBuffer.WriteStringRaw(p1, 0, 16)
        KeyBuffer.WriteInt32(p2, 16)
    End Sub

    Public Sub FindByVatNoDate(ByVal p1 As String, ByVal p2 As Int32)
        SetVatNoDateKey(p1, p2)
    End Sub

    Public Sub FindCurrentVatNoDate()
        SetVatNoDateKey(CurrentRecord.sVATNo, CurrentRecord.dBatchDate)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTWRCSLRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' The cast throws for any IMTWRCSLRecord that is not a VatBatchRecord; rebinding RecordBuffer
    ''' points later base-class I/O at the new record.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal record As IMTWRCSLRecord)
        _record = DirectCast(record, VatBatchRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
