' Table wrapper over the cost-centre file, with a single index keyed on one 4-byte integer.
' Initialise creates the CostCentreRecord and points the table's RecordBuffer at that record's
' buffer, so the record and the table share one set of bytes. The opening constructors and
' OpenTransactional finish by copying the current record's lUniqueID into the key buffer. The
' parameterless constructor neither opens the file nor fills the key.
Option Strict Off
Option Explicit On
Friend NotInheritable Class CostCentreTable
    Inherits TableBase
    ''' <summary>
    ''' Current record, whose buffer is the table's RecordBuffer. It is replaced by both Initialise
    ''' and SetRecord.
    ''' </summary>
    Private mRec As CostCentreRecord

    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119650)
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal DataPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119650)
        Initialise(DataPath, DalleNex.btrOpen.Normal)
        OpenTable()
        ' The key comes from the record Initialise has just created, not from any earlier record.
        WriteCurrentUniqueId()
    End Sub

    Public Sub New(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119650)
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentUniqueId()
    End Sub

    ''' <summary>
    ''' TableFileName must not be Nothing. An empty value keeps the default file name and a non-empty one
    ''' replaces it, while TableName still returns the default.
    ''' </summary>
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287119650)
        End If
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentUniqueId()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287119650)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith("~") Then Me.Zap()
        ' The steps run in a fixed order: the rebuild file is created first, then the target
        ' constructor opens it and fills its own key, and only then does CompactInto run.
        Me.CreateFile(ResourceStrings.Lookup(1287119667))
        ' The rebuild name goes in as TableFileName, so when non-empty the new table opens that file
        ' with the same folder and mode.
        ReIndex = Me.CompactInto(Me, New CostCentreTable(GetFolderPath(), ResourceStrings.Lookup(1287119667), _openMode), ResourceStrings.Lookup(1287119667))

    End Function

    Private Sub Initialise(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287119630)
        mRec = New CostCentreRecord
        RecordBuffer = mRec._recordBuffer2
        ' The key buffer is sized for exactly one Int32.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        SetFolderPath(DataPath)
        _openMode = OpenMode
    End Sub

    Friend Function OpenTransactional(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal trxID As DalleNex.TransactionIds) As Boolean
        ' DataPath must not be Nothing. Only this method adds a missing trailing backslash.
        If Not DataPath.EndsWith("\") Then DataPath = DataPath & "\"
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287119650)
        End If
        ' Running Initialise again discards any record set through SetRecord.
        Initialise(DataPath, OpenMode)
        OpenTransactional = Me.OpenWithModeAndTransaction(OpenMode, trxID)
        ' Runs even when the open above returned False.
        Me.WriteCurrentUniqueId()
    End Function

    Public Sub WriteUniqueId(ByVal Unique As Integer)
        ' The id is written as an Int32 at offset 0, the same position it holds in the record.
        Me.SetIndex(0, 4)
        KeyBuffer.WriteInt32(Unique, 0)
    End Sub

    Public Sub SetUniqueId(ByVal Unique As Integer)
        Me.WriteUniqueId(Unique)
    End Sub

    Public Sub WriteCurrentUniqueId()
        Me.WriteUniqueId(CurrentRecord().lUniqueID)
    End Sub

    '================================================================================================
    ' Manage Table Object's access to a Record Object
    '================================================================================================

    Public Function CurrentRecord() As DalleNex.IMTAPCCCTRecord
        CurrentRecord = mRec
    End Function

    Public Sub SetRecord(ByVal rda As DalleNex.IMTAPCCCTRecord)
        ' With Option Strict Off, an argument that is not a CostCentreRecord fails here with
        ' InvalidCastException at run time.
        mRec = rda
        RecordBuffer = mRec._recordBuffer2
    End Sub
End Class
