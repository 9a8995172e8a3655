' Table wrapper over the play file, with one index keyed on two Int16 values: instance, then item
' number. The constructor sets the file name. Initialise then binds a fresh PlayRecord's buffer as
' the table's RecordBuffer and creates a 4-byte key buffer. The opening forms finish by copying
' the record's instance and item into the key. ReIndex rebuilds by creating a second file and
' compacting into a new table opened on that file.
Option Strict Off
Option Explicit On
Friend NotInheritable Class PlayTableFile
    Inherits TableBase

    ''' <summary>
    ''' Current record, whose buffer is the table's RecordBuffer. It is replaced by Initialise and
    ''' SetRecord.
    ''' </summary>
    Private mRec1 As PlayRecord

    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113377)
        ' Builds without opening the file or filling the key.
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal DataPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113377)
        Initialise(DataPath, DalleNex.btrOpen.Normal)
        OpenTable()
        ' Fills the key from the fresh record that Initialise has just set.
        WriteCurrentInstanceAndItem()
    End Sub

    Public Sub New(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113377)
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentInstanceAndItem()
    End Sub

    ''' <summary>
    ''' TableFileName must not be Nothing. An empty value keeps the default file name, while a non-empty
    ''' one replaces it, though TableName keeps returning the default.
    ''' </summary>
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113377)
        End If
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentInstanceAndItem()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287113377)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith("~") Then Me.Zap()

        ' The rebuild file is created before the target constructor opens it, and CompactInto runs
        ' last.
        Me.CreateFile(ResourceStrings.Lookup(1287113406))
        ' The rebuild name is given as the target's TableFileName, so when non-empty the target opens
        ' that file with this table's folder and open mode.
        ReIndex = Me.CompactInto(Me, New PlayTableFile(GetFolderPath(), ResourceStrings.Lookup(1287113406), _openMode), ResourceStrings.Lookup(1287113406))


    End Function

    Private Sub Initialise(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113357)
        mRec1 = New PlayRecord
        RecordBuffer = mRec1._recordBuffer2
        ' Four bytes hold both Int16 key parts.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        SetFolderPath(DataPath)
        _openMode = OpenMode
    End Sub

    Friend Function OpenTransactional(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal trxID As DalleNex.TransactionIds) As Boolean
        ' DataPath must not be Nothing, and a trailing backslash is added only on this path.
        If Not DataPath.EndsWith("\") Then DataPath = DataPath & "\"
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113377)
        End If
        ' Any record installed through SetRecord is replaced here.
        Initialise(DataPath, OpenMode)
        OpenTransactional = Me.OpenWithModeAndTransaction(OpenMode, trxID)
        ' The key is filled even when the open returned False.
        Me.WriteCurrentInstanceAndItem()
    End Function

    '================================================================================================
    'Implement Search facilities supported by this Table Object
    '================================================================================================

    Public Sub WriteInstanceAndItem(ByVal iInstance As Short, ByVal iItemNum As Short)
        ' Instance goes in bytes 0–1 and item in bytes 2–3. For example, instance 2 and item 7
        ' give a 4-byte key with 2 in the first Int16 and 7 in the second, matching the record's
        ' own first four bytes.
        Me.SetIndex(0, 4)
        KeyBuffer.WriteInt16(iInstance, 0)
        KeyBuffer.WriteInt16(iItemNum, 2)
    End Sub
    Public Sub SetInstanceAndItem(ByVal iInstance As Short, ByVal iItemNum As Short)
        Me.WriteInstanceAndItem(iInstance, iItemNum)
    End Sub

    Public Sub WriteCurrentInstanceAndItem()
        ' Reads both parts from the current record, so set them on the record before calling this.
        Me.WriteInstanceAndItem(CurrentRecord().iInstance, CurrentRecord().iItemNum)
    End Sub


    '================================================================================================
    ' Manage Table Object's access to a Record Object
    '================================================================================================

    Public Function CurrentRecord() As DalleNex.IMTWPLAYTRecord
        CurrentRecord = mRec1
    End Function

    Public Sub SetRecord(ByVal rda As DalleNex.IMTWPLAYTRecord)
        ' With Option Strict Off, an argument that is not a PlayRecord throws InvalidCastException
        ' here at run time.
        mRec1 = rda
        RecordBuffer = mRec1._recordBuffer2
    End Sub
End Class
