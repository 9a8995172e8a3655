' Runs a table with a single five-character key, index 0, taken from the current record's sKey. As
' in the other table classes, Initialize binds RecordBuffer to a fresh record, and each
' constructor that opens the file seeds the key from that record. ReIndex copies the data into a
' newly created file under an alternate name.
#Region "MTAVER Table"
Friend NotInheritable Class VersionTable
    Inherits TableBase

    ''' <summary>
    ''' The record whose buffer the table reads and writes; it is replaced together with
    ''' RecordBuffer.
    ''' </summary>
    Private _record As VersionRecord

#Region " System-defined Constructors "
    ''' <summary>
    ''' Neither opens the file nor seeds a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287123551)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287123551)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteKeyFromRecord()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287123551)
        Initialize(folder, mode)
        OpenTable()
        WriteKeyFromRecord()
    End Sub

    ''' <summary>
    ''' An empty fileName selects the default name; Nothing throws on .Length.
    ''' </summary>
    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287123551)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteKeyFromRecord()
    End Sub
#End Region

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287123551)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only for names with the looked-up prefix. CompactInto then fills a second
    ''' VersionTable opened on the new alternate-name file, and its result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287123502))
        ReIndex = CompactInto(Me, New VersionTable(GetFolderPath(), ResourceStrings.Lookup(1287123502), _openMode), ResourceStrings.Lookup(1287123502))
    End Function

    ''' <summary>
    ''' Discards any record set through SetRecord by binding RecordBuffer to a new VersionRecord.
    ''' </summary>
    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287123519)
        _record = New VersionRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 5)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Appends the separator to folder when it is missing; the key is seeded whether or not the
    ''' open succeeds.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287123551)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteKeyFromRecord()
    End Function

    ''' <summary>
    ''' The only key, index 0: five characters at offset 0.
    ''' </summary>
    Public Sub WriteKey(ByVal key As String)
        SetIndex(0, 5)
        KeyBuffer.WriteStringRaw(key, 0, 5)
    End Sub

    Public Sub PutKey(ByVal key As String)
        WriteKey(key)
    End Sub

    Public Sub WriteKeyFromRecord()
        WriteKey(CurrentRecord().sKey)
    End Sub

    ''' <summary>
    ''' Returns the live record, not a copy.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTAVERRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' Throws InvalidCastException unless the argument is a VersionRecord.
    ''' </summary>
    Public Sub SetRecord(ByVal record As DalleNex.IMTAVERRecord)
        _record = CType(record, VersionRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
#End Region
