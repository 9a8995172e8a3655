' Maps a 44-byte record as a 4-byte integer at offset 0 and 40 bytes of text at 4–43, which
' together fill the buffer exactly, with every accessor working in place on the RecordBuffer.
Option Strict Off
Option Explicit On
Friend NotInheritable Class CostCentreRecord
	Inherits RecordBase
	Implements DalleNex.IMTAPCCCTRecord
	
	
	Public Sub New()
		MyBase.New()
		_recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119700), 44)
	End Sub
	
	
	'==========================================================
	'Set up Accessors to allow direct access to the data fields
	'==========================================================
	
	Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCCCTRecord.lUniqueID
		Get
			lUniqueID = _recordBuffer2.ReadInt32(0)
		End Get
		Set(ByVal CatRef As Integer)
			_recordBuffer2.WriteInt32(CatRef, 0)
		End Set
	End Property
	
	Public Property sDescription() As String Implements DalleNex.IMTAPCCCTRecord.sDescription
		Get
			sDescription = _recordBuffer2.ReadStringRaw(4, 40)
		End Get
		Set(ByVal sDesc As String)
			_recordBuffer2.WriteStringRaw(sDesc, 4, 40)
		End Set
	End Property
	
	Public Function Clone() As DalleNex.IMTAPCCCTRecord Implements DalleNex.IMTAPCCCTRecord.Clone
		
		Dim NewRec As New CostCentreRecord
		' The clone gets its own 44-byte buffer from the constructor, and CopyFrom then fills it
		' from this record.
		NewRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
		Clone = NewRec
		
	End Function
	
	Public Function RecordLength() As Integer
		RecordLength = _recordBuffer2.ComputeChecksum()
	End Function
	
End Class
