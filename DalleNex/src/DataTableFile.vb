' Wraps a table whose rows are held in a CompanyRecord, wiring that record's buffer and a 40-wide
' key buffer into TableBase. Each constructor sets the file name, then calls Class_Open to build
' the buffers and store the folder and open mode. All constructors with a path then open the table
' and seed the key from the record's name.
Option Strict Off
Option Explicit On

Friend NotInheritable Class DataTableFile
	Inherits TableBase

	Private m_Rec As CompanyRecord
	Public Sub New()
		_fileName = ResourceStrings.Lookup(1287122181)
		' Builds the buffers with an empty path and never opens the table.
		Class_Open(String.Empty, DalleNex.btrOpen.Normal)
	End Sub
	Private Sub Class_Open(ByVal sPath As String, ByVal eOpenMode As DalleNex.btrOpen)
		_keyPrefix = ResourceStrings.Lookup(1287122659)
		m_Rec = New CompanyRecord
		' SetRecord repeats this binding whenever the record is replaced.
		RecordBuffer = m_Rec._recordBuffer2
		' The width of 40 matches the span SetFileName writes.
		KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 40)
		SetFolderPath(sPath)
		_openMode = eOpenMode
	End Sub
	Public Overrides ReadOnly Property TableName() As String
		Get
			TableName = ResourceStrings.Lookup(1287122181)
		End Get
	End Property
	Public Overrides Function ReIndex() As Boolean
		If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
			Zap()
		End If
		CreateFile(ResourceStrings.Lookup(1287122197))
		' Compacts this table into a new instance on the same folder and mode, then returns
		' CompactInto's result.
		ReIndex = CompactInto(Me, New DataTableFile(GetFolderPath(), ResourceStrings.Lookup(1287122197), _openMode), ResourceStrings.Lookup(1287122197))
	End Function
	Public Sub New(ByVal sPath As String)
		_fileName = ResourceStrings.Lookup(1287122181)
		Class_Open(sPath, DalleNex.btrOpen.Normal)
		OpenTable()
		ApplyRecordName()
	End Sub
	Public Sub New(ByVal sPath As String, ByVal eOpenMode As DalleNex.btrOpen)
		_fileName = ResourceStrings.Lookup(1287122181)
		Class_Open(sPath, eOpenMode)
		OpenTable()
		ApplyRecordName()
	End Sub
	Public Sub New(ByVal sPath As String, ByVal sTableName As String, ByVal eOpenMode As DalleNex.btrOpen)
		If sTableName.Length > 0 Then
			_fileName = sTableName
		Else
			_fileName = ResourceStrings.Lookup(1287122181)
		End If
		Class_Open(sPath, eOpenMode)
		OpenTable()
		ApplyRecordName()
	End Sub
	Friend Function OpenWithTransaction(ByVal sPath As String, ByVal sTableName As String, ByVal eOpenMode As DalleNex.btrOpen, ByVal eTrxId As TransactionIds) As Boolean
		' The suffix is added only when missing, so it is never doubled.
		If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
			sPath = sPath & ResourceStrings.Lookup(1287122108)
		End If
		If sTableName.Length > 0 Then
			_fileName = sTableName
		Else
			_fileName = ResourceStrings.Lookup(1287122181)
		End If
		Class_Open(sPath, eOpenMode)
		OpenWithTransaction = OpenWithModeAndTransaction(eOpenMode, eTrxId)
		' Runs whether or not the open succeeded.
		ApplyRecordName()
	End Function
	Public Sub SetFileName(ByVal sName As String)
		SetIndex(0, 40L)
		KeyBuffer.WriteStringRaw(sName, 0, 40)
	End Sub
	Public Sub AssignFileName(ByVal sName As String)
		SetFileName(sName)
	End Sub
	Public Sub ApplyRecordName()
		SetFileName(GetRecord().sName)
	End Sub
	Public Function GetRecord() As DalleNex.IMTACENTRecord
		GetRecord = m_Rec
	End Function
	Public Sub SetRecord(ByVal NewRec As DalleNex.IMTACENTRecord)
		' A non-CompanyRecord argument makes CType throw InvalidCastException.
		m_Rec = CType(NewRec, CompanyRecord)
		RecordBuffer = m_Rec._recordBuffer2
	End Sub
End Class
