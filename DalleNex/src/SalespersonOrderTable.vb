' Binds the salesperson order file to one SalespersonOrderRecord, whose 8 bytes are also the only
' key: a 3-character salesperson code and an Int32 order number. Constructors and OpenWithTrx
' build the record and key buffer in InitializeTable and open the file. UseRecordKey then copies
' the record's two fields into the key. ReIndex compacts the file into another instance of this
' class under a second looked-up name.
Option Strict Off
Option Explicit On

Friend NotInheritable Class SalespersonOrderTable
    Inherits TableBase

    Private _record As SalespersonOrderRecord

    '   New object constructor
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287112731)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal p_strDatabasePath As String)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287112731)
        InitializeTable(p_strDatabasePath, btrOpen.Normal)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_eTrxOpen As btrOpen)

        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287112731)
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()

    End Sub

    Public Sub New(ByVal p_strDatabasePath As String, ByVal p_strTableName As String, ByVal p_eTrxOpen As btrOpen)
        MyBase.New()
        If p_strTableName.Length > 0 Then
            _fileName = p_strTableName
        Else
            _fileName = ResourceStrings.Lookup(1287112731)
        End If
        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenTable()
        UseRecordKey()
    End Sub

    '   The table name
    Public Overrides ReadOnly Property TableName() As String
        Get

            TableName = ResourceStrings.Lookup(1287112731)

        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        ' CreateFile gets the same looked-up name as the second table, whose constructor opens it
        ' immediately.
        CreateFile(ResourceStrings.Lookup(1287113194))
        ReIndex = CompactInto(Me, New SalespersonOrderTable(GetFolderPath(), ResourceStrings.Lookup(1287113194), _openMode), ResourceStrings.Lookup(1287113194))
        Exit Function

    End Function
    Private Sub InitializeTable(ByVal p_strDatabasePath As String, _
                    ByVal p_eTrxOpen As btrOpen)

        ' Each call makes a new record and key buffer, so anything held in the old record is gone
        ' after OpenWithTrx.
        _keyPrefix = ResourceStrings.Lookup(1287113211)
        _record = New SalespersonOrderRecord
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 8)
        SetFolderPath(p_strDatabasePath)
        _openMode = p_eTrxOpen

    End Sub

    Friend Function OpenWithTrx(ByVal p_strDatabasePath As String, _
                                  ByVal p_strTableName As String, _
                                  ByVal p_eTrxOpen As btrOpen, _
                                  ByVal p_eTrxID As TransactionIds) _
                                  As Boolean

        ' The suffix is appended only when missing; a path that already ends with it stays as it
        ' is.
        If Not p_strDatabasePath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            p_strDatabasePath = p_strDatabasePath & ResourceStrings.Lookup(1287122108)
        End If
        If p_strTableName.Length > 0 Then
            _fileName = p_strTableName
        Else
            _fileName = ResourceStrings.Lookup(1287112731)
        End If

        InitializeTable(p_strDatabasePath, p_eTrxOpen)
        OpenWithTrx = OpenWithModeAndTransaction(p_eTrxOpen, p_eTrxID)
        UseRecordKey()
        Exit Function

    End Function

    '   Sets key values
    Public Sub SetKey(ByVal p_sSlsp As String, _
                ByVal p_lSONum As Integer)

        ' The code fills bytes 0–2 and the order number bytes 4–7, matching the record's own
        ' layout; neither call writes byte 3.
        SetIndex(0, 8)
        KeyBuffer.WriteStringRaw(p_sSlsp, 0, 3)
        KeyBuffer.WriteInt32(p_lSONum, 4)

    End Sub

    Public Sub AssignKey(ByVal p_sSlsp As String, _
                ByVal p_lSONum As Integer)
        SetKey(p_sSlsp, p_lSONum)
    End Sub

    Public Sub UseRecordKey()
        ' Builds the key from whatever the current record holds, which right after construction is
        ' the new empty record.
        SetKey(GetRecord.SalespersonCode, GetRecord.lSONum)
    End Sub


    '   Returns type
    Public Function GetRecord() As IMTW631Record
        GetRecord = _record
    End Function

    '   Sets type
    Public Sub SetRecord(ByVal p_VirtualRecord As IMTW631Record)
        ' Converting the interface value to SalespersonOrderRecord relies on Option Strict Off;
        ' any other IMTW631Record implementation throws InvalidCastException here.
        _record = p_VirtualRecord
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
