' Maps a 270-byte record as three 16-bit numbers, a 2-character code, a 208-byte text field and
' one 32-bit value, all read and written in place in one RecordBuffer. Instance, page and item
' occupy bytes 0–5, the same layout PrintTable uses for its key. Clone returns a record with a
' separate buffer.
Option Strict Off
Option Explicit On
Friend NotInheritable Class PrintRecord
	Inherits RecordBase
	Implements DalleNex.IMTWPRINTRecord
	
	
	Public Sub New()
		MyBase.New()
		_recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113371), 270)
	End Sub
	
	
	'==========================================================
	'Set up Accessors to allow direct access to the data fields
	'==========================================================
	
	Public Property iInstance() As Short Implements DalleNex.IMTWPRINTRecord.iInstance
		Get
			iInstance = _recordBuffer2.ReadInt16(0)
		End Get
		Set(ByVal Value As Short)
			_recordBuffer2.WriteInt16(Value, 0)
		End Set
	End Property
	
	Public Property iPageNum() As Short Implements DalleNex.IMTWPRINTRecord.iPageNum
		Get
			iPageNum = _recordBuffer2.ReadInt16(2)
		End Get
		Set(ByVal Value As Short)
			_recordBuffer2.WriteInt16(Value, 2)
		End Set
	End Property
	
	Public Property iItemNum() As Short Implements DalleNex.IMTWPRINTRecord.iItemNum
		Get
			iItemNum = _recordBuffer2.ReadInt16(4)
		End Get
		Set(ByVal Value As Short)
			_recordBuffer2.WriteInt16(Value, 4)
		End Set
	End Property
	
	Public Property sItemCode() As String Implements DalleNex.IMTWPRINTRecord.sItemCode
		Get
			' The item code fills bytes 6–7, right after the three Int16 fields.
			sItemCode = _recordBuffer2.ReadStringRaw(6, 2)
		End Get
		Set(ByVal Value As String)
			_recordBuffer2.WriteStringRaw(Value, 6, 2)
		End Set
	End Property
	
	Public Property sText() As String Implements DalleNex.IMTWPRINTRecord.sText
		Get
			' The text runs from byte 8 to byte 215, so lData begins at 216.
			sText = _recordBuffer2.ReadStringRaw(8, 208)
		End Get
		Set(ByVal Value As String)
			_recordBuffer2.WriteStringRaw(Value, 8, 208)
		End Set
	End Property
	
	Public Property lData() As Integer Implements DalleNex.IMTWPRINTRecord.lData
		Get
			lData = _recordBuffer2.ReadInt32(216)
		End Get
		Set(ByVal Data As Integer)
			' lData ends at byte 219, which leaves bytes 220–269 with no accessor in this class.
			_recordBuffer2.WriteInt32(Data, 216)
		End Set
	End Property
	
	Public Function Clone() As DalleNex.IMTWPRINTRecord Implements DalleNex.IMTWPRINTRecord.Clone
		
		Dim NewRec As New PrintRecord
		' The constructor gives the clone a new 270-byte buffer, and CopyFrom fills it from this
		' record.
		NewRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
		Clone = NewRec
		
	End Function
	
	Public Function RecordLength() As Integer
		RecordLength = _recordBuffer2.ComputeChecksum()
	End Function
	
End Class
