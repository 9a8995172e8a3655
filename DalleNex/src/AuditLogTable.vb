' Wraps one audit-log file as a table whose current row is a single AuditLogRecord. The table's
' RecordBuffer is the same object as that record's buffer, so values set through the record are
' the bytes the table reads and writes. The opening constructors and OpenForTransaction first name
' the file and set its folder through initFile, then open it, then fill the GUID key from the
' still-blank record. Each Write*Key method selects an index with SetIndex and packs that index's
' segments into KeyBuffer. The *Value forms only forward, and the WriteCurrent* forms take the
' segments from the current record.
Option Strict Off
Option Explicit On

Friend NotInheritable Class AuditLogTable
    Inherits TableBase

    Private _record As AuditLogRecord 'structure to hold a record

    ''' <summary>
    ''' Unlike the other constructors, this one neither calls OpenTable nor fills the key buffer.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287113896)

        Call initFile(String.Empty, DalleNex.btrOpen.Normal)

    End Sub

    Public Sub New(ByVal sFilename As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287113896)

        Call initFile(sFilename, DalleNex.btrOpen.Normal)

        Call OpenTable()
        Call WriteCurrentGuidKey()
    End Sub

    Public Sub New(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287113896)

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentGuidKey()
    End Sub

    ''' <summary>
    ''' An empty TableName falls back to the default name, while a Nothing TableName throws at
    ''' .Length.
    ''' </summary>
    Public Sub New(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287113896)
        End If

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentGuidKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287113896)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only when the current file name starts with the looked-up prefix. A second file is
    ''' then created under another fixed name, and CompactInto's result is returned. The target
    ''' comes from the three-argument constructor, so it is already opened in this folder and open
    ''' mode, with its key primed, when CompactInto receives it.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Me.Zap()
        End If

        Call CreateFile(ResourceStrings.Lookup(1287113912))
        ReIndex = CompactInto(Me, New AuditLogTable(GetFolderPath(), ResourceStrings.Lookup(1287113912), Me._openMode), ResourceStrings.Lookup(1287113912))

    End Function

    ''' <summary>
    ''' Replaces _record with a fresh record and rebinds RecordBuffer to it, so any record set
    ''' earlier through SetAuditRecord is dropped. KeyBuffer starts at 48 bytes, the GUID key
    ''' length.
    ''' </summary>
    Private Sub initFile(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287113878)
        _record = New AuditLogRecord
        Me.RecordBuffer = _record._recordBuffer2
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 48)

        Call SetFolderPath(sFilename)

        Me._openMode = OpenMode
    End Sub

    Friend Function OpenForTransaction(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean

        ' The suffix is appended only when missing, so a name that already ends with it is not
        ' doubled.
        If Not sFilename.EndsWith(ResourceStrings.Lookup(1287122108)) Then sFilename = sFilename & ResourceStrings.Lookup(1287122108)

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287113896)
        End If

        Call initFile(sFilename, OpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(OpenMode, TrxID)
        ' Runs whether or not the open succeeded.
        Call WriteCurrentGuidKey()

    End Function

    Public Sub WriteGuidKey(ByVal sGUID As String, ByVal dtEventDateTime As Double)

        ' Key 0 holds the GUID as 40 characters at bytes 0–39 and the event time as an 8-byte
        ' Double at 40–47, which makes the 48 passed to SetIndex.
        Call SetIndex(0, 48)
        Call Me.KeyBuffer.WriteStringRaw(sGUID, 0, 40)
        Call Me.KeyBuffer.WriteDouble(dtEventDateTime, 40)

    End Sub

    Public Sub WriteGuidKeyValue(ByVal sGUID As String, ByVal dtEventDateTime As Double)

        Call WriteGuidKey(sGUID, dtEventDateTime)

    End Sub

    Public Sub WriteCurrentGuidKey()

        Call WriteGuidKey(Me.GetAuditRecord().sGUID, Me.GetAuditRecord().dtEventDateTime)

    End Sub

    Public Sub WriteUserNameKey(ByVal sUserName As String, ByVal dtEventDateTime As Double)

        ' Key 1 holds the user name as 128 characters at 0–127 and the Double at 128–135, 136
        ' bytes in all.
        Call SetIndex(1, 136)
        Call Me.KeyBuffer.WriteStringRaw(sUserName, 0, 128)
        Call Me.KeyBuffer.WriteDouble(dtEventDateTime, 128)

    End Sub

    Public Sub WriteUserNameKeyValue(ByVal sUserName As String, ByVal dtEventDateTime As Double)

        Call WriteUserNameKey(sUserName, dtEventDateTime)

    End Sub

    Public Sub WriteCurrentUserNameKey()

        Call WriteUserNameKey(Me.GetAuditRecord().sUserName, Me.GetAuditRecord().dtEventDateTime)

    End Sub

    Public Function GetAuditRecord() As DalleNex.IMTCSLOGRecord
        GetAuditRecord = _record
    End Function

    Public Sub SetAuditRecord(ByVal Entity As DalleNex.IMTCSLOGRecord)
        ' DirectCast throws for any other implementation of the interface. KeyBuffer is left
        ' holding its previous key.
        _record = DirectCast(Entity, AuditLogRecord)
        Me.RecordBuffer = _record._recordBuffer2
    End Sub

End Class
