#Region "CurrencyInfoRecord"
''' <summary>
''' The currency information record structure.
''' </summary>
Friend NotInheritable Class CurrencyInfoRecord
    Inherits RecordBase
    Implements DalleNex.IMTAFCINFRecord

    ''' <summary>
    ''' Fixed 209-byte layout: sKey at 0 to 4, sBaseCurrency at 5 to 7, one-byte fields at 8 and 9,
    ''' sSecCurrency at 10 to 12, one-byte fields at 13 and 14, and a 194-byte field from 15 to 208.
    ''' The sizes add up as 5 + 3 + 1 + 1 + 3 + 1 + 1 + 194 = 209.
    ''' </summary>
    Public Sub New()
        ' Each instance builds its own buffer of exactly 209 bytes, named by a looked-up resource
        ' string. Every property below reads and writes slices of this one buffer, and
        ' CurrencyInfoTable2 takes this same object as its RecordBuffer.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120112), 209)
    End Sub

#Region "Fields"
    ''' <summary>
    ''' CurrencyInfoTable2 uses these same 5 bytes as its key 0, and its RefreshKey copies exactly
    ''' this field.
    ''' </summary>
    Public Property sKey() As String Implements DalleNex.IMTAFCINFRecord.sKey
        Get
            ' The getter and the setter pass the same offset and width, 0 and 5, so the getter
            ' reads exactly the bytes the setter wrote. Change both together, and the 5-byte key
            ' buffer in CurrencyInfoTable2.Create with them.
            Return _recordBuffer2.ReadStringRaw(0, 5)
        End Get
        Set(value As String)
            ' Writes only into this record's buffer. The table's key buffer is a separate object
            ' and changes only when RefreshKey or SetCurrencyKey runs.
            _recordBuffer2.WriteStringRaw(value, 0, 5)
        End Set
    End Property
    Public Property sBaseCurrency() As String Implements DalleNex.IMTAFCINFRecord.sBaseCurrency
        Get
            ' Starts directly after the key with no spare byte. In CurrencyRecord, by contrast,
            ' byte 3 is left between the code and the name.
            Return _recordBuffer2.ReadStringRaw(5, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 5, 3)
        End Set
    End Property
    Public Property sUseTriangulation() As String Implements DalleNex.IMTAFCINFRecord.sUseTriangulation
        Get
            ' A one-character flag. The property does no checking of its own, so any limit on what
            ' it may hold is left to callers.
            Return _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 8, 1)
        End Set
    End Property
    Public Property sBaseLocked() As String Implements DalleNex.IMTAFCINFRecord.sBaseLocked
        Get
            ' Same one-byte pattern as the flag before it, and the last byte before the second
            ' currency field.
            Return _recordBuffer2.ReadStringRaw(9, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 9, 1)
        End Set
    End Property
    Public Property sSecCurrency() As String Implements DalleNex.IMTAFCINFRecord.sSecCurrency
        Get
            ' Same 3-byte width as sBaseCurrency. Like it, this field lies outside the table's
            ' key, which covers only the first 5 bytes.
            Return _recordBuffer2.ReadStringRaw(10, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 10, 3)
        End Set
    End Property
    Public Property sPrintCurrencyName() As String Implements DalleNex.IMTAFCINFRecord.sPrintCurrencyName
        Get
            ' Neither print flag is part of the key, so changing one leaves the table's key buffer
            ' untouched.
            Return _recordBuffer2.ReadStringRaw(13, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 13, 1)
        End Set
    End Property
    Public Property sPrintCurrencyMessage() As String Implements DalleNex.IMTAFCINFRecord.sPrintCurrencyMessage
        Get
            ' Last one-byte field before the tail. Widening it would mean taking bytes from the
            ' tail to keep the record at 209.
            Return _recordBuffer2.ReadStringRaw(14, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 14, 1)
        End Set
    End Property
    Public Property sUnused() As String Implements DalleNex.IMTAFCINFRecord.sUnused
        Get
            ' The tail ends on the last byte of the 209-byte buffer. Lengthening any earlier field
            ' without shrinking this one would push the layout past what the constructor
            ' allocates.
            Return _recordBuffer2.ReadStringRaw(15, 194)
        End Get
        Set(value As String)
            ' The setter touches only the tail's own range and leaves every named field before it
            ' as it was.
            _recordBuffer2.WriteStringRaw(value, 15, 194)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The copy gets its own buffer from its constructor, and CopyFrom loads that buffer from this
    ''' record, so the two never share a buffer object.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAFCINFRecord Implements DalleNex.IMTAFCINFRecord.Clone
        Dim retValue As DalleNex.IMTAFCINFRecord
        ' The new instance's constructor allocates its own 209-byte buffer, and that is the buffer
        ' CopyFrom fills on the next line.
        Dim data As New CurrencyInfoRecord()
        ' Both buffers were created with length 209, so source and target are the same size when
        ' CopyFrom runs.
        data._recordBuffer2.CopyFrom(_recordBuffer2)
        ' Returning the interface type hides _recordBuffer2.
        ' CurrencyInfoTable2.SetCurrencyInfoRecord casts back to CurrencyInfoRecord to reach the
        ' buffer again.
        retValue = data
        Return retValue
    End Function
    Public Function RecordLength() As Integer
        ' The value is whatever ComputeChecksum returns for this buffer; the 209 given to the
        ' constructor is not read here.
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
#End Region

#Region "CurrencyRecord"
''' <summary>
''' The national currency record structure.
''' </summary>
Friend NotInheritable Class CurrencyRecord
    Inherits RecordBase
    Implements DalleNex.IMTAFCNCYRecord

    ''' <summary>
    ''' Fixed 318-byte layout. sReserved starts at 118 and runs 200 bytes, so the record ends at
    ''' byte 317.
    ''' </summary>
    Public Sub New()
        ' Each record gets its own 318-byte buffer. CurrencyTable2 uses this object directly as
        ' its RecordBuffer, so values written through these properties are the ones the table
        ' works with.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120056), 318)
    End Sub

#Region "Fields"
    ''' <summary>
    ''' These 3 bytes are key 0 of CurrencyTable2 and also bytes 1 to 3 of its key 1.
    ''' </summary>
    Public Property sCode As String Implements DalleNex.IMTAFCNCYRecord.sCode
        Get
            ' CurrencyTable2.RefreshKey and RefreshEuroKey both read this property, so its width
            ' must stay 3 to match both keys.
            Return _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(value As String)
            ' Setting the code does not refresh the table's key buffer. Call RefreshKey or
            ' RefreshEuroKey afterwards, before a keyed call.
            _recordBuffer2.WriteStringRaw(value, 0, 3)
        End Set
    End Property
    ''' <summary>
    ''' The name starts at 4, not 3. Byte 3 lies between the code and the name, and no property
    ''' reads or writes it.
    ''' </summary>
    Public Property sName As String Implements DalleNex.IMTAFCNCYRecord.sName
        Get
            ' 32 bytes ending at 35; 4 + 32 = 36 is where dblBase starts.
            Return _recordBuffer2.ReadStringRaw(4, 32)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 4, 32)
        End Set
    End Property
    ''' <summary>
    ''' Two 8-byte Doubles at 36 to 43 and 44 to 51. sDataSource follows at 52.
    ''' </summary>
    Public Property dblBase As Double Implements DalleNex.IMTAFCNCYRecord.dblBase
        Get
            ' Only an offset is passed, because the 8-byte width comes from the Double type. That
            ' is why the next field must start at 36 + 8 = 44.
            Return _recordBuffer2.ReadDouble(36)
        End Get
        Set(value As Double)
            _recordBuffer2.WriteDouble(value, 36)
        End Set
    End Property
    Public Property dblEuro As Double Implements DalleNex.IMTAFCNCYRecord.dblEuro
        Get
            ' 44 + 8 = 52, the offset of sDataSource.
            Return _recordBuffer2.ReadDouble(44)
        End Get
        Set(value As Double)
            _recordBuffer2.WriteDouble(value, 44)
        End Set
    End Property
    Public Property sDataSource() As String Implements DalleNex.IMTAFCNCYRecord.sDataSource
        Get
            ' A single byte right after the two Doubles.
            Return _recordBuffer2.ReadStringRaw(52, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 52, 1)
        End Set
    End Property
    Public Property sWho() As String Implements DalleNex.IMTAFCNCYRecord.sWho
        Get
            ' 3 bytes at 53 to 55; 53 + 3 = 56, where the three Int32 values begin.
            Return _recordBuffer2.ReadStringRaw(53, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 53, 3)
        End Set
    End Property
    ''' <summary>
    ''' Three Int32 values sit at 56, 60 and 64. The update date and time are stored as plain
    ''' integers, not as .NET Date values.
    ''' </summary>
    Public Property lTimesUsed() As Integer Implements DalleNex.IMTAFCNCYRecord.lTimesUsed
        Get
            ' Int32 at 56 to 59. Its width comes from the type, as with the Doubles.
            Return _recordBuffer2.ReadInt32(56)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 56)
        End Set
    End Property
    Public Property dDateUpdated() As Integer Implements DalleNex.IMTAFCNCYRecord.dDateUpdated
        Get
            ' Bytes 60 to 63. The value is passed through as a raw integer, with no conversion to
            ' or from a date in this class.
            Return _recordBuffer2.ReadInt32(60)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 60)
        End Set
    End Property
    Public Property tTimeUpdated() As Integer Implements DalleNex.IMTAFCNCYRecord.tTimeUpdated
        Get
            ' Bytes 64 to 67; 64 + 4 = 68, which puts sIsEZ right after it.
            Return _recordBuffer2.ReadInt32(64)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 64)
        End Set
    End Property
    ''' <summary>
    ''' A single byte at 68, which is also the first byte of CurrencyTable2's key 1.
    ''' </summary>
    Public Property sIsEZ() As String Implements DalleNex.IMTAFCNCYRecord.sIsEZ
        Get
            ' RefreshEuroKey copies this byte into key byte 0, ahead of the code at key bytes 1 to
            ' 3.
            Return _recordBuffer2.ReadStringRaw(68, 1)
        End Get
        Set(value As String)
            ' Changing the flag leaves key 1 as it was until RefreshEuroKey or SetEuroFlagAndCode
            ' is called.
            _recordBuffer2.WriteStringRaw(value, 68, 1)
        End Set
    End Property
    Public Property sTri() As String Implements DalleNex.IMTAFCNCYRecord.sTri
        Get
            ' One byte at 69, between sIsEZ and sECCode.
            Return _recordBuffer2.ReadStringRaw(69, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 69, 1)
        End Set
    End Property
    Public Property sECCode() As String Implements DalleNex.IMTAFCNCYRecord.sECCode
        Get
            ' 2 bytes at 70 and 71; 70 + 2 = 72, where iDecPlaces starts.
            Return _recordBuffer2.ReadStringRaw(70, 2)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 70, 2)
        End Set
    End Property
    ''' <summary>
    ''' An Int16 at 72 to 73, so sUnit starts at 74.
    ''' </summary>
    Public Property iDecPlaces() As Short Implements DalleNex.IMTAFCNCYRecord.iDecPlaces
        Get
            ' An Int16 takes 2 bytes, and the width comes from the type.
            Return _recordBuffer2.ReadInt16(72)
        End Get
        Set(value As Short)
            _recordBuffer2.WriteInt16(value, 72)
        End Set
    End Property
    Public Property sUnit() As String Implements DalleNex.IMTAFCNCYRecord.sUnit
        Get
            ' 20 bytes at 74 to 93; 74 + 20 = 94 is where sDivision starts.
            Return _recordBuffer2.ReadStringRaw(74, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 74, 20)
        End Set
    End Property
    Public Property sDivision() As String Implements DalleNex.IMTAFCNCYRecord.sDivision
        Get
            ' 20 bytes at 94 to 113; 94 + 20 = 114, the start of sSymbol.
            Return _recordBuffer2.ReadStringRaw(94, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 94, 20)
        End Set
    End Property
    Public Property sSymbol() As String Implements DalleNex.IMTAFCNCYRecord.sSymbol
        Get
            ' 4 bytes at 114 to 117; 114 + 4 = 118, the start of the reserved block.
            Return _recordBuffer2.ReadStringRaw(114, 4)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 114, 4)
        End Set
    End Property
    Public Property sReserved() As String Implements DalleNex.IMTAFCNCYRecord.sReserved
        Get
            ' 118 + 200 = 318, so this block runs to the last allocated byte.
            Return _recordBuffer2.ReadStringRaw(118, 200)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 118, 200)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The copy gets its own buffer from its constructor, and CopyFrom loads that buffer from this
    ''' record, so editing one never changes the other's buffer object.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAFCNCYRecord Implements DalleNex.IMTAFCNCYRecord.Clone
        Dim retValue As DalleNex.IMTAFCNCYRecord
        ' Builds a second record with its own 318-byte buffer before any copying.
        Dim data As New CurrencyRecord()
        ' Source and target buffers both have length 318, so CopyFrom runs between buffers of
        ' equal size.
        data._recordBuffer2.CopyFrom(_recordBuffer2)
        ' CurrencyTable2.SetCurrencyRecord casts this interface back to CurrencyRecord to reach
        ' its buffer, so a clone can be handed to that table.
        retValue = data
        Return retValue
    End Function

    Public Function RecordLength() As Integer
        ' Returns ComputeChecksum's value for this record's buffer; the 318 from the constructor
        ' is not consulted.
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
#End Region

#Region "ProductRecord"
''' <summary>
''' The product record structure.
''' </summary>
Friend NotInheritable Class ProductRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPRODRecord

    ''' <summary>
    ''' Fixed 4064-byte layout, and every offset below is absolute within it. The last field,
    ''' lUniqueID, ends at 4060 + 4 = 4064. Bytes 4052 to 4059, between sUNSPSCNumber and lUniqueID,
    ''' belong to no property. All offsets are written out by hand, so moving or resizing one field
    ''' does not move any other.
    ''' </summary>
    Public Sub New()
        ' One 4064-byte buffer holds every field below, from single values to the year-by-period
        ' grids.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287127000), 4064)
    End Sub

#Region "Fields"
    Public Property sCategory As String Implements DalleNex.IMTAPRODRecord.sCategory
        Get
            ' 20 bytes at 0 to 19; 0 + 20 = 20 is where sCode begins.
            Return _recordBuffer2.ReadStringRaw(0, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 20)
        End Set
    End Property
    Public Property sCode As String Implements DalleNex.IMTAPRODRecord.sCode
        Get
            ' 20 bytes at 20 to 39, wider than the 3-byte sCode of CurrencyRecord that shares its
            ' name. 20 + 20 = 40 is the offset of sType.
            Return _recordBuffer2.ReadStringRaw(20, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 20, 20)
        End Set
    End Property
    Public Property sType() As String Implements DalleNex.IMTAPRODRecord.sType
        Get
            ' A single byte at 40, directly before the 40-byte description.
            Return _recordBuffer2.ReadStringRaw(40, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 40, 1)
        End Set
    End Property
    Public Property sDesc() As String Implements DalleNex.IMTAPRODRecord.sDesc
        Get
            ' 40 bytes at 41 to 80; 41 + 40 = 81, where sDiscontinued sits.
            Return _recordBuffer2.ReadStringRaw(41, 40)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 41, 40)
        End Set
    End Property
    Public Property sDiscontinued() As String Implements DalleNex.IMTAPRODRecord.sDiscontinued
        Get
            ' One byte at 81; 81 + 1 = 82 starts the Int16 block.
            Return _recordBuffer2.ReadStringRaw(81, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 81, 1)
        End Set
    End Property
    ''' <summary>
    ''' Four Int16 values sit at 82, 84, 86 and 88. The one-byte sGS and sSerialNo follow at 90 and
    ''' 91, which keeps cStdCost at 92.
    ''' </summary>
    Public Property iLastLead() As Short Implements DalleNex.IMTAPRODRecord.iLastLead
        Get
            ' Bytes 82 and 83.
            Return _recordBuffer2.ReadInt16(82)
        End Get
        Set(value As Short)
            _recordBuffer2.WriteInt16(value, 82)
        End Set
    End Property
    Public Property iAvgLead() As Short Implements DalleNex.IMTAPRODRecord.iAvgLead
        Get
            ' Bytes 84 and 85.
            Return _recordBuffer2.ReadInt16(84)
        End Get
        Set(value As Short)
            _recordBuffer2.WriteInt16(value, 84)
        End Set
    End Property
    Public Property iTimeAvgCalc() As Short Implements DalleNex.IMTAPRODRecord.iTimeAvgCalc
        Get
            ' Bytes 86 and 87.
            Return _recordBuffer2.ReadInt16(86)
        End Get
        Set(value As Short)
            _recordBuffer2.WriteInt16(value, 86)
        End Set
    End Property
    Public Property iVATRate() As Short Implements DalleNex.IMTAPRODRecord.iVATRate
        Get
            ' Bytes 88 and 89; 88 + 2 = 90, the first of the two one-byte flags.
            Return _recordBuffer2.ReadInt16(88)
        End Get
        Set(value As Short)
            _recordBuffer2.WriteInt16(value, 88)
        End Set
    End Property
    Public Property sGS() As String Implements DalleNex.IMTAPRODRecord.sGS
        Get
            ' One byte at 90.
            Return _recordBuffer2.ReadStringRaw(90, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 90, 1)
        End Set
    End Property
    Public Property sSerialNo() As String Implements DalleNex.IMTAPRODRecord.sSerialNo
        Get
            ' One byte at 91, the last before the 8-byte Decimals.
            Return _recordBuffer2.ReadStringRaw(91, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 91, 1)
        End Set
    End Property
    ''' <summary>
    ''' Decimal values take 8 bytes in this record, not the 16 a .NET Decimal uses in memory.
    ''' cStdCost sits at 92, cAvgCost at 100, cLastCost at 108 and cRetailPrice at 116, ending at
    ''' 123.
    ''' </summary>
    Public Property cStdCost() As Decimal Implements DalleNex.IMTAPRODRecord.cStdCost
        Get
            ' Only the offset is passed, and the 8-byte stored width is fixed by the buffer's
            ' Decimal method. The next field therefore sits at 92 + 8 = 100.
            Return _recordBuffer2.ReadDecimal(92)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 92)
        End Set
    End Property
    Public Property cAvgCost() As Decimal Implements DalleNex.IMTAPRODRecord.cAvgCost
        Get
            ' Bytes 100 to 107.
            Return _recordBuffer2.ReadDecimal(100)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 100)
        End Set
    End Property
    Public Property cLastCost() As Decimal Implements DalleNex.IMTAPRODRecord.cLastCost
        Get
            ' Bytes 108 to 115.
            Return _recordBuffer2.ReadDecimal(108)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 108)
        End Set
    End Property
    Public Property cRetailPrice() As Decimal Implements DalleNex.IMTAPRODRecord.cRetailPrice
        Get
            ' Bytes 116 to 123; 116 + 8 = 124, where cStdPrice begins.
            Return _recordBuffer2.ReadDecimal(116)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 116)
        End Set
    End Property
    ''' <summary>
    ''' Three 8-byte prices indexed 1 to 3: 124 + 3 × 8 = 148, which is where sngStdDiscPerc begins.
    ''' </summary>
    Public Property cStdPrice(lIndex As Integer) As Decimal
        Get
            ' Unlike its neighbours, this property has no Implements clause, so it can be reached
            ' through ProductRecord but not through IMTAPRODRecord. The 1 and 3 are the index
            ' bounds handed to the buffer method along with a looked-up string.
            Return _recordBuffer2.ReadDecimalField(124, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(value As Decimal)
            ' The setter passes the same base, bounds and string as the getter, so both address
            ' the same three entries.
            _recordBuffer2.WriteDecimalField(value, 124, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' Three 4-byte Singles indexed 1 to 3, filling bytes 148 to 159.
    ''' </summary>
    Public Property sngStdDiscPerc(lIndex As Integer) As Single Implements DalleNex.IMTAPRODRecord.sngStdDiscPerc
        Get
            ' Same bounds and looked-up string as cStdPrice. Only the base, 148, and the Single
            ' width differ.
            Return _recordBuffer2.ReadSingleField(148, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingleField(value, 148, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' Four 8-byte prices indexed 1 to 4: 160 + 4 × 8 = 192, which is where sngQtyBreak begins.
    ''' </summary>
    Public Property cQtyPrice(lIndex As Integer) As Decimal Implements DalleNex.IMTAPRODRecord.cQtyPrice
        Get
            ' The index bounds here are 1 to 4, not 1 to 3, giving four 8-byte entries.
            Return _recordBuffer2.ReadDecimalField(160, lIndex, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalField(value, 160, lIndex, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
    ''' <summary>
    ''' Four 4-byte Singles indexed 1 to 4, filling bytes 192 to 207. The stock quantities follow at
    ''' 208.
    ''' </summary>
    Public Property sngQtyBreak(lIndex As Integer) As Single Implements DalleNex.IMTAPRODRecord.sngQtyBreak
        Get
            ' Same bounds as cQtyPrice, with base 192 = 160 + 4 × 8.
            Return _recordBuffer2.ReadSingleField(192, lIndex, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingleField(value, 192, lIndex, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
    ''' <summary>
    ''' Seven 4-byte quantities run from 208 to 235. sngQtyAvail is stored as its own field here and
    ''' is not computed from the others.
    ''' </summary>
    Public Property sngQtyInStock() As Single Implements DalleNex.IMTAPRODRecord.sngQtyInStock
        Get
            ' Bytes 208 to 211.
            Return _recordBuffer2.ReadSingle(208)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 208)
        End Set
    End Property
    Public Property sngQtyOnSO() As Single Implements DalleNex.IMTAPRODRecord.sngQtyOnSO
        Get
            ' Bytes 212 to 215.
            Return _recordBuffer2.ReadSingle(212)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 212)
        End Set
    End Property
    Public Property sngQtyOnPO() As Single Implements DalleNex.IMTAPRODRecord.sngQtyOnPO
        Get
            ' Bytes 216 to 219.
            Return _recordBuffer2.ReadSingle(216)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 216)
        End Set
    End Property
    Public Property sngQtyOnBO() As Single Implements DalleNex.IMTAPRODRecord.sngQtyOnBO
        Get
            ' Bytes 220 to 223.
            Return _recordBuffer2.ReadSingle(220)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 220)
        End Set
    End Property
    Public Property sngQtyAvail() As Single Implements DalleNex.IMTAPRODRecord.sngQtyAvail
        Get
            ' Bytes 224 to 227.
            Return _recordBuffer2.ReadSingle(224)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 224)
        End Set
    End Property
    Public Property sngQtyOnDisplay() As Single Implements DalleNex.IMTAPRODRecord.sngQtyOnDisplay
        Get
            ' Bytes 228 to 231.
            Return _recordBuffer2.ReadSingle(228)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 228)
        End Set
    End Property
    Public Property sngQtyInQuarantine() As Single Implements DalleNex.IMTAPRODRecord.sngQtyInQuarantine
        Get
            ' Bytes 232 to 235; 232 + 4 = 236, where the date block begins.
            Return _recordBuffer2.ReadSingle(232)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 232)
        End Set
    End Property
    ''' <summary>
    ''' The dates and the order number are stored as Int32 values at 236, 240, 244, 248 and 252,
    ''' ending at 255.
    ''' </summary>
    Public Property dLastSale() As Integer Implements DalleNex.IMTAPRODRecord.dLastSale
        Get
            ' Bytes 236 to 239, read as a raw Int32 with no date conversion in this class.
            Return _recordBuffer2.ReadInt32(236)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 236)
        End Set
    End Property
    Public Property dLastReceipt() As Integer Implements DalleNex.IMTAPRODRecord.dLastReceipt
        Get
            ' Bytes 240 to 243.
            Return _recordBuffer2.ReadInt32(240)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 240)
        End Set
    End Property
    Public Property dLastPurch() As Integer Implements DalleNex.IMTAPRODRecord.dLastPurch
        Get
            ' Bytes 244 to 247.
            Return _recordBuffer2.ReadInt32(244)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 244)
        End Set
    End Property
    Public Property lLastPONum() As Integer Implements DalleNex.IMTAPRODRecord.lLastPONum
        Get
            ' Bytes 248 to 251.
            Return _recordBuffer2.ReadInt32(248)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 248)
        End Set
    End Property
    Public Property dExpires() As Integer Implements DalleNex.IMTAPRODRecord.dExpires
        Get
            ' Bytes 252 to 255; 252 + 4 = 256, the start of sBinNo.
            Return _recordBuffer2.ReadInt32(252)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 252)
        End Set
    End Property
    Public Property sBinNo() As String Implements DalleNex.IMTAPRODRecord.sBinNo
        Get
            ' 10 bytes at 256 to 265.
            Return _recordBuffer2.ReadStringRaw(256, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 256, 10)
        End Set
    End Property
    Public Property sSuppCode() As String Implements DalleNex.IMTAPRODRecord.sSuppCode
        Get
            ' 10 bytes at 266 to 275.
            Return _recordBuffer2.ReadStringRaw(266, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 266, 10)
        End Set
    End Property
    Public Property sSuppProdCode() As String Implements DalleNex.IMTAPRODRecord.sSuppProdCode
        Get
            ' 20 bytes at 276 to 295.
            Return _recordBuffer2.ReadStringRaw(276, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 276, 20)
        End Set
    End Property
    Public Property sSuppProdDesc() As String Implements DalleNex.IMTAPRODRecord.sSuppProdDesc
        Get
            ' 40 bytes at 296 to 335; 296 + 40 = 336, where the next Single sits.
            Return _recordBuffer2.ReadStringRaw(296, 40)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 296, 40)
        End Set
    End Property
    Public Property sngSuppMinOrdQty() As Single Implements DalleNex.IMTAPRODRecord.sngSuppMinOrdQty
        Get
            ' A Single at 336 to 339.
            Return _recordBuffer2.ReadSingle(336)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 336)
        End Set
    End Property
    Public Property sAlternateProductCode() As String Implements DalleNex.IMTAPRODRecord.sAlternateProductCode
        Get
            ' 20 bytes at 340 to 359.
            Return _recordBuffer2.ReadStringRaw(340, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 340, 20)
        End Set
    End Property
    Public Property sUnitType() As String Implements DalleNex.IMTAPRODRecord.sUnitType
        Get
            ' 10 bytes at 360 to 369.
            Return _recordBuffer2.ReadStringRaw(360, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 360, 10)
        End Set
    End Property
    Public Property sUnitWeightDesc() As String Implements DalleNex.IMTAPRODRecord.sUnitWeightDesc
        Get
            ' 10 bytes at 370 to 379.
            Return _recordBuffer2.ReadStringRaw(370, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 370, 10)
        End Set
    End Property
    Public Property sngUnitQty() As Single Implements DalleNex.IMTAPRODRecord.sngUnitQty
        Get
            ' A Single at 380 to 383.
            Return _recordBuffer2.ReadSingle(380)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 380)
        End Set
    End Property
    Public Property sngUnitWeight() As Single Implements DalleNex.IMTAPRODRecord.sngUnitWeight
        Get
            ' A Single at 384 to 387.
            Return _recordBuffer2.ReadSingle(384)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 384)
        End Set
    End Property
    Public Property sISCommCode() As String Implements DalleNex.IMTAPRODRecord.sISCommCode
        Get
            ' 8 bytes at 388 to 395.
            Return _recordBuffer2.ReadStringRaw(388, 8)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 388, 8)
        End Set
    End Property
    Public Property sngISSuppUnits() As Single Implements DalleNex.IMTAPRODRecord.sngISSuppUnits
        Get
            ' A Single at 396 to 399.
            Return _recordBuffer2.ReadSingle(396)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 396)
        End Set
    End Property
    Public Property sngReOrdLvl() As Single Implements DalleNex.IMTAPRODRecord.sngReOrdLvl
        Get
            ' A Single at 400 to 403.
            Return _recordBuffer2.ReadSingle(400)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 400)
        End Set
    End Property
    Public Property sngReOrdQty() As Single Implements DalleNex.IMTAPRODRecord.sngReOrdQty
        Get
            ' A Single at 404 to 407.
            Return _recordBuffer2.ReadSingle(404)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 404)
        End Set
    End Property
    Public Property sANACode() As String Implements DalleNex.IMTAPRODRecord.sANACode
        Get
            ' 20 bytes at 408 to 427; 408 + 20 = 428, where lSalesAcc begins.
            Return _recordBuffer2.ReadStringRaw(408, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 408, 20)
        End Set
    End Property
    ''' <summary>
    ''' Three Int32 values indexed 1 to 3 fill bytes 428 to 439. The three Int16 values of
    ''' iSalesAccPerc follow them.
    ''' </summary>
    Public Property lSalesAcc(lIndex As Integer) As Integer Implements DalleNex.IMTAPRODRecord.lSalesAcc
        Get
            ' Int32 entries indexed 1 to 3 from base 428, 12 bytes in all.
            Return _recordBuffer2.ReadIntField(428, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteIntField(value, 428, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' Three Int16 values fill bytes 440 to 445. sFreeSpace1 then takes bytes 446 and 447, so
    ''' lCostAcc starts at 448.
    ''' </summary>
    Public Property iSalesAccPerc(lIndex As Integer) As Short Implements DalleNex.IMTAPRODRecord.iSalesAccPerc
        Get
            ' Three 2-byte entries indexed 1 to 3, the same bounds as lSalesAcc.
            Return _recordBuffer2.ReadShortField(440, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(value As Short)
            _recordBuffer2.WriteShortField(value, 440, lIndex, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    Public Property sFreeSpace1() As String Implements DalleNex.IMTAPRODRecord.sFreeSpace1
        Get
            ' Fills the 2-byte gap so that lCostAcc lands on 448.
            Return _recordBuffer2.ReadStringRaw(446, 2)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 446, 2)
        End Set
    End Property
    Public Property lCostAcc() As Integer Implements DalleNex.IMTAPRODRecord.lCostAcc
        Get
            ' Bytes 448 to 451.
            Return _recordBuffer2.ReadInt32(448)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 448)
        End Set
    End Property
    Public Property lStockAcc() As Integer Implements DalleNex.IMTAPRODRecord.lStockAcc
        Get
            ' Bytes 452 to 455; 452 + 4 = 456, the base of sSalesDep.
            Return _recordBuffer2.ReadInt32(452)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 452)
        End Set
    End Property
    ''' <summary>
    ''' Three 3-character entries indexed 1 to 3: 456 + 3 × 3 = 465, which is where sCostDep begins.
    ''' The extra 3 argument here is the entry width.
    ''' </summary>
    Public Property sSalesDep(lIndex As Integer) As String Implements DalleNex.IMTAPRODRecord.sSalesDep
        Get
            ' The argument order differs from the numeric field methods: the entry width 3 comes
            ' after the index and before the looked-up string and the bounds.
            Return _recordBuffer2.ReadStringField(456, lIndex, 3, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(value As String)
            ' The setter uses the same argument order, with the value first.
            _recordBuffer2.WriteStringField(value, 456, lIndex, 3, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    Public Property sCostDep() As String Implements DalleNex.IMTAPRODRecord.sCostDep
        Get
            ' A single 3-byte field at 465 to 467, not indexed like sSalesDep.
            Return _recordBuffer2.ReadStringRaw(465, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 465, 3)
        End Set
    End Property
    Public Property sStockDep() As String Implements DalleNex.IMTAPRODRecord.sStockDep
        Get
            ' 3 bytes at 468 to 470.
            Return _recordBuffer2.ReadStringRaw(468, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 468, 3)
        End Set
    End Property
    Public Property sOrigin() As String Implements DalleNex.IMTAPRODRecord.sOrigin
        Get
            ' 3 bytes at 471 to 473.
            Return _recordBuffer2.ReadStringRaw(471, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 471, 3)
        End Set
    End Property
    Public Property sCommission() As String Implements DalleNex.IMTAPRODRecord.sCommission
        Get
            ' One byte at 474.
            Return _recordBuffer2.ReadStringRaw(474, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 474, 1)
        End Set
    End Property
    Public Property sIsRCSLItem() As String Implements DalleNex.IMTAPRODRecord.sIsRCSLItem
        Get
            ' One byte at 475.
            Return _recordBuffer2.ReadStringRaw(475, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 475, 1)
        End Set
    End Property
    Public Property dLstStTakeDate() As Integer Implements DalleNex.IMTAPRODRecord.dLstStTakeDate
        Get
            ' An Int32 at 476 to 479.
            Return _recordBuffer2.ReadInt32(476)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 476)
        End Set
    End Property
    Public Property sLstStTakeBy() As String Implements DalleNex.IMTAPRODRecord.sLstStTakeBy
        Get
            ' 3 bytes at 480 to 482.
            Return _recordBuffer2.ReadStringRaw(480, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 480, 3)
        End Set
    End Property
    Public Property sIncSSDReport() As String Implements DalleNex.IMTAPRODRecord.sIncSSDReport
        Get
            ' One byte at 483; 483 + 1 = 484, the base of the first period grid.
            Return _recordBuffer2.ReadStringRaw(483, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 483, 1)
        End Set
    End Property
    ''' <summary>
    ''' The period totals form a grid of 5 years × 13 periods = 65 entries. The bounds passed are 0
    ''' to 4 for the year and 1 to 13 for the period, and CInt turns the enum values into those
    ''' indexes. Each Single grid takes 65 × 4 = 260 bytes, which is why sngQtyIn, sngQtyOut and
    ''' sngQtySold start at 484, 744 and 1004.
    ''' </summary>
    Public Property sngQtyIn(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Single Implements DalleNex.IMTAPRODRecord.sngQtyIn
        Get
            ' Two index pairs go to the buffer method: the year with bounds 0 to 4 and the period
            ' with bounds 1 to 13, each with its own looked-up string. The 5 placed before them
            ' equals the number of years the bounds 0 to 4 allow.
            Return _recordBuffer2.ReadSingleAt(484, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Single)
            ' The setter repeats every getter argument after the value, so a change on one side
            ' must also be made on the other.
            _recordBuffer2.WriteSingleAt(value, 484, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property sngQtyOut(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Single Implements DalleNex.IMTAPRODRecord.sngQtyOut
        Get
            ' Base 744 = 484 + 260, directly after sngQtyIn's grid.
            Return _recordBuffer2.ReadSingleAt(744, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingleAt(value, 744, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property sngQtySold(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Single Implements DalleNex.IMTAPRODRecord.sngQtySold
        Get
            ' Base 1004 = 744 + 260, and its grid ends at 1004 + 260 − 1 = 1263.
            Return _recordBuffer2.ReadSingleAt(1004, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingleAt(value, 1004, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' Each Decimal grid takes 65 × 8 = 520 bytes. So cSales, cCost, cPurch, cValIn and cValOut
    ''' start 520 apart, at 1264, 1784, 2304, 2824 and 3344. The last one ends at 3863, just before
    ''' sngYTDQtyIn at 3864.
    ''' </summary>
    Public Property cSales(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPRODRecord.cSales
        Get
            ' The first Decimal grid uses the same year and period bounds as the Single grids.
            ' Only the entry width differs.
            Return _recordBuffer2.ReadDecimalAt(1264, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 1264, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property cCost(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPRODRecord.cCost
        Get
            ' 1784 = 1264 + 520.
            Return _recordBuffer2.ReadDecimalAt(1784, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 1784, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property cPurch(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPRODRecord.cPurch
        Get
            ' 2304 = 1784 + 520.
            Return _recordBuffer2.ReadDecimalAt(2304, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 2304, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property cValIn(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPRODRecord.cValIn
        Get
            ' 2824 = 2304 + 520.
            Return _recordBuffer2.ReadDecimalAt(2824, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 2824, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property cValOut(iYear As DalleNex.dranovanAccountingYear, iPeriod As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPRODRecord.cValOut
        Get
            ' 3344 = 2824 + 520.
            Return _recordBuffer2.ReadDecimalAt(3344, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 3344, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' The year-to-date totals follow the grids: three Singles at 3864, 3868 and 3872, then five
    ''' 8-byte Decimals from 3876 to 3915.
    ''' </summary>
    Public Property sngYTDQtyIn() As Single Implements DalleNex.IMTAPRODRecord.sngYTDQtyIn
        Get
            ' Bytes 3864 to 3867.
            Return _recordBuffer2.ReadSingle(3864)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 3864)
        End Set
    End Property
    Public Property sngYTDQtyOut() As Single Implements DalleNex.IMTAPRODRecord.sngYTDQtyOut
        Get
            ' Bytes 3868 to 3871.
            Return _recordBuffer2.ReadSingle(3868)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 3868)
        End Set
    End Property
    Public Property sngYTDQtySold() As Single Implements DalleNex.IMTAPRODRecord.sngYTDQtySold
        Get
            ' Bytes 3872 to 3875, the last Single before the Decimal totals.
            Return _recordBuffer2.ReadSingle(3872)
        End Get
        Set(value As Single)
            _recordBuffer2.WriteSingle(value, 3872)
        End Set
    End Property
    Public Property cYTDSales() As Decimal Implements DalleNex.IMTAPRODRecord.cYTDSales
        Get
            ' Bytes 3876 to 3883.
            Return _recordBuffer2.ReadDecimal(3876)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 3876)
        End Set
    End Property
    Public Property cYTDCost() As Decimal Implements DalleNex.IMTAPRODRecord.cYTDCost
        Get
            ' Bytes 3884 to 3891.
            Return _recordBuffer2.ReadDecimal(3884)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 3884)
        End Set
    End Property
    Public Property cYTDPurch() As Decimal Implements DalleNex.IMTAPRODRecord.cYTDPurch
        Get
            ' Bytes 3892 to 3899.
            Return _recordBuffer2.ReadDecimal(3892)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 3892)
        End Set
    End Property
    Public Property cYTDValIn() As Decimal Implements DalleNex.IMTAPRODRecord.cYTDValIn
        Get
            ' Bytes 3900 to 3907.
            Return _recordBuffer2.ReadDecimal(3900)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 3900)
        End Set
    End Property
    Public Property cYTDValOut() As Decimal Implements DalleNex.IMTAPRODRecord.cYTDValOut
        Get
            ' Bytes 3908 to 3915; 3908 + 8 = 3916, where sImagePath begins.
            Return _recordBuffer2.ReadDecimal(3908)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 3908)
        End Set
    End Property
    ''' <summary>
    ''' Holds at most 128 bytes, at offsets 3916 to 4043.
    ''' </summary>
    Public Property sImagePath() As String Implements DalleNex.IMTAPRODRecord.sImagePath
        Get
            ' 3916 + 128 = 4044, where sUNSPSCNumber begins.
            Return _recordBuffer2.ReadStringRaw(3916, 128)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 3916, 128)
        End Set
    End Property
    Public Property sUNSPSCNumber() As String Implements DalleNex.IMTAPRODRecord.sUNSPSCNumber
        Get
            ' 8 bytes at 4044 to 4051.
            Return _recordBuffer2.ReadStringRaw(4044, 8)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 4044, 8)
        End Set
    End Property
    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPRODRecord.lUniqueID
        Get
            ' Read from the last 4 bytes of the buffer, beyond the 8 bytes that no property uses.
            Return _recordBuffer2.ReadInt32(4060)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 4060)
        End Set
    End Property
#End Region

#Region "Clone"
    ''' <summary>
    ''' The copy gets its own buffer from its constructor, and CopyFrom loads that buffer from this
    ''' record. The clone is therefore never the same buffer object as the original.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPRODRecord Implements DalleNex.IMTAPRODRecord.Clone
        Dim retValue As DalleNex.IMTAPRODRecord
        ' The constructor gives the copy a fresh 4064-byte buffer.
        Dim data As New ProductRecord
        ' Both buffers are 4064 bytes long, so CopyFrom runs between buffers of equal size.
        data._recordBuffer2.CopyFrom(_recordBuffer2)
        ' Returned as the interface. A caller that needs the buffer must cast back to
        ' ProductRecord.
        retValue = data
        Return retValue
    End Function
#End Region

    Public Function RecordLength() As Integer
        ' As in the other records, the result is what ComputeChecksum returns, and the 4064 from
        ' the constructor is not used here.
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region
