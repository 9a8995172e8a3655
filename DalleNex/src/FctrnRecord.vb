' =================================================================================================
'     This Record Class is used to hold a record extracted from file MTAFCTRN. Each property is
'     tied to an indiviual field within that file.
' =================================================================================================
Friend NotInheritable Class FctrnRecord
  Inherits RecordBase
  Implements IMTAFCTRNRecord


  ''' <summary>
  ''' The buffer is 169 bytes and the mapped fields fill it to the end: sNotes ends at 117 + 52 =
  ''' 169. Byte 23 is the only byte no property maps, because the source rate starts at 24. Every
  ''' property reads and writes this one buffer in place. Moving or resizing any field shifts the
  ''' offsets of records already stored in the file.
  ''' </summary>
  Public Sub New()
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119936), 169)
  End Sub


  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Batch Number .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lBatch() As Integer Implements IMTAFCTRNRecord.lBatch
    Get
      ' Bytes 0 to 3. FctrnTable builds its index 0 key from this value alone.
      Return _recordBuffer2.ReadInt32(0)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 0)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the LOD (Long Julian Date) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property dDate() As Integer Implements IMTAFCTRNRecord.dDate
    Get
      ' Bytes 4 to 7. The date is part of three of the four keys FctrnTable builds.
      Return _recordBuffer2.ReadInt32(4)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 4)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Ledger Code .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 2 characters of data.
  Public Property sLedger() As String Implements IMTAFCTRNRecord.sLedger
    Get
      ' Bytes 8 and 9. The ledger-and-date key copies exactly these two characters.
      Return _recordBuffer2.ReadStringRaw(8, 2)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 8, 2)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Code .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 10 characters of data.
  Public Property sCode() As String Implements IMTAFCTRNRecord.sCode
    Get
      Return _recordBuffer2.ReadStringRaw(10, 10)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 10, 10)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Source Code .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 3 characters of data.
  Public Property sSrcCode() As String Implements IMTAFCTRNRecord.sSrcCode
    Get
      ' Bytes 20 to 22. The next byte is unmapped, and the 8-byte rate follows at 24.
      Return _recordBuffer2.ReadStringRaw(20, 3)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 20, 3)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Source->Fiscal Exchange Rate .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a FLOAT.
  Public Property dblSrcRate() As Double Implements IMTAFCTRNRecord.dblSrcRate
    Get
      ' Bytes 24 to 31, an 8-byte Double.
      Return _recordBuffer2.ReadDouble(24)
    End Get
    Set(ByVal Value As Double)
      _recordBuffer2.WriteDouble(Value, 24)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Source Amount (2 spaces provided).
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cSrcAmt(ByVal Index As Integer) As Decimal
    Get
      ' Unlike cEuroAmt and cBaseAmt, this property is not exposed through IMTAFCTRNRecord, so
      ' only code holding a FctrnRecord can reach it. It spans 32 to 55: 24 bytes, or three 8-byte
      ' decimals, which matches the 1 to 3 range passed in.
      Return _recordBuffer2.ReadDecimalField(32, Index, ResourceStrings.Lookup(1287122163), 1, 3)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimalField(Value, 32, Index, ResourceStrings.Lookup(1287122163), 1, 3)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Source->Euro Exchange Rate .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a FLOAT.
  Public Property dblEuroRate() As Double Implements IMTAFCTRNRecord.dblEuroRate
    Get
      Return _recordBuffer2.ReadDouble(56)
    End Get
    Set(ByVal Value As Double)
      _recordBuffer2.WriteDouble(Value, 56)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Euro Amount (2 spaces provided).
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cEuroAmt(ByVal Index As Integer) As Decimal Implements IMTAFCTRNRecord.cEuroAmt
    Get
      ' Same shape as cSrcAmt: bytes 64 to 87, three 8-byte slots.
      Return _recordBuffer2.ReadDecimalField(64, Index, ResourceStrings.Lookup(1287122163), 1, 3)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimalField(Value, 64, Index, ResourceStrings.Lookup(1287122163), 1, 3)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Triangulated .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 1 characters of data.
  Public Property sTriangulated() As String Implements IMTAFCTRNRecord.sTriangulated
    Get
      ' A single byte at 88, packed straight after the euro amounts with no gap.
      Return _recordBuffer2.ReadStringRaw(88, 1)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 88, 1)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Base Code .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 3 characters of data.
  Public Property sBaseCode() As String Implements IMTAFCTRNRecord.sBaseCode
    Get
      Return _recordBuffer2.ReadStringRaw(89, 3)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 89, 3)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Base Amount (2 spaces provided).
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cBaseAmt(ByVal Index As Integer) As Decimal Implements IMTAFCTRNRecord.cBaseAmt
    Get
      ' Bytes 92 to 115, three 8-byte slots. sLocked follows at 116.
      Return _recordBuffer2.ReadDecimalField(92, Index, ResourceStrings.Lookup(1287122163), 1, 3)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimalField(Value, 92, Index, ResourceStrings.Lookup(1287122163), 1, 3)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Locked .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 1 characters of data.
  Public Property sLocked() As String Implements IMTAFCTRNRecord.sLocked
    Get
      Return _recordBuffer2.ReadStringRaw(116, 1)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 116, 1)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Notes .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 52 characters of data.
  Public Property sNotes() As String Implements IMTAFCTRNRecord.sNotes
    Get
      ' The last field, bytes 117 to 168, which closes the 169-byte record.
      Return _recordBuffer2.ReadStringRaw(117, 52)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 117, 52)
    End Set
  End Property


  ' -------------------------------------------------------------------------------
  ' <Property> This routine creates an identical copy of this object
  Public Function Clone() As IMTAFCTRNRecord Implements IMTAFCTRNRecord.Clone
    Dim myClone As FctrnRecord

    ' The clone gets the buffer its own constructor allocates, and CopyFrom then fills it from
    ' this record.
    myClone = New FctrnRecord
    myClone._recordBuffer2.CopyFrom(_recordBuffer2)

    Return myClone
  End Function

  Public Function GetSize() As Integer

    Return _recordBuffer2.ComputeChecksum()
  End Function

End Class
