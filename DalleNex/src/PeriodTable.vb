' Binds the period file to one PeriodRecord and keeps two keys over it. Index 0 is a 24-byte key
' of two 10-character strings and a sequence number; index 1 is the 4-byte Id. Opening works as in
' the other tables: InitializeTable, then open, then UseRecordKey fills index 0 from the record.
' GetRecord and SetRecord use the concrete PeriodRecord type, since that record implements no
' interface.
Option Strict Off
Option Explicit On

Friend NotInheritable Class PeriodTable
    Inherits TableBase

    Private _record As PeriodRecord

    '   New object constructor
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114700)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal p_strDatabasePath As String)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114700)
        InitializeTable(p_strDatabasePath, btrOpen.Normal)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114700)
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_strTableName As String, ByVal p_eTrxOpen As btrOpen)
        MyBase.New()
        If p_strTableName.Length > 0 Then
            _fileName = p_strTableName
        Else
            _fileName = ResourceStrings.Lookup(1287114700)
        End If
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()
    End Sub

    '   The table name
    Public Overrides ReadOnly Property TableName() As String
        Get

            TableName = ResourceStrings.Lookup(1287114700)

        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        ' Zap is called first for prefixed names. A fresh PeriodTable under a second looked-up
        ' name then receives the compacted rows, and CompactInto's result is returned.
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287114716))
        ReIndex = CompactInto(Me, New PeriodTable(GetFolderPath(), ResourceStrings.Lookup(1287114716), _openMode), ResourceStrings.Lookup(1287114716))
        Exit Function

    End Function

    Private Sub InitializeTable(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        _keyPrefix = ResourceStrings.Lookup(1287114666)
        _record = New PeriodRecord
        RecordBuffer = _record._recordBuffer2
        ' The & operator turns 0 into "0", so the buffer is named with the prefix plus a trailing
        ' 0. Its 24 bytes match the longer of the two key lengths.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 24)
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
            _fileName = ResourceStrings.Lookup(1287114700)
        End If

        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenWithTrx = OpenWithModeAndTransaction(p_eTrxOpen, p_eTrxID)
        UseRecordKey()
        Exit Function

    End Function

    '   Sets key values
    Public Sub SetKey(ByVal p_strAnalysisId As String, _
                   ByVal p_strRecType As String, _
                   ByVal p_iSeqno As Integer)

        SetIndex(0, 24)
        ' Key layout: the first string at bytes 0–9, the second at 10–19, and the sequence as an
        ' Int32 at 20–23, ending exactly at the 24-byte length given to SetIndex.
        KeyBuffer.WriteStringRaw(p_strAnalysisId, 0, 10)
        KeyBuffer.WriteStringRaw(p_strRecType, 10, 10)
        KeyBuffer.WriteInt32(p_iSeqno, 20)

    End Sub

    Public Sub AssignKey(ByVal p_strAnalysisId As String, _
                   ByVal p_strRecType As String, _
                   ByVal p_iSeqno As Integer)
        SetKey(p_strAnalysisId, p_strRecType, p_iSeqno)
    End Sub

    Public Sub UseRecordKey()
        ' The record keeps Sequence at byte 4 and Key and Label at 8 and 18, while the key puts
        ' Key and Label first and Sequence last, so each field is copied separately.
        SetKey(GetRecord.Key, GetRecord.Label, GetRecord.Sequence)
    End Sub

    '   Sets key values
    Public Sub SetId(ByVal p_lAnalysisId As Integer)

        ' Index 1 is only the 4-byte Id; the rest of the key buffer is not written here.
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(p_lAnalysisId, 0)

    End Sub

    Public Sub AssignId(ByVal p_lAnalysisId As Integer)
        SetId(p_lAnalysisId)
    End Sub

    Public Sub UseRecordId()
        ' Reads Id from the current record through its function form.
        SetId(GetRecord.Id)
    End Sub


    '   Returns type
    Public Function GetRecord() As PeriodRecord
        GetRecord = _record
    End Function

    '   Sets type
    Public Sub SetRecord(ByVal p_VirtualRecord As PeriodRecord)
        _record = p_VirtualRecord
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
