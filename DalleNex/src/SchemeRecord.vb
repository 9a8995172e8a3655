' Maps a 2036-byte scheme record, all read and written in place in one RecordBuffer. It holds an
' id, a name, two 15 by 15 grids of 32-bit colour numbers, a one-character flag and a
' 199-character tail. The fields fill the buffer exactly, ending at byte 2035. Clone returns a
' record with its own copy of the buffer.
Option Strict Off
Option Explicit On
Friend NotInheritable Class SchemeRecord
	Inherits RecordBase
	Implements DalleNex.IMTACSCHRecord
	
	Public Sub New()
		MyBase.New()
		_recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121008), 2036)
	End Sub
	
	'==========================================================
	'Set up Accessors to allow direct access to the data fields
	'======================================================
	
	Public Property lSchemeID() As Integer Implements DalleNex.IMTACSCHRecord.lSchemeID
		Get
			lSchemeID = _recordBuffer2.ReadInt32(0)
		End Get
		Set(ByVal lEntryNumber As Integer)
			_recordBuffer2.WriteInt32(lEntryNumber, 0)
		End Set
	End Property
	
	Public Property sSchemeName() As String Implements DalleNex.IMTACSCHRecord.sSchemeName
		Get
			' The name takes bytes 4–35, right after the 4-byte id.
			sSchemeName = _recordBuffer2.ReadStringRaw(4, 32)
		End Get
		Set(ByVal TransRef As String)
			_recordBuffer2.WriteStringRaw(TransRef, 4, 32)
		End Set
	End Property
	
	Public Property lOddColour(ByVal x As Integer, ByVal y As Integer) As Integer
		Get
			' Both grid indexes run from 1 to 15, with the bounds passed on every call. The grid
			' spans 36 up to 936, which is 900 bytes: 225 entries of 4 bytes each. There is no
			' Implements clause here, so the property is reachable only through a SchemeRecord
			' reference.
			lOddColour = _recordBuffer2.ReadIntAt(36, x, y, 15, ResourceStrings.Lookup(1287122163), 1, 15, ResourceStrings.Lookup(1287121948), 1, 15)
		End Get
		Set(ByVal lColourNo As Integer)
			_recordBuffer2.WriteIntAt(lColourNo, 36, x, y, 15, ResourceStrings.Lookup(1287122163), 1, 15, ResourceStrings.Lookup(1287121948), 1, 15)
		End Set
	End Property
	
	Public Property lEvenColour(ByVal x As Integer, ByVal y As Integer) As Integer Implements DalleNex.IMTACSCHRecord.lEvenColour
		Get
			' The even grid has the same shape and follows directly, at 936–1835.
			lEvenColour = _recordBuffer2.ReadIntAt(936, x, y, 15, ResourceStrings.Lookup(1287122163), 1, 15, ResourceStrings.Lookup(1287121948), 1, 15)
		End Get
		Set(ByVal lColourNo As Integer)
			_recordBuffer2.WriteIntAt(lColourNo, 936, x, y, 15, ResourceStrings.Lookup(1287122163), 1, 15, ResourceStrings.Lookup(1287121948), 1, 15)
		End Set
	End Property
	
	Public Property sSystemScheme() As String Implements DalleNex.IMTACSCHRecord.sSystemScheme
		Get
			' A single byte at 1836. The field after it, at 1837, is 199 bytes long and ends at
			' the record's last byte, 2035.
			sSystemScheme = _recordBuffer2.ReadStringRaw(1836, 1)
		End Get
		Set(ByVal TransRef As String)
			_recordBuffer2.WriteStringRaw(TransRef, 1836, 1)
		End Set
	End Property
	
	Public Property sUnused() As String Implements DalleNex.IMTACSCHRecord.sUnused
		Get
			sUnused = _recordBuffer2.ReadStringRaw(1837, 199)
		End Get
		Set(ByVal TransRef As String)
			_recordBuffer2.WriteStringRaw(TransRef, 1837, 199)
		End Set
	End Property
	
	Public Function Clone() As DalleNex.IMTACSCHRecord Implements DalleNex.IMTACSCHRecord.Clone
		Dim NewRec As New SchemeRecord
		' The clone's buffer is new, and CopyFrom fills it from this record.
		NewRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
		Clone = NewRec
	End Function
	
	Public Function RecordLength() As Integer
		RecordLength = _recordBuffer2.ComputeChecksum()
	End Function
End Class
