' Binds the segment file, opened through TableBase, to a single AnalysisSegmentRecord whose buffer
' also serves as the table's RecordBuffer. Every opening path picks a file name and runs
' InitializeTable to build the record and a 12-byte key buffer. It then opens the file, and
' UseRecordKey copies the record's type and code into the key. Index 0 uses that 2 + 10 byte pair
' in the same order as the record's first 12 bytes. ReIndex rebuilds the file by compacting it
' into a second instance of this class.
Option Strict Off
Option Explicit On

Friend NotInheritable Class AnalysisSegmentTable
    Inherits TableBase

    Private _record As AnalysisSegmentRecord

    '   New object constructor
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119609)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal p_strDatabasePath As String)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119609)
        InitializeTable(p_strDatabasePath, btrOpen.Normal)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119609)
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_strTableName As String, ByVal p_eTrxOpen As btrOpen)
        MyBase.New()
        ' An empty name falls back to the default file name; Nothing here would throw on .Length.
        If p_strTableName.Length > 0 Then
            _fileName = p_strTableName
        Else
            _fileName = ResourceStrings.Lookup(1287119609)
        End If
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()
    End Sub

    '   The table name
    Public Overrides ReadOnly Property TableName() As String
        Get

            TableName = ResourceStrings.Lookup(1287119609)

        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        ' Zap is called first when the file name starts with a looked-up prefix. Rows then go to a
        ' new instance opened in the same folder, under a second looked-up name and with the same
        ' open mode, and CompactInto's result is returned.
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287119561))
        ReIndex = CompactInto(Me, New AnalysisSegmentTable(GetFolderPath(), ResourceStrings.Lookup(1287119561), _openMode), ResourceStrings.Lookup(1287119561))
        Exit Function

    End Function
    Private Sub InitializeTable(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        _keyPrefix = ResourceStrings.Lookup(1287119527)
        _record = New AnalysisSegmentRecord
        ' Table reads and writes now go through the record's own buffer, so edits made through
        ' GetRecord are what the table stores.
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 12)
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
            _fileName = ResourceStrings.Lookup(1287119609)
        End If

        ' InitializeTable swaps in a new empty record, dropping any record set earlier;
        ' UseRecordKey runs even when the open fails.
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenWithTrx = OpenWithModeAndTransaction(p_eTrxOpen, p_eTrxID)
        UseRecordKey()
        Exit Function

    End Function

    '   Sets key values
    Public Sub SetKey(ByVal p_sType As String, _
                   ByVal p_sCode As String)

        SetIndex(0, 12)
        KeyBuffer.WriteStringRaw(p_sType, 0, 2)
        KeyBuffer.WriteStringRaw(p_sCode, 2, 10)

    End Sub

    Public Sub AssignKey(ByVal p_sType As String, _
                    ByVal p_sCode As String)
        SetKey(p_sType, p_sCode)
    End Sub

    Public Sub UseRecordKey()
        SetKey(GetRecord.sType, GetRecord.sCode)
    End Sub


    '   Returns type
    Public Function GetRecord() As IMTANLDSRecord
        GetRecord = _record
    End Function

    '   Sets type
    Public Sub SetRecord(ByVal p_VirtualRecord As IMTANLDSRecord)
        ' With Option Strict Off the interface value is converted to AnalysisSegmentRecord here,
        ' so any other implementation throws InvalidCastException.
        _record = p_VirtualRecord
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
