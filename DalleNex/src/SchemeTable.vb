' Table wrapper over the scheme file that owns one SchemeRecord, whose buffer is also the table's
' RecordBuffer. It builds keys for two indexes: a 4-byte scheme id and a 32-byte scheme name. Each
' key writer selects its index and length with SetIndex and then fills KeyBuffer. Each also has a
' Set alias and a WriteCurrent form that reads from the current record. The opening constructors
' and OpenTransactional fill the id key, and the parameterless constructor does neither the open
' nor the key.
Option Strict Off
Option Explicit On
Friend NotInheritable Class SchemeTable
    Inherits TableBase


    ''' <summary>
    ''' Current record, sharing its buffer with the table. It is replaced by Initialise and
    ''' SetRecord.
    ''' </summary>
    Private mRec1 As SchemeRecord

    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120961)
        ' Builds without opening the file.
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal DataPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120961)
        Initialise(DataPath, DalleNex.btrOpen.Normal)
        OpenTable()
        ' Fills the id key from the fresh record that Initialise has just put in place.
        WriteCurrentSchemeId()
    End Sub

    Public Sub New(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120961)
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentSchemeId()
    End Sub

    ''' <summary>
    ''' TableFileName must not be Nothing. An empty string keeps the default file name and any other value
    ''' replaces it, but TableName still reports the default.
    ''' </summary>
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287120961)
        End If
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentSchemeId()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287120961)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith("~") Then Me.Zap()

        ' The rebuild file is created first, then the target constructor opens it, and only then
        ' does CompactInto copy into it.
        Me.CreateFile(ResourceStrings.Lookup(1287120977))
        ' The rebuild name goes in the TableFileName slot, so when it is non-empty the target table
        ' opens that file in the same folder and mode.
        ReIndex = Me.CompactInto(Me, New SchemeTable(GetFolderPath(), ResourceStrings.Lookup(1287120977), _openMode), ResourceStrings.Lookup(1287120977))


    End Function

    Private Sub Initialise(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287120943)
        mRec1 = New SchemeRecord
        RecordBuffer = mRec1._recordBuffer2
        ' Four bytes fit the index-0 id key, while the name key for index 1 writes 32 bytes.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        SetFolderPath(DataPath)
        _openMode = OpenMode
    End Sub

    Friend Function OpenTransactional(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal trxID As DalleNex.TransactionIds) As Boolean
        ' DataPath must not be Nothing. Only this method appends a missing trailing backslash.
        If Not DataPath.EndsWith("\") Then DataPath = DataPath & "\"
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287120961)
        End If
        ' Any record previously set through SetRecord is replaced here.
        Initialise(DataPath, OpenMode)
        OpenTransactional = Me.OpenWithModeAndTransaction(OpenMode, trxID)
        ' The key is filled whether or not the open succeeded.
        Me.WriteCurrentSchemeId()
    End Function

    '================================================================================================
    'Implement Search facilities supported by this Table Object
    '================================================================================================

    Public Sub WriteSchemeIdField(ByVal SchemeID As Integer)
        ' Index 0 is the id as an Int32 at offset 0.
        Me.SetIndex(0, 4)
        KeyBuffer.WriteInt32(SchemeID, 0)
    End Sub
    Public Sub SetSchemeId(ByVal SchemeID As Integer)
        Me.WriteSchemeIdField(SchemeID)
    End Sub

    Public Sub WriteCurrentSchemeId()
        Me.WriteSchemeIdField(CurrentRecord().lSchemeID)
    End Sub

    Public Sub WriteSchemeName(ByVal SchemeName As String)
        ' Index 1 uses the same 32-byte width as sSchemeName in the record, so a name read from a
        ' record fits the key without being cut.
        Me.SetIndex(1, 32)
        KeyBuffer.WriteStringRaw(SchemeName, 0, 32)
    End Sub
    Public Sub SetSchemeName(ByVal SchemeName As String)
        Me.WriteSchemeName(SchemeName)
    End Sub

    Public Sub WriteCurrentSchemeName()
        ' Reads the name from the current record at the time of the call.
        Me.WriteSchemeName(CurrentRecord().sSchemeName)
    End Sub


    '================================================================================================
    ' Manage Table Object's access to a Record Object
    '================================================================================================

    Public Function CurrentRecord() As DalleNex.IMTACSCHRecord
        CurrentRecord = mRec1
    End Function

    Public Sub SetRecord(ByVal rda As DalleNex.IMTACSCHRecord)
        ' With Option Strict Off, an argument that is not a SchemeRecord throws
        ' InvalidCastException here at run time.
        mRec1 = rda
        RecordBuffer = mRec1._recordBuffer2
    End Sub
End Class
