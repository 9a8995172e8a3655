' =================================================================================================
'     This Record Class is used to hold a record extracted from file MTAFILE. Each property is
'     tied to an indiviual field within that file.
' =================================================================================================
Friend NotInheritable Class FileRecord
  Inherits RecordBase
  Implements IMTAFILERecord


  Public Sub New()
    ' The buffer is 702 bytes and fully mapped: sUnused ends at 452 + 250 = 702. Key, code and
    ' description sit back to back at 4, 8 and 18. That lets FileTable's 54-byte key take the same
    ' three fields in the same order.
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120328), 702)
  End Sub


  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Unique ID .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lUniqueID() As Integer Implements IMTAFILERecord.lUniqueID
    Get
      ' Bytes 0 to 3. FileTable's index 1 is keyed on this value alone.
      Return _recordBuffer2.ReadInt32(0)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 0)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Key .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 4 characters of data.
  Public Property sKey() As String Implements IMTAFILERecord.sKey
    Get
      ' Bytes 4 to 7, the first part of both the key index and the key-date index.
      Return _recordBuffer2.ReadStringRaw(4, 4)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 4, 4)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Code .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 10 characters of data.
  Public Property sCode() As String Implements IMTAFILERecord.sCode
    Get
      Return _recordBuffer2.ReadStringRaw(8, 10)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 8, 10)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Description .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 40 characters of data.
  Public Property sDesc() As String Implements IMTAFILERecord.sDesc
    Get
      Return _recordBuffer2.ReadStringRaw(18, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 18, 40)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Long File Name .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 255 characters of data.
  Public Property sLFName() As String Implements IMTAFILERecord.sLFName
    Get
      ' Bytes 58 to 312.
      Return _recordBuffer2.ReadStringRaw(58, 255)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 58, 255)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Short File Name .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 128 characters of data.
  Public Property sSFName() As String Implements IMTAFILERecord.sSFName
    Get
      ' Bytes 313 to 440, packed straight after the long name, so sUser begins at the odd offset
      ' 441.
      Return _recordBuffer2.ReadStringRaw(313, 128)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 313, 128)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the User .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 3 characters of data.
  Public Property sUser() As String Implements IMTAFILERecord.sUser
    Get
      Return _recordBuffer2.ReadStringRaw(441, 3)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 441, 3)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the DateTime Stamp .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a TIMESTAMP.
  Public Property dtDateTime() As Double Implements IMTAFILERecord.dtDateTime
    Get
      ' Bytes 444 to 451, an 8-byte Double. FileTable's date index writes this same value at key
      ' offset 16.
      Return _recordBuffer2.ReadDouble(444)
    End Get
    Set(ByVal Value As Double)
      _recordBuffer2.WriteDouble(Value, 444)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Unused .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 250 characters of data.
  Public Property sUnused() As String Implements IMTAFILERecord.sUnused
    Get
      ' Fills the record from 452 to its last byte, 701.
      Return _recordBuffer2.ReadStringRaw(452, 250)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 452, 250)
    End Set
  End Property


  ' -------------------------------------------------------------------------------
  ' <Property> This routine creates an identical copy of this object
  Public Function Clone() As IMTAFILERecord Implements IMTAFILERecord.Clone
    Dim myClone As FileRecord

    ' The clone gets the 702-byte buffer its constructor allocates, and CopyFrom then fills it
    ' from this record.
    myClone = New FileRecord
    myClone._recordBuffer2.CopyFrom(_recordBuffer2)

    Return myClone
  End Function

  Public Function GetSize() As Integer

    Return _recordBuffer2.ComputeChecksum()
  End Function
End Class
