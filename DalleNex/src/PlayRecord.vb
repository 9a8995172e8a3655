' Maps a 274-byte record as two 16-bit numbers, a 2-character code, a 200-byte text field and four
' 32-bit numbers, all read and written in place in one RecordBuffer. The first two fields sit in
' the same byte order that PlayTableFile uses for its index-0 key. Clone gives a record with its
' own buffer, copied from this one.
Option Strict Off
Option Explicit On
Friend NotInheritable Class PlayRecord
	Inherits RecordBase
	Implements DalleNex.IMTWPLAYTRecord
	
	
	Public Sub New()
		MyBase.New()
		' The size 274 goes beyond the last mapped byte, 223.
		_recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113427), 274)
	End Sub
	
	
	'==========================================================
	'Set up Accessors to allow direct access to the data fields
	'==========================================================
	
	Public Property iInstance() As Short Implements DalleNex.IMTWPLAYTRecord.iInstance
		Get
			iInstance = _recordBuffer2.ReadInt16(0)
		End Get
		Set(ByVal Value As Short)
			_recordBuffer2.WriteInt16(Value, 0)
		End Set
	End Property
	
	Public Property iItemNum() As Short Implements DalleNex.IMTWPLAYTRecord.iItemNum
		Get
			iItemNum = _recordBuffer2.ReadInt16(2)
		End Get
		Set(ByVal Value As Short)
			_recordBuffer2.WriteInt16(Value, 2)
		End Set
	End Property
	
	Public Property sItemCode() As String Implements DalleNex.IMTWPLAYTRecord.sItemCode
		Get
			' The item code fills bytes 4–5. Bytes 6–7 have no accessor, and sData starts at byte
			' 8.
			sItemCode = _recordBuffer2.ReadStringRaw(4, 2)
		End Get
		Set(ByVal Value As String)
			_recordBuffer2.WriteStringRaw(Value, 4, 2)
		End Set
	End Property
	
	Public Property sData() As String Implements DalleNex.IMTWPLAYTRecord.sData
		Get
			' The text spans bytes 8–207, so the numeric fields begin at 208.
			sData = _recordBuffer2.ReadStringRaw(8, 200)
		End Get
		Set(ByVal Value As String)
			_recordBuffer2.WriteStringRaw(Value, 8, 200)
		End Set
	End Property
	
	Public Property lData1() As Integer Implements DalleNex.IMTWPLAYTRecord.lData1
		Get
			' The four Int32 fields at 208, 212, 216 and 220 end at byte 223, which leaves bytes
			' 224–273 unmapped here.
			lData1 = _recordBuffer2.ReadInt32(208)
		End Get
		Set(ByVal Data As Integer)
			_recordBuffer2.WriteInt32(Data, 208)
		End Set
	End Property
	
	Public Property lData2() As Integer Implements DalleNex.IMTWPLAYTRecord.lData2
		Get
			lData2 = _recordBuffer2.ReadInt32(212)
		End Get
		Set(ByVal Data As Integer)
			_recordBuffer2.WriteInt32(Data, 212)
		End Set
	End Property
	
	
	Public Property lData3() As Integer Implements DalleNex.IMTWPLAYTRecord.lData3
		Get
			lData3 = _recordBuffer2.ReadInt32(216)
		End Get
		Set(ByVal Data As Integer)
			_recordBuffer2.WriteInt32(Data, 216)
		End Set
	End Property
	Public Property lData4() As Integer Implements DalleNex.IMTWPLAYTRecord.lData4
		Get
			lData4 = _recordBuffer2.ReadInt32(220)
		End Get
		Set(ByVal Data As Integer)
			_recordBuffer2.WriteInt32(Data, 220)
		End Set
	End Property
	
	Public Function Clone() As DalleNex.IMTWPLAYTRecord Implements DalleNex.IMTWPLAYTRecord.Clone
		
		Dim NewRec As New PlayRecord
		' The clone's buffer is a new instance made by the constructor, which CopyFrom fills from
		' this record.
		NewRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
		Clone = NewRec
		
	End Function
	
	Public Function RecordLength() As Integer
		RecordLength = _recordBuffer2.ComputeChecksum()
	End Function
	
End Class
