''' <summary>
''' Opens and keys the table file whose records are ArchiveCalendarRecord entries, handed to callers
''' as IMTARCALRecord. Init creates the record, binds RecordBuffer to its buffer and builds an
''' 8-byte key buffer. The constructors that open the table, and OpenTransaction, then build key
''' index 0 from the record's lUniqueID and dPostDate. SetRecord swaps in another record and rebinds
''' the buffer, and ReIndex compacts the file into a newly created copy.
''' </summary>
Friend NotInheritable Class CalendarTable
    Inherits TableBase

    Private _record As ArchiveCalendarRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287125269)
        ' The record and key buffers are set up, but the table is not opened.
        Call Init(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal FileName As String)
        _fileName = ResourceStrings.Lookup(1287125269)
        Call Init(FileName, DalleNex.btrOpen.Normal)
        Call Me.OpenTable()
        Call Me.SaveKeys()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal intOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287125269)
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKeys()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen)
        ' A non-empty name overrides the default file name, as ReIndex does for its target.
        ' Nothing here throws at .Length.
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125269)
        End If
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveKeys()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287125269)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only for file names that begin with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If
        ' This call precedes construction of the target, because the target's constructor opens
        ' the file immediately.
        Call CreateFile(ResourceStrings.Lookup(1287125733))
        Return CompactInto(Me, New CalendarTable(GetFolderPath(), ResourceStrings.Lookup(1287125733), _openMode), ResourceStrings.Lookup(1287125733))
    End Function

    Private Sub Init(ByVal strFile As String, ByVal intOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287125747)
        _record = New ArchiveCalendarRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The 8 bytes hold key index 0, which is two Int32 values.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & 0, 8)
        Call SetFolderPath(strFile)
        _openMode = intOpenMode
    End Sub

    Friend Function OpenTransaction(ByVal strFile As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is added only when absent, using a case-sensitive EndsWith.
        If strFile.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then strFile = strFile & ResourceStrings.Lookup(1287122108)
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125269)
        End If
        Call Init(strFile, intOpenMode)
        OpenTransaction = OpenWithModeAndTransaction(intOpenMode, TrxID)
        ' SaveKeys is called whatever the open returned, and it uses the new record created by
        ' Init.
        Call Me.SaveKeys()

    End Function

    ''' <summary>
    ''' For example, WriteKeys(15, 300) puts 15 in bytes 0–3 and 300 in bytes 4–7 of index 0's key.
    ''' </summary>
    Public Sub WriteKeys(ByVal lUniqueID As Integer, ByVal dPostDate As Integer)
        Call SetIndex(0, 8)
        KeyBuffer.WriteInt32(lUniqueID, 0)
        KeyBuffer.WriteInt32(dPostDate, 4)
    End Sub

    Public Sub SetKeys(ByVal lUniqueID As Integer, ByVal dPostDate As Integer)
        Call WriteKeys(lUniqueID, dPostDate)
    End Sub

    Public Sub SaveKeys()
        Call WriteKeys(GetRecord().lUniqueID, GetRecord().dPostDate)
    End Sub


    ''' <summary>Represents a Business Object containing the record data with business properties.</summary>
    Public Function GetRecord() As DalleNex.IMTARCALRecord
        GetRecord = _record
    End Function

    Public Sub SetRecord(ByVal Current As DalleNex.IMTARCALRecord)

        ' CType throws InvalidCastException when Current implements IMTARCALRecord but is not an
        ' ArchiveCalendarRecord. The concrete type is needed to reach _recordBuffer2.
        Me._record = CType(Current, ArchiveCalendarRecord)
        Me.RecordBuffer = _record._recordBuffer2

    End Sub

End Class
