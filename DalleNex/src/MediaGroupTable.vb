' Binds the media group file to one MediaGroupRecord and offers two keys: index 0 is the 10-byte
' group, and index 1 is a 20-byte summary-then-group pair. Constructors and OpenWithTrx run
' InitializeTable, open the file and load index 0 from the record. The summary key is set only
' when a caller asks for it through SetSummaryKey, AssignSummaryKey or UseSummaryKey. ReIndex
' compacts into a second MediaGroupTable opened under another name in the same folder.
Option Strict Off
Option Explicit On

Friend NotInheritable Class MediaGroupTable
    Inherits TableBase

    Private _record As MediaGroupRecord

    '   New object constructor
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119009)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal p_strDatabasePath As String)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119009)
        InitializeTable(p_strDatabasePath, btrOpen.Normal)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119009)
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_strTableName As String, ByVal p_eTrxOpen As btrOpen)
        MyBase.New()
        If p_strTableName.Length > 0 Then
            _fileName = p_strTableName
        Else
            _fileName = ResourceStrings.Lookup(1287119009)
        End If
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()
    End Sub

    '   The table name
    Public Overrides ReadOnly Property TableName() As String
        Get

            TableName = ResourceStrings.Lookup(1287119009)

        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        ' Zap is called first for a file name with the looked-up prefix. The rows then go into a
        ' new table opened with the same mode under a second looked-up name, and CompactInto's
        ' result is returned.
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287119025))
        ReIndex = CompactInto(Me, New MediaGroupTable(GetFolderPath(), ResourceStrings.Lookup(1287119025), _openMode), ResourceStrings.Lookup(1287119025))
        Exit Function

    End Function
    Private Sub InitializeTable(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        ' OpenWithTrx calls this again, so each reopen starts from a fresh empty MediaGroupRecord
        ' and a new key buffer.
        _keyPrefix = ResourceStrings.Lookup(1287118991)
        _record = New MediaGroupRecord
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 10)
        SetFolderPath(p_strDatabasePath)
        _openMode = p_eTrxOpen

    End Sub

    Friend Function OpenWithTrx(ByVal p_strDatabasePath As String, _
                                  ByVal p_strTableName As String, _
                                  ByVal p_eTrxOpen As btrOpen, _
                                  ByVal p_eTrxID As TransactionIds) _
                                  As Boolean

        If Not p_strDatabasePath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            p_strDatabasePath = p_strDatabasePath & ResourceStrings.Lookup(1287122108)
        End If
        If p_strTableName.Length > 0 Then
            _fileName = p_strTableName
        Else
            _fileName = ResourceStrings.Lookup(1287119009)
        End If

        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenWithTrx = OpenWithModeAndTransaction(p_eTrxOpen, p_eTrxID)
        UseRecordKey()
        Exit Function

    End Function

    '   Sets key values
    Public Sub SetKey(ByVal p_sGroup As String)

        ' SetIndex comes first, so the group bytes are written for index 0 with a 10-byte key
        ' length.
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(p_sGroup, 0, 10)

    End Sub

    Public Sub AssignKey(ByVal p_sGroup As String)
        SetKey(p_sGroup)
    End Sub

    Public Sub UseRecordKey()
        SetKey(GetRecord.sGroup)
    End Sub


    '   Sets key values
    Public Sub SetSummaryKey(ByVal p_sSummary As String, _
                   ByVal p_sGroup As String)

        ' Index 1 orders by summary first: summary fills key bytes 0–9 and group bytes 10–19, 20
        ' bytes in all.
        SetIndex(1, 20)
        KeyBuffer.WriteStringRaw(p_sSummary, 0, 10)
        KeyBuffer.WriteStringRaw(p_sGroup, 10, 10)

    End Sub

    Public Sub AssignSummaryKey(ByVal p_sSummary As String, _
                   ByVal p_sGroup As String)
        SetSummaryKey(p_sSummary, p_sGroup)
    End Sub

    Public Sub UseSummaryKey()
        ' Both values come from the current record, so set sSummary and sGroup on GetRecord before
        ' calling.
        SetSummaryKey(GetRecord.sSummary, GetRecord.sGroup)
    End Sub


    '   Returns type
    Public Function GetRecord() As IMTAMGRPRecord
        GetRecord = _record
    End Function

    '   Sets type
    Public Sub SetRecord(ByVal p_VirtualRecord As IMTAMGRPRecord)
        ' The interface value is converted to MediaGroupRecord under Option Strict Off; another
        ' implementation of IMTAMGRPRecord throws InvalidCastException.
        _record = p_VirtualRecord
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
