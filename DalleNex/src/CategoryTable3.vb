' Table wrapper over the category data file that owns one CategoryRecord3 and builds keys for two
' indexes. The record's buffer doubles as the table's RecordBuffer. Each constructor first picks
' the file name, then Initialise builds the record and the key buffer. Every form except the
' parameterless one then runs OpenTable and fills the index-0 key from the current record.
' OpenTransactional is the path for opening the file under a transaction id.
Option Strict Off
Option Explicit On
Friend NotInheritable Class CategoryTable3
	Inherits TableBase
	
	
	''' <summary>
	''' Current record. Its buffer is the same object as RecordBuffer, so setting a record property
	''' changes the bytes the table reads and writes.
	''' </summary>
	Private mRec1 As CategoryRecord3
	
	
	Public Sub New()
		MyBase.New()
		_fileName = ResourceStrings.Lookup(1287119769)
		' There is no OpenTable call here, so an instance built this way stays unopened until
		' something else opens it.
		Initialise(String.Empty, DalleNex.btrOpen.Normal)
	End Sub
	
	Public Sub New(ByVal DataPath As String)
		MyBase.New()
		_fileName = ResourceStrings.Lookup(1287119769)
		Initialise(DataPath, DalleNex.btrOpen.Normal)
		OpenTable()
		' Fills the index-0 key from the fresh record that Initialise has just put in place.
		WriteCurrentCategory()
	End Sub
	
	Public Sub New(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
		MyBase.New()
		_fileName = ResourceStrings.Lookup(1287119769)
		Initialise(DataPath, OpenMode)
		OpenTable()
		WriteCurrentCategory()
	End Sub
	
	''' <summary>
	''' TableFileName must not be Nothing. An empty value keeps the default file name, while a non-empty
	''' one replaces it; TableName still reports the default.
	''' </summary>
	Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen)
		MyBase.New()
		If TableFileName.Length > 0 Then
			_fileName = TableFileName
		Else
			_fileName = ResourceStrings.Lookup(1287119769)
		End If
		Initialise(DataPath, OpenMode)
		OpenTable()
		WriteCurrentCategory()
	End Sub
	
	Public Overrides ReadOnly Property TableName() As String
		Get
			TableName = ResourceStrings.Lookup(1287119769)
		End Get
	End Property
	
	Public Overrides Function ReIndex() As Boolean
		If _fileName.StartsWith("~") Then Me.Zap()
		' CreateFile runs with the rebuild name before the target table is constructed, and that
		' constructor opens the same name at once and fills its own key.
		Me.CreateFile(ResourceStrings.Lookup(1287119721))
		' The rebuild name is passed as TableFileName, so a non-empty name makes the target open that
		' file in this folder and mode.
		ReIndex = Me.CompactInto(Me, New CategoryTable3(GetFolderPath(), ResourceStrings.Lookup(1287119721), _openMode), ResourceStrings.Lookup(1287119721))


    End Function

    ''' <summary>
    ''' Each call replaces the current record with a new one and rebinds RecordBuffer to it, so a
    ''' record installed through SetRecord is dropped whenever this runs again, as it does in
    ''' OpenTransactional.
    ''' </summary>
    Private Sub Initialise(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287119687)
        mRec1 = New CategoryRecord3
        RecordBuffer = mRec1._recordBuffer2
        ' The concatenation appends the digit 0 to the prefix to name the key buffer. Its 20-byte
        ' size matches the index-0 key.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 20)
        SetFolderPath(DataPath)
        _openMode = OpenMode
    End Sub

    Friend Function OpenTransactional(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal trxID As DalleNex.TransactionIds) As Boolean
        ' DataPath must not be Nothing. Only this method appends a missing trailing backslash
        ' before the folder is stored.
        If Not DataPath.EndsWith("\") Then DataPath = DataPath & "\"
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287119769)
        End If
        Initialise(DataPath, OpenMode)
        OpenTransactional = Me.OpenWithModeAndTransaction(OpenMode, trxID)
        ' The key is filled whether or not the open succeeded, so callers must check the Boolean
        ' result.
        Me.WriteCurrentCategory()
    End Function

    Public Sub WriteParent(ByVal key As String)
        ' Index 0 takes a 20-byte key written at offset 0.
        Me.SetIndex(0, 20)
        KeyBuffer.WriteStringRaw(key, 0, 20)
    End Sub

    Public Sub SetParent(ByVal key As String)
        Me.WriteParent(key)
    End Sub
	
	Public Sub WriteCurrentCategory()
        ' Index 0 is filled from the current record's sCategory field, not its sParent field.
        Me.WriteParent(CurrentRecord().sCategory)
    End Sub
	
	Public Sub WriteParentAndCategory(ByVal Parent As String, ByVal Category As String)
		
		' Add the Parent and Category into the Key definition
		Me.SetIndex(1, 40)
		' The 40 passed to SetIndex is the two 20-byte parts added together: parent at 0–19 and
		' category at 20–39, the same order they have in the record.
		KeyBuffer.WriteStringRaw(Parent, 0, 20)
		KeyBuffer.WriteStringRaw(Category, 20, 20)
		
	End Sub
	
	Public Sub SetParentAndCategory(ByVal Parent As String, ByVal Category As String)
		Me.WriteParentAndCategory(Parent, Category)
	End Sub
	
	Public Sub WriteCurrentParentAndCategory()
        Me.WriteParentAndCategory(CurrentRecord().sParent, CurrentRecord().sCategory)
    End Sub

    '================================================================================================
    ' Manage Table Object's access to a Record Object
    '================================================================================================

    Public Function CurrentRecord() As DalleNex.IMTAPCATRecord
        CurrentRecord = mRec1
    End Function

    ''' <summary>
    ''' With Option Strict Off, the interface argument is converted to CategoryRecord3 at run time,
    ''' so any other implementation throws InvalidCastException here.
    ''' </summary>
    Public Sub SetRecord(ByVal rda As DalleNex.IMTAPCATRecord)
        mRec1 = rda
        RecordBuffer = mRec1._recordBuffer2
    End Sub
End Class
