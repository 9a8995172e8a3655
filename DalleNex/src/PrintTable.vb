' Table wrapper over the print file, with a single index keyed on three Int16 values: instance,
' page and item. Initialise creates a PrintRecord and makes its buffer the table's RecordBuffer,
' so record edits and table I/O share the same bytes. The opening constructors and
' OpenTransactional fill the key from the current record. The parameterless form leaves the table
' unopened.
Option Strict Off
Option Explicit On
Friend NotInheritable Class PrintTable
	Inherits TableBase
	
	
	''' <summary>
	''' Current record, bound to RecordBuffer. It is swapped out by Initialise and SetRecord.
	''' </summary>
	Private mRec As PrintRecord
	
	
	Public Sub New()
		MyBase.New()
		_fileName = ResourceStrings.Lookup(1287113321)
		Initialise(String.Empty, DalleNex.btrOpen.Normal)
	End Sub
	
	Public Sub New(ByVal DataPath As String)
		MyBase.New()
		_fileName = ResourceStrings.Lookup(1287113321)
		Initialise(DataPath, DalleNex.btrOpen.Normal)
		OpenTable()
		' Fills the key from the new record that Initialise has just created.
		WriteCurrentInstancePageItem()
	End Sub
	
	Public Sub New(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
		MyBase.New()
		_fileName = ResourceStrings.Lookup(1287113321)
		Initialise(DataPath, OpenMode)
		OpenTable()
		WriteCurrentInstancePageItem()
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
			_fileName = ResourceStrings.Lookup(1287113321)
		End If
		Initialise(DataPath, OpenMode)
		OpenTable()
		WriteCurrentInstancePageItem()
	End Sub
	
	Public Overrides ReadOnly Property TableName() As String
		Get
			TableName = ResourceStrings.Lookup(1287113321)
		End Get
	End Property
	
	Public Overrides Function ReIndex() As Boolean
		If _fileName.StartsWith("~") Then Me.Zap()
		' CreateFile runs before the target table is built, and that table opens the same name
		' straight away and fills its own key.
		Me.CreateFile(ResourceStrings.Lookup(1287113286))
		' The rebuild name is passed as TableFileName, so when non-empty the new table opens that file
		' in the same folder and mode.
		ReIndex = Me.CompactInto(Me, New PrintTable(GetFolderPath(), ResourceStrings.Lookup(1287113286), _openMode), ResourceStrings.Lookup(1287113286))


    End Function

    Private Sub Initialise(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113301)
        mRec = New PrintRecord
        RecordBuffer = mRec._recordBuffer2
        ' Six bytes hold the three Int16 key parts.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 6)
        SetFolderPath(DataPath)
        _openMode = OpenMode
    End Sub

    Friend Function OpenTransactional(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal thistrx As DalleNex.TransactionIds) As Boolean
        ' DataPath must not be Nothing. Only this path adds a missing trailing backslash.
        If Not DataPath.EndsWith("\") Then DataPath = DataPath & "\"
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113321)
        End If
        ' Runs after the file name is settled, and it drops any record set through SetRecord.
        Initialise(DataPath, OpenMode)
        OpenTransactional = Me.OpenWithModeAndTransaction(OpenMode, thistrx)
        ' The key is filled regardless of the open's result.
        Me.WriteCurrentInstancePageItem()
    End Function

    '================================================================================================
    'Implement Search facilities supported by this Table Object
    '================================================================================================

    Public Sub WriteInstancePageItem(ByVal iInstance As Short, ByVal iPageNum As Short, ByVal iItemNum As Short)
        ' For example, instance 1, page 4 and item 9 put 1 in bytes 0–1, 4 in bytes 2–3 and 9 in
        ' bytes 4–5, the same order the record keeps them in.
        Me.SetIndex(0, 6)
        KeyBuffer.WriteInt16(iInstance, 0)
        KeyBuffer.WriteInt16(iPageNum, 2)
        KeyBuffer.WriteInt16(iItemNum, 4)
    End Sub
    Public Sub SetInstancePageItem(ByVal iInstance As Short, ByVal iPageNum As Short, ByVal iItemNum As Short)
        Me.WriteInstancePageItem(iInstance, iPageNum, iItemNum)
    End Sub

    Public Sub WriteCurrentInstancePageItem()
        ' All three parts are read from the current record at the time of the call.
        Me.WriteInstancePageItem(CurrentRecord().iInstance, CurrentRecord().iPageNum, CurrentRecord().iItemNum)
    End Sub

    '================================================================================================
    ' Manage Table Object's access to a Record Object
    '================================================================================================

    Public Function CurrentRecord() As DalleNex.IMTWPRINTRecord
        CurrentRecord = mRec
    End Function

    Public Sub SetRecord(ByVal rda As DalleNex.IMTWPRINTRecord)
        ' With Option Strict Off, an argument that is not a PrintRecord throws
        ' InvalidCastException here at run time.
        mRec = rda
        RecordBuffer = mRec._recordBuffer2
    End Sub
End Class
