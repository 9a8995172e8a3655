' Binds the source reference file to one ReconciliationRecord and provides two keys. Index 0 takes
' 10 bytes (a 2-character source and an 8-character reference), and index 1 takes 14 bytes, adding
' an Int16 line number. As in the other tables, InitializeTable builds the record and key buffer,
' the file is opened, and UseRecordKey loads index 0 from the record. UseRecordKeyWithLine must be
' called to switch to index 1. ReIndex rebuilds through a second SourceReferenceTable.
Option Strict Off
Option Explicit On

Friend NotInheritable Class SourceReferenceTable
    Inherits TableBase

    Private _record As ReconciliationRecord

    '   New object constructor
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287125592)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal p_strDatabasePath As String)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287125592)
        InitializeTable(p_strDatabasePath, btrOpen.Normal)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287125592)
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_strTableName As String, ByVal p_eTrxOpen As btrOpen)
        MyBase.New()
        If p_strTableName.Length > 0 Then
            _fileName = p_strTableName
        Else
            _fileName = ResourceStrings.Lookup(1287125592)
        End If
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()
    End Sub

    '   The table name
    Public Overrides ReadOnly Property TableName() As String
        Get

            TableName = ResourceStrings.Lookup(1287125592)

        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        ' Zap is called first when the name starts with a looked-up prefix. CreateFile then
        ' prepares a second file name, and a new instance opened on it in the same folder and mode
        ' receives the compacted rows.
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287125547))
        ReIndex = CompactInto(Me, New SourceReferenceTable(GetFolderPath(), ResourceStrings.Lookup(1287125547), _openMode), ResourceStrings.Lookup(1287125547))
        Exit Function

    End Function
    Private Sub InitializeTable(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        _keyPrefix = ResourceStrings.Lookup(1287125560)
        _record = New ReconciliationRecord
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
            _fileName = ResourceStrings.Lookup(1287125592)
        End If

        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        ' Returns the open result, but UseRecordKey runs afterwards either way.
        OpenWithTrx = OpenWithModeAndTransaction(p_eTrxOpen, p_eTrxID)
        UseRecordKey()
        Exit Function

    End Function


    '   Sets key values
    Public Sub SetKey(ByVal p_sSource As String, _
                  ByVal p_sRefCode As String)

        SetIndex(0, 10)
        ' The source fills key bytes 0–1 and the reference bytes 2–9, so together the two strings
        ' use the full 10 bytes.
        KeyBuffer.WriteStringRaw(p_sSource, 0, 2)
        KeyBuffer.WriteStringRaw(p_sRefCode, 2, 8)

    End Sub

    Public Sub AssignKey(ByVal p_sSource As String, _
                  ByVal p_sRefCode As String)
        SetKey(p_sSource, p_sRefCode)
    End Sub

    Public Sub UseRecordKey()
        SetKey(GetRecord.sSource, GetRecord.sRefCode)
    End Sub

    '   Sets key values
    Public Sub SetKeyWithLine(ByVal p_sSource As String, _
                  ByVal p_sRefCode As String, _
                  ByVal p_iLine As Short)

        ' Index 1 repeats the index 0 layout and adds the line number as an Int16 at bytes 12–13.
        ' Bytes 10–11 are not written here and keep whatever the key buffer held.
        SetIndex(1, 14)
        KeyBuffer.WriteStringRaw(p_sSource, 0, 2)
        KeyBuffer.WriteStringRaw(p_sRefCode, 2, 8)
        KeyBuffer.WriteInt16(p_iLine, 12)

    End Sub

    Public Sub AssignKeyWithLine(ByVal p_sSource As String, _
                  ByVal p_sRefCode As String, _
                  ByVal p_iLine As Short)
        SetKeyWithLine(p_sSource, p_sRefCode, p_iLine)
    End Sub

    Public Sub UseRecordKeyWithLine()
        ' All three values come from the current record, so set sSource, sRefCode and iLine on
        ' GetRecord first.
        SetKeyWithLine(GetRecord.sSource, GetRecord.sRefCode, GetRecord.iLine)
    End Sub


    '   Returns type
    Public Function GetRecord() As IMTARECRecord
        GetRecord = _record
    End Function

    '   Sets type
    Public Sub SetRecord(ByVal p_VirtualRecord As IMTARECRecord)
        ' The IMTARECRecord value is converted to the field's type, ReconciliationRecord, under
        ' Option Strict Off, and RecordBuffer then follows the new record's buffer.
        _record = p_VirtualRecord
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
