''' <summary>
''' Gives keyed access to the tax tag file. The table owns one TaxTagRecord, and that record's
''' buffer is the base class's RecordBuffer. Opening through a path constructor or
''' OpenForTransaction rebuilds the buffers, opens the file and keys on the current tag code. Two
''' indexes exist: the tag code alone, and the closed date followed by the tag code.
''' </summary>
Friend NotInheritable Class TaxTagTable
    Inherits TableBase

    Private _record As TaxTagRecord

#Region " Constructors "

    ''' <summary>
    ''' Sets up buffers only; the file stays closed and no key is set.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124960)
        InitialiseBuffers(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        _fileName = ResourceStrings.Lookup(1287124960)
        InitialiseBuffers(path, btrOpen.Normal)
        OpenTable()
        FindCurrentTagCode()
    End Sub

    Public Sub New(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287124960)
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentTagCode()
    End Sub

    Public Sub New(ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen)
        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124960)
        End If
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentTagCode()
    End Sub

#End Region

#Region " Public Overrides "

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124960)
        End Get
    End Property

    ''' <summary>
    ''' Zap only when the file name starts with a fixed prefix; then the target file is created
    ''' before a table on it is opened in the same folder and mode, and CompactInto's result is
    ''' returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124979))
        ReIndex = CompactInto(Me, New TaxTagTable(GetFolderPath(), ResourceStrings.Lookup(1287124979), _openMode), ResourceStrings.Lookup(1287124979))
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Starts from an empty record each time and binds RecordBuffer to it. The key buffer begins at
    ''' 10 bytes, the length of the tag-code key.
    ''' </summary>
    Private Sub InitialiseBuffers(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124928)
        _record = New TaxTagRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 10)
        SetFolderPath(path)
        _openMode = btrOpenMode
    End Sub

#End Region

#Region " Public Overloads "

    ''' <summary>
    ''' Appends the delimiter only here, not in the constructors; an empty tableFileName means the
    ''' default file. The open result is returned, and the tag-code key is set regardless of it.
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
            _fileName = ResourceStrings.Lookup(1287124960)
        End If

        InitialiseBuffers(path, btrOpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(btrOpenMode, eTrxIDs)
        FindCurrentTagCode()
    End Function

#End Region

#Region " Primary Key Collection Methods "

    ''' <summary>
    ''' Index 0 is the 10-character tag code, matching record bytes 0–9.
    ''' </summary>
    Public Sub SetTagCodeKey(ByVal p1 As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(p1, 0, 10)
    End Sub

    Public Sub FindByTagCode(ByVal p1 As String)
        SetTagCodeKey(p1)
    End Sub

    Public Sub FindCurrentTagCode()
        SetTagCodeKey(CurrentRecord.sTagCode)
    End Sub

    ''' <summary>
    ''' Index 1 is 14 bytes: the closed date as an Int32 in bytes 0–3, then the 10-character tag
    ''' code in bytes 4–13, so tags group by closed date and then sort by code.
    ''' </summary>
    Public Sub SetClosedDateTagCodeKey(ByVal p1 As Int32, ByVal p2 As String)
        SetIndex(1, 14)
        KeyBuffer.WriteInt32(p1, 0)
        KeyBuffer.WriteStringRaw(p2, 4, 10)
    End Sub

    Public Sub FindByClosedDateTagCode(ByVal p1 As Int32, ByVal p2 As String)
        SetClosedDateTagCodeKey(p1, p2)
    End Sub

    ''' <summary>
    ''' Takes the key from record offset 84 and offset 0, which are not adjacent in the record, and
    ''' writes them side by side in the key.
    ''' </summary>
    Public Sub FindCurrentClosedDateTagCode()
        SetClosedDateTagCodeKey(CurrentRecord.dClosedDate, CurrentRecord.sTagCode)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTATAGRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' The cast throws for any IMTATAGRecord that is not a TaxTagRecord; rebinding RecordBuffer
    ''' sends later base-class I/O to the new record.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal record As IMTATAGRecord)
        _record = DirectCast(record, TaxTagRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
