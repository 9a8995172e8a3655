' =================================================================================================
'     This Record Class is used to hold a record extracted from file MTAWEXPL. Each property is
'     tied to an indiviual field within that file.
' =================================================================================================
Friend NotInheritable Class WexplRecord
  Inherits RecordBase
  Implements IMTAWEXPLRecord


  ''' <summary>
  ''' The 496 passed to RecordBuffer is the record length in bytes. Every property below maps to a
  ''' fixed slice of it, and the highest one, lLastError, ends at byte 455.
  ''' </summary>
  Public Sub New()
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123915), 496)
  End Sub


  ' -------------------------------------------------------------------------------
  Public Property sUniqueID() As String Implements IMTAWEXPLRecord.sUniqueID
    Get
      ' None of these properties keeps its own field. Each getter and setter pair reads or writes
      ' the same offset and length in _recordBuffer2. A new field must use one range in both
      ' accessors and must not overlap its neighbours. sUniqueID takes bytes 0 to 39.
      Return _recordBuffer2.ReadStringRaw(0, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 0, 40)
    End Set
  End Property

  ''' <summary>
  ''' Four-byte integer at bytes 40 to 43, directly after the 40-byte ID.
  ''' </summary>
  Public Property lStatusCode() As Integer Implements IMTAWEXPLRecord.lStatusCode
    Get
      Return _recordBuffer2.ReadInt32(40)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 40)
    End Set
  End Property

  ''' <summary>
  ''' Twelve bytes, 44 to 55, ending just before lOrderNumber at 56.
  ''' </summary>
  Public Property sType() As String Implements IMTAWEXPLRecord.sType
    Get
      Return _recordBuffer2.ReadStringRaw(44, 12)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 44, 12)
    End Set
  End Property

  ''' <summary>
  ''' Integer at bytes 56 to 59.
  ''' </summary>
  Public Property lOrderNumber() As Integer Implements IMTAWEXPLRecord.lOrderNumber
    Get
      Return _recordBuffer2.ReadInt32(56)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 56)
    End Set
  End Property

  ''' <summary>
  ''' A two-byte Short at 60 and 61. No property here reads bytes 62 and 63, so the next integer,
  ''' lLetter, begins at 64.
  ''' </summary>
  Public Property PrintLetterFlag() As Short Implements IMTAWEXPLRecord.PrintLetterFlag
    Get
      Return _recordBuffer2.ReadInt16(60)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 60)
    End Set
  End Property

  Public Property lLetter() As Integer Implements IMTAWEXPLRecord.lLetter
    Get
      Return _recordBuffer2.ReadInt32(64)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 64)
    End Set
  End Property

  ''' <summary>
  ''' Bytes 68 to 79. The 40-byte text fields that follow run back to back, from sUserName at 80 to
  ''' sAddress4 ending at 319.
  ''' </summary>
  Public Property sCustomerCode() As String Implements IMTAWEXPLRecord.sCustomerCode
    Get
      Return _recordBuffer2.ReadStringRaw(68, 12)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 68, 12)
    End Set
  End Property

  Public Property sUserName() As String Implements IMTAWEXPLRecord.sUserName
    Get
      Return _recordBuffer2.ReadStringRaw(80, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 80, 40)
    End Set
  End Property

  Public Property sCompanyName() As String Implements IMTAWEXPLRecord.sCompanyName
    Get
      Return _recordBuffer2.ReadStringRaw(120, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 120, 40)
    End Set
  End Property

  Public Property sAddress1() As String Implements IMTAWEXPLRecord.sAddress1
    Get
      Return _recordBuffer2.ReadStringRaw(160, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 160, 40)
    End Set
  End Property

  Public Property sAddress2() As String Implements IMTAWEXPLRecord.sAddress2
    Get
      Return _recordBuffer2.ReadStringRaw(200, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 200, 40)
    End Set
  End Property

  Public Property sAddress3() As String Implements IMTAWEXPLRecord.sAddress3
    Get
      Return _recordBuffer2.ReadStringRaw(240, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 240, 40)
    End Set
  End Property

  Public Property sAddress4() As String Implements IMTAWEXPLRecord.sAddress4
    Get
      Return _recordBuffer2.ReadStringRaw(280, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 280, 40)
    End Set
  End Property

  ''' <summary>
  ''' The postcode takes 12 bytes at 320 to 331, and sCountry then fills 332 to 371.
  ''' </summary>
  Public Property sPostCode() As String Implements IMTAWEXPLRecord.sPostCode
    Get
      Return _recordBuffer2.ReadStringRaw(320, 12)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 320, 12)
    End Set
  End Property

  Public Property sCountry() As String Implements IMTAWEXPLRecord.sCountry
    Get
      Return _recordBuffer2.ReadStringRaw(332, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 332, 40)
    End Set
  End Property

  ''' <summary>
  ''' lSerialNumber and lLevel are consecutive integers at 372 and 376.
  ''' </summary>
  Public Property lSerialNumber() As Integer Implements IMTAWEXPLRecord.lSerialNumber
    Get
      Return _recordBuffer2.ReadInt32(372)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 372)
    End Set
  End Property

  Public Property lLevel() As Integer Implements IMTAWEXPLRecord.lLevel
    Get
      Return _recordBuffer2.ReadInt32(376)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 376)
    End Set
  End Property

  ''' <summary>
  ''' Eight-byte Double at 380 to 387. lProductType follows at 388 and dExpiryDate at 392 to 399.
  ''' </summary>
  Public Property dLetterDate() As Double Implements IMTAWEXPLRecord.dLetterDate
    Get
      Return _recordBuffer2.ReadDouble(380)
    End Get
    Set(ByVal Value As Double)
      _recordBuffer2.WriteDouble(Value, 380)
    End Set
  End Property

  Public Property lProductType() As Integer Implements IMTAWEXPLRecord.lProductType
    Get
      Return _recordBuffer2.ReadInt32(388)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 388)
    End Set
  End Property

  Public Property dExpiryDate() As Double Implements IMTAWEXPLRecord.dExpiryDate
    Get
      Return _recordBuffer2.ReadDouble(392)
    End Get
    Set(ByVal Value As Double)
      _recordBuffer2.WriteDouble(Value, 392)
    End Set
  End Property

  ''' <summary>
  ''' bIsMultiUser and bIsMultiCompany are stored as Short at 400 and 402, not as Boolean, so the
  ''' property accepts any 16-bit value rather than only two states.
  ''' </summary>
  Public Property bIsMultiUser() As Short Implements IMTAWEXPLRecord.bIsMultiUser
    Get
      Return _recordBuffer2.ReadInt16(400)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 400)
    End Set
  End Property

  Public Property bIsMultiCompany() As Short Implements IMTAWEXPLRecord.bIsMultiCompany
    Get
      Return _recordBuffer2.ReadInt16(402)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 402)
    End Set
  End Property

  ''' <summary>
  ''' Integer at 404 to 407. Bytes 408 to 411 belong to no property, and cNetAmount starts at 412.
  ''' </summary>
  Public Property lRenewalYear() As Integer Implements IMTAWEXPLRecord.lRenewalYear
    Get
      Return _recordBuffer2.ReadInt32(404)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 404)
    End Set
  End Property

  ''' <summary>
  ''' The layout gives each Decimal 8 bytes: cNetAmount at 412 to 419 and cTotAmount at 420 to 427,
  ''' with the flags starting at 428.
  ''' </summary>
  Public Property cNetAmount() As Decimal Implements IMTAWEXPLRecord.cNetAmount
    Get
      Return _recordBuffer2.ReadDecimal(412)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 412)
    End Set
  End Property

  Public Property cTotAmount() As Decimal Implements IMTAWEXPLRecord.cTotAmount
    Get
      Return _recordBuffer2.ReadDecimal(420)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 420)
    End Set
  End Property

  ''' <summary>
  ''' bFlag1 to bFlag11 are Shorts packed two bytes apart from 428, so bFlag n sits at 428 + 2 × (n
  ''' − 1). For example, bFlag5 is at 428 + 8 = 436 and bFlag11 is at 448.
  ''' </summary>
  Public Property bFlag1() As Short Implements IMTAWEXPLRecord.bFlag1
    Get
      Return _recordBuffer2.ReadInt16(428)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 428)
    End Set
  End Property

  Public Property bFlag2() As Short Implements IMTAWEXPLRecord.bFlag2
    Get
      Return _recordBuffer2.ReadInt16(430)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 430)
    End Set
  End Property

  Public Property bFlag3() As Short Implements IMTAWEXPLRecord.bFlag3
    Get
      Return _recordBuffer2.ReadInt16(432)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 432)
    End Set
  End Property

  Public Property bFlag4() As Short Implements IMTAWEXPLRecord.bFlag4
    Get
      Return _recordBuffer2.ReadInt16(434)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 434)
    End Set
  End Property

  Public Property bFlag5() As Short Implements IMTAWEXPLRecord.bFlag5
    Get
      Return _recordBuffer2.ReadInt16(436)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 436)
    End Set
  End Property

  Public Property bFlag6() As Short Implements IMTAWEXPLRecord.bFlag6
    Get
      Return _recordBuffer2.ReadInt16(438)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 438)
    End Set
  End Property

  Public Property bFlag7() As Short Implements IMTAWEXPLRecord.bFlag7
    Get
      Return _recordBuffer2.ReadInt16(440)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 440)
    End Set
  End Property

  Public Property bFlag8() As Short Implements IMTAWEXPLRecord.bFlag8
    Get
      Return _recordBuffer2.ReadInt16(442)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 442)
    End Set
  End Property

  Public Property bFlag9() As Short Implements IMTAWEXPLRecord.bFlag9
    Get
      Return _recordBuffer2.ReadInt16(444)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 444)
    End Set
  End Property

  Public Property bFlag10() As Short Implements IMTAWEXPLRecord.bFlag10
    Get
      Return _recordBuffer2.ReadInt16(446)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 446)
    End Set
  End Property

  Public Property bFlag11() As Short Implements IMTAWEXPLRecord.bFlag11
    Get
      Return _recordBuffer2.ReadInt16(448)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 448)
    End Set
  End Property

  ''' <summary>
  ''' bCompleteFlag takes bytes 450 and 451, just after bFlag11.
  ''' </summary>
  Public Property bCompleteFlag() As Short Implements IMTAWEXPLRecord.bCompleteFlag
    Get
      Return _recordBuffer2.ReadInt16(450)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 450)
    End Set
  End Property

  ''' <summary>
  ''' Last mapped field, at bytes 452 to 455. No property of this class reaches bytes 456 to 495 of
  ''' the 496-byte buffer.
  ''' </summary>
  Public Property lLastError() As Integer Implements IMTAWEXPLRecord.lLastError
    Get
      Return _recordBuffer2.ReadInt32(452)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 452)
    End Set
  End Property


  ' -------------------------------------------------------------------------------
  ' <Property> This routine creates an identical copy of this object
  Public Function Clone() As IMTAWEXPLRecord Implements IMTAWEXPLRecord.Clone
    ' The copy gets a fresh buffer from the WexplRecord constructor, and CopyFrom then fills it
    ' from this record. The copy must come after New, because the constructor is what creates the
    ' target buffer. The result is handed back through the IMTAWEXPLRecord interface.
    Dim myClone As WexplRecord

    myClone = New WexplRecord
    myClone._recordBuffer2.CopyFrom(_recordBuffer2)

    Return myClone
  End Function

  Public Function GetSize() As Integer
    Return _recordBuffer2.ComputeChecksum()
  End Function
End Class


' =================================================================================================
'     This Record Class holds a record of the WEXPL table that is addressed by the WexplTable class.
' =================================================================================================
Friend NotInheritable Class WexplRow
  Inherits RecordBase


  ''' <summary>
  ''' 2936-byte record. The accessors below reach only up to byte 943 (Limit), so this class does
  ''' not address the rest of the buffer.
  ''' </summary>
  Public Sub New()
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123859), 2936)
  End Sub


  ' -------------------------------------------------------------------------------
  Public Function Title() As String
    ' Title occupies the first 40 bytes. WexplTable builds its only key from this value
    ' (RefreshKey passes Title() to SetKey), so after a title change the key buffer matches the
    ' row only once RefreshKey is called again.
    Return _recordBuffer2.ReadStringRaw(0, 40)
  End Function

  Public Sub Title(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 0, 40)
  End Sub

  ''' <summary>
  ''' Indexed 40-byte text lines stored from offset 40. The region 40 to 199 holds four 40-byte
  ''' slots, matching the bounds 1 and 4. With one-based indexing, Index 3 falls at 40 + (3 − 1) ×
  ''' 40 = 120.
  ''' </summary>
  Public Function TextLine(ByVal Index As Integer) As String
    Return _recordBuffer2.ReadStringField(40, Index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
  End Function

  Public Sub TextLine(ByVal Index As Integer, ByVal Value As String)
    ' The setter passes the same offset, width, lookup string and bounds as the getter. The two
    ' must change together, or a line that is written is read back from a different slot.
    _recordBuffer2.WriteStringField(Value, 40, Index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
  End Sub

  ''' <summary>
  ''' Eight characters at 200 to 207, held as a String rather than a date type.
  ''' </summary>
  Public Function StartDate() As String
    Return _recordBuffer2.ReadStringRaw(200, 8)
  End Function

  Public Sub StartDate(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 200, 8)
  End Sub

  ''' <summary>
  ''' Address, Phone and Fax follow at 208, 248 and 268 with widths 40, 20 and 20, ending at 287.
  ''' </summary>
  Public Function Address() As String
    Return _recordBuffer2.ReadStringRaw(208, 40)
  End Function

  Public Sub Address(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 208, 40)
  End Sub

  Public Function Phone() As String
    Return _recordBuffer2.ReadStringRaw(248, 20)
  End Function

  Public Sub Phone(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 248, 20)
  End Sub

  Public Function Fax() As String
    Return _recordBuffer2.ReadStringRaw(268, 20)
  End Function

  Public Sub Fax(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 268, 20)
  End Sub

  ''' <summary>
  ''' Remarks and Notes are 60 bytes each and together cover 288 to 407.
  ''' </summary>
  Public Function Remarks() As String
    Return _recordBuffer2.ReadStringRaw(288, 60)
  End Function

  Public Sub Remarks(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 288, 60)
  End Sub

  Public Function Notes() As String
    Return _recordBuffer2.ReadStringRaw(348, 60)
  End Function

  Public Sub Notes(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 348, 60)
  End Sub

  ''' <summary>
  ''' Reference spans 408 to 427, followed by the 12-byte Code, which runs to 439.
  ''' </summary>
  Public Function Reference() As String
    Return _recordBuffer2.ReadStringRaw(408, 20)
  End Function

  Public Sub Reference(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 408, 20)
  End Sub

  Public Function Code() As String
    Return _recordBuffer2.ReadStringRaw(428, 12)
  End Function

  Public Sub Code(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 428, 12)
  End Sub

  ''' <summary>
  ''' Status, Priority, Category and Flags are four consecutive integers from 440 to 455.
  ''' </summary>
  Public Function Status() As Integer
    Return _recordBuffer2.ReadInt32(440)
  End Function

  Public Sub Status(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 440)
  End Sub

  Public Function Priority() As Integer
    Return _recordBuffer2.ReadInt32(444)
  End Function

  Public Sub Priority(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 444)
  End Sub

  Public Function Category() As Integer
    Return _recordBuffer2.ReadInt32(448)
  End Function

  Public Sub Category(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 448)
  End Sub

  Public Function Flags() As Integer
    Return _recordBuffer2.ReadInt32(452)
  End Function

  Public Sub Flags(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 452)
  End Sub

  ''' <summary>
  ''' The widest text field, 300 bytes from 456 to 755.
  ''' </summary>
  Public Function Body() As String
    Return _recordBuffer2.ReadStringRaw(456, 300)
  End Function

  Public Sub Body(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 456, 300)
  End Sub

  ''' <summary>
  ''' 80 bytes from 756 to 835, followed by the Sequence integer at 836.
  ''' </summary>
  Public Function Signature() As String
    Return _recordBuffer2.ReadStringRaw(756, 80)
  End Function

  Public Sub Signature(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 756, 80)
  End Sub

  Public Function Sequence() As Integer
    Return _recordBuffer2.ReadInt32(836)
  End Function

  Public Sub Sequence(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 836)
  End Sub

  ''' <summary>
  ''' Integer array starting at 840 with bounds 0 and 5. The 24 bytes up to Quota at 864 hold six
  ''' 4-byte values, so Period(2) sits at 840 + 2 × 4 = 848.
  ''' </summary>
  Public Function Period(ByVal Index As Integer) As Integer
    Return _recordBuffer2.ReadIntField(840, Index, ResourceStrings.Lookup(1287122163), 0, 5)
  End Function

  Public Sub Period(ByVal Index As Integer, ByVal Value As Integer)
    _recordBuffer2.WriteIntField(Value, 840, Index, ResourceStrings.Lookup(1287122163), 0, 5)
  End Sub

  ''' <summary>
  ''' Same shape as Period: six integers from 864 to 887, ending just before Owner at 888.
  ''' </summary>
  Public Function Quota(ByVal Index As Integer) As Integer
    Return _recordBuffer2.ReadIntField(864, Index, ResourceStrings.Lookup(1287122163), 0, 5)
  End Function

  Public Sub Quota(ByVal Index As Integer, ByVal Value As Integer)
    _recordBuffer2.WriteIntField(Value, 864, Index, ResourceStrings.Lookup(1287122163), 0, 5)
  End Sub

  Public Function Owner() As String
    Return _recordBuffer2.ReadStringRaw(888, 40)
  End Function

  Public Sub Owner(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 888, 40)
  End Sub

  ''' <summary>
  ''' Level, Rank, Version and Limit are consecutive integers at 928, 932, 936 and 940, the last
  ''' bytes this class maps.
  ''' </summary>
  Public Function Level() As Integer
    Return _recordBuffer2.ReadInt32(928)
  End Function

  Public Sub Level(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 928)
  End Sub

  Public Function Rank() As Integer
    Return _recordBuffer2.ReadInt32(932)
  End Function

  Public Sub Rank(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 932)
  End Sub

  Public Function Version() As Integer
    Return _recordBuffer2.ReadInt32(936)
  End Function

  Public Sub Version(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 936)
  End Sub

  Public Function Limit() As Integer
    Return _recordBuffer2.ReadInt32(940)
  End Function

  Public Sub Limit(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 940)
  End Sub


  ' -------------------------------------------------------------------------------
  ' This routine creates an identical copy of this object
  Public Function Duplicate() As WexplRow
    ' Builds a new row, whose constructor supplies its own buffer, then copies this row's buffer
    ' contents into it. Unlike WexplRecord.Clone, it returns the concrete type, which
    ' WexplTable.SetRow accepts directly.
    Dim myClone As New WexplRow
    myClone._recordBuffer2.CopyFrom(_recordBuffer2)
    Return myClone
  End Function

  Public Function GetSize() As Integer
    Return _recordBuffer2.ComputeChecksum()
  End Function
End Class
