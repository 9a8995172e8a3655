''' <summary>
''' Maps fixed-layout records onto RecordBuffer offsets and wraps each record type in a table class
''' that builds search keys. It also declares WtrTradeRecord, a 216-wide trade line. Each record
''' class allocates one buffer in its constructor, and its typed properties read or write that
''' buffer at hard-coded offsets. Each table creates its record, points the inherited RecordBuffer
''' at the record's own buffer, and then writes key fields into a separate KeyBuffer, either from
''' arguments or from the current record. Setup must run before the table is opened, and SetRecord
''' must rebind RecordBuffer. A separate module lazily caches a ResourceManager and a culture.
''' </summary>
Friend NotInheritable Class WtrTradeRecord
    Inherits RecordBase
    Implements DalleNex.IMTWTRADRecord

    Public Sub New()
        MyBase.New()
        ' The buffer's name comes from a lookup and its width is fixed at 216. Every property
        ' offset below must stay inside that width.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113643), 216)
    End Sub

#Region " Interface Properties "

    ''' <summary>
    ''' Fields tile the buffer from offset 0 in declaration order. Each string width is passed
    ''' explicitly, Int16 takes 2, and Int32 and Single take 4. The offset steps 60, 68, 76 and 84
    ''' show that Decimal takes 8.
    ''' </summary>
    Public Property sRetDate() As String Implements DalleNex.IMTWTRADRecord.sRetDate
        Get
            Return _recordBuffer2.ReadStringRaw(0, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 8)
        End Set
    End Property

    ''' <summary>
    ''' This field sits right after the 8-wide return date at 0–7, so it occupies 8–9, and iRetLine
    ''' follows at 10–11.
    ''' </summary>
    Public Property iRetPage() As Short Implements DalleNex.IMTWTRADRecord.iRetPage
        Get
            Return _recordBuffer2.ReadInt16(8)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 8)
        End Set
    End Property

    Public Property iRetLine() As Short Implements DalleNex.IMTWTRADRecord.iRetLine
        Get
            Return _recordBuffer2.ReadInt16(10)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 10)
        End Set
    End Property

    Public Property sBranch() As String Implements DalleNex.IMTWTRADRecord.sBranch
        Get
            Return _recordBuffer2.ReadStringRaw(12, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 3)
        End Set
    End Property

    ''' <summary>
    ''' This one-character field at 15 is the first part of both table keys. Its width here and in
    ''' WtrTradeTable.WriteFullKey is 1, so the key copy is exact.
    ''' </summary>
    Public Property AdIndicator() As String Implements DalleNex.IMTWTRADRecord.AdIndicator
        Get
            Return _recordBuffer2.ReadStringRaw(15, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 15, 1)
        End Set
    End Property

    Public Property sCode() As String Implements DalleNex.IMTWTRADRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(16, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 10)
        End Set
    End Property

    Public Property sPeriod() As String Implements DalleNex.IMTWTRADRecord.sPeriod
        Get
            Return _recordBuffer2.ReadStringRaw(26, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 26, 4)
        End Set
    End Property

    ''' <summary>
    ''' The Int16 order line occupies 30–31, so the order number that follows starts at 32.
    ''' </summary>
    Public Property iOrdLine() As Short Implements DalleNex.IMTWTRADRecord.iOrdLine
        Get
            Return _recordBuffer2.ReadInt16(30)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 30)
        End Set
    End Property

    Public Property lOrdNum() As Integer Implements DalleNex.IMTWTRADRecord.lOrdNum
        Get
            Return _recordBuffer2.ReadInt32(32)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 32)
        End Set
    End Property

    Public Property lBatch() As Integer Implements DalleNex.IMTWTRADRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(36)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 36)
        End Set
    End Property

    Public Property lIntraKey() As Integer Implements DalleNex.IMTWTRADRecord.lIntraKey
        Get
            Return _recordBuffer2.ReadInt32(40)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 40)
        End Set
    End Property

    ''' <summary>
    ''' This 8-wide commodity code at 44–51 is the third key segment, at key offsets 4–11. Changing
    ''' its width here would misalign every key built from the record.
    ''' </summary>
    Public Property sISCommCode() As String Implements DalleNex.IMTWTRADRecord.sISCommCode
        Get
            Return _recordBuffer2.ReadStringRaw(44, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 44, 8)
        End Set
    End Property

    Public Property sCurCode() As String Implements DalleNex.IMTWTRADRecord.sCurCode
        Get
            Return _recordBuffer2.ReadStringRaw(52, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 52, 3)
        End Set
    End Property

    Public Property sCurSource() As String Implements DalleNex.IMTWTRADRecord.sCurSource
        Get
            Return _recordBuffer2.ReadStringRaw(55, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 55, 1)
        End Set
    End Property

    ''' <summary>
    ''' The Single occupies 56–59, so the first Decimal starts at 60.
    ''' </summary>
    Public Property sngRate() As Single Implements DalleNex.IMTWTRADRecord.sngRate
        Get
            Return _recordBuffer2.ReadSingle(56)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 56)
        End Set
    End Property

    ''' <summary>
    ''' The four Decimal amounts run back to back: 60–67, 68–75, 76–83 and 84–91. The Single EMU
    ''' rate then follows at 92.
    ''' </summary>
    Public Property Amount() As Decimal Implements DalleNex.IMTWTRADRecord.Amount
        Get
            Return _recordBuffer2.ReadDecimal(60)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 60)
        End Set
    End Property

    Public Property ForeignAmount() As Decimal Implements DalleNex.IMTWTRADRecord.ForeignAmount
        Get
            Return _recordBuffer2.ReadDecimal(68)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 68)
        End Set
    End Property

    Public Property cReval() As Decimal Implements DalleNex.IMTWTRADRecord.cReval
        Get
            Return _recordBuffer2.ReadDecimal(76)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 76)
        End Set
    End Property

    Public Property EmuAmount() As Decimal Implements DalleNex.IMTWTRADRecord.EmuAmount
        Get
            Return _recordBuffer2.ReadDecimal(84)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 84)
        End Set
    End Property

    Public Property sngEMURate() As Single Implements DalleNex.IMTWTRADRecord.sngEMURate
        Get
            Return _recordBuffer2.ReadSingle(92)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 92)
        End Set
    End Property

    ''' <summary>
    ''' The delivery terms at 96–98 and the transaction type at 99 are the fourth and fifth key
    ''' segments.
    ''' </summary>
    Public Property sDelTerms() As String Implements DalleNex.IMTWTRADRecord.sDelTerms
        Get
            Return _recordBuffer2.ReadStringRaw(96, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 96, 3)
        End Set
    End Property

    Public Property sTrxType1() As String Implements DalleNex.IMTWTRADRecord.sTrxType1
        Get
            Return _recordBuffer2.ReadStringRaw(99, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 99, 1)
        End Set
    End Property

    Public Property lNetMass() As Integer Implements DalleNex.IMTWTRADRecord.lNetMass
        Get
            Return _recordBuffer2.ReadInt32(100)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 100)
        End Set
    End Property

    Public Property lISSuppUnits() As Integer Implements DalleNex.IMTWTRADRecord.lISSuppUnits
        Get
            Return _recordBuffer2.ReadInt32(104)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 104)
        End Set
    End Property

    ''' <summary>
    ''' The second transaction type sits at 108, after the two Int32 fields at 100–107, and the
    ''' destination follows at 109.
    ''' </summary>
    Public Property sTrxType2() As String Implements DalleNex.IMTWTRADRecord.sTrxType2
        Get
            Return _recordBuffer2.ReadStringRaw(108, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 108, 1)
        End Set
    End Property

    ''' <summary>
    ''' The destination is stored at 109 in the record but is the second key segment, at key offsets
    ''' 1–3. Record order and key order are deliberately independent.
    ''' </summary>
    Public Property sDestination() As String Implements DalleNex.IMTWTRADRecord.sDestination
        Get
            Return _recordBuffer2.ReadStringRaw(109, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 109, 3)
        End Set
    End Property

    ''' <summary>
    ''' The mode at 112 is the last segment of the short key. The origin at 113–115 is the extra
    ''' segment that only the full key carries.
    ''' </summary>
    Public Property sMode() As String Implements DalleNex.IMTWTRADRecord.sMode
        Get
            Return _recordBuffer2.ReadStringRaw(112, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 112, 1)
        End Set
    End Property

    Public Property sOrigin() As String Implements DalleNex.IMTWTRADRecord.sOrigin
        Get
            Return _recordBuffer2.ReadStringRaw(113, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 113, 3)
        End Set
    End Property

    Public Property lNoConsign() As Integer Implements DalleNex.IMTWTRADRecord.lNoConsign
        Get
            Return _recordBuffer2.ReadInt32(116)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 116)
        End Set
    End Property

    ''' <summary>
    ''' The trade reference at 120–133 and the description at 134–153 are plain text slots. Neither
    ''' takes part in any key.
    ''' </summary>
    Public Property sTradRef() As String Implements DalleNex.IMTWTRADRecord.sTradRef
        Get
            Return _recordBuffer2.ReadStringRaw(120, 14)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 120, 14)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTWTRADRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(134, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 134, 20)
        End Set
    End Property

    ''' <summary>
    ''' This flag occupies 154 alone, and sngQty starts at 156. Position 155 therefore belongs to no
    ''' property of this class.
    ''' </summary>
    Public Property sInclSSD() As String Implements DalleNex.IMTWTRADRecord.sInclSSD
        Get
            Return _recordBuffer2.ReadStringRaw(154, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 154, 1)
        End Set
    End Property

    Public Property sngQty() As Single Implements DalleNex.IMTWTRADRecord.sngQty
        Get
            Return _recordBuffer2.ReadSingle(156)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 156)
        End Set
    End Property

    Public Property GoodsMovementReference() As String Implements DalleNex.IMTWTRADRecord.GoodsMovementReference
        Get
            Return _recordBuffer2.ReadStringRaw(160, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 160, 8)
        End Set
    End Property

    ''' <summary>
    ''' These three Int32 fields hold values the class stores and returns unchanged, at 168, 172 and
    ''' 176. No conversion happens here.
    ''' </summary>
    Public Property dGMVDate() As Integer Implements DalleNex.IMTWTRADRecord.dGMVDate
        Get
            Return _recordBuffer2.ReadInt32(168)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 168)
        End Set
    End Property

    Public Property dInvDate() As Integer Implements DalleNex.IMTWTRADRecord.dInvDate
        Get
            Return _recordBuffer2.ReadInt32(172)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 172)
        End Set
    End Property

    Public Property dChgDate() As Integer Implements DalleNex.IMTWTRADRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(176)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 176)
        End Set
    End Property

    ''' <summary>
    ''' ChangedBy covers 180–182 and sUnused begins at 186. Positions 183–185 are read or written by
    ''' no property here.
    ''' </summary>
    Public Property ChangedBy() As String Implements DalleNex.IMTWTRADRecord.ChangedBy
        Get
            Return _recordBuffer2.ReadStringRaw(180, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 180, 3)
        End Set
    End Property

    ''' <summary>
    ''' This 30-wide tail at 186–215 ends exactly at the buffer width of 216.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTWTRADRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(186, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 186, 30)
        End Set
    End Property

    ''' <summary>
    ''' The clone keeps the buffer its own constructor created, and CopyFrom fills that buffer from
    ''' this one. The two records therefore hold separate buffer objects.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTWTRADRecord Implements DalleNex.IMTWTRADRecord.Clone
        Dim clsTemp As WtrTradeRecord = New WtrTradeRecord
        clsTemp._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = clsTemp
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class

''' <summary>
''' An account record carrying a grid of Decimal amounts. It is 576 wide: an Int32 id, a 12-wide
''' code and a 40-wide description fill 0–55, and the amount grid occupies 56 onward.
''' </summary>
Friend NotInheritable Class AccountPeriodRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPCREVRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126124), 576)
    End Sub

#Region " Interface Properties "

    ''' <summary>
    ''' The id at 0–3 is the only field used for AccountPeriodTable2's index 0 key.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCREVRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' The 12-wide code at 4–15 is copied whole into the index 1 key by
    ''' AccountPeriodTable2.WriteCode.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAPCREVRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(4, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 12)
        End Set
    End Property

    Public Property sDescription() As String Implements DalleNex.IMTAPCREVRecord.sDescription
        Get
            Return _recordBuffer2.ReadStringRaw(16, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 40)
        End Set
    End Property

    ''' <summary>
    ''' The year and period enums are converted with CInt and handed to ReadDecimalAt or
    ''' WriteDecimalAt with base offset 56 and bound pairs 0,4 and 1,13. Five year slots times 13
    ''' period slots times 8 per Decimal is 520, and 56 + 520 = 576, so the grid fills the record
    ''' exactly. Index checking and slot order are left to RecordBuffer.
    ''' </summary>
    Public Property cAmt(ByVal vintYear As DalleNex.dranovanAccountingYear, ByVal vintPeriod As DalleNex.dranovanAccountingPeriod) As Decimal
        Get
            Return _recordBuffer2.ReadDecimalAt(56, CInt(vintYear), CInt(vintPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 56, CInt(vintYear), CInt(vintPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    ''' <summary>
    ''' The clone receives its own buffer from its constructor, and CopyFrom copies this record's
    ''' contents into it.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPCREVRecord Implements DalleNex.IMTAPCREVRecord.Clone
        Dim clsTemp As AccountPeriodRecord = New AccountPeriodRecord
        clsTemp._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = clsTemp
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class

''' <summary>
''' The smallest record here, 44 wide: an Int32 id at 0–3 followed by a 40-wide description at 4–43.
''' </summary>
Friend NotInheritable Class AccountStructureRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPCRSTRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126068), 44)
    End Sub

#Region " Interface Properties "

    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCRSTRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' The description ends at 43, the last position of the 44-wide buffer.
    ''' </summary>
    Public Property sDescription() As String Implements DalleNex.IMTAPCRSTRecord.sDescription
        Get
            Return _recordBuffer2.ReadStringRaw(4, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 40)
        End Set
    End Property

    ''' <summary>
    ''' The clone is built and filled the same way as the other records: a new instance whose own
    ''' buffer receives CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPCRSTRecord Implements DalleNex.IMTAPCRSTRecord.Clone
        Dim clsTemp As AccountStructureRecord = New AccountStructureRecord
        clsTemp._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = clsTemp
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class

''' <summary>
''' A 4000-wide text record. It uses Function/Sub overload pairs instead of properties: the overload
''' with no argument reads a field, and the one taking vData writes it.
''' </summary>
Friend NotInheritable Class NarrativeRecord
    Inherits RecordBase

    Public Sub New()
        MyBase.New()
        ' The width of 4000 is exactly the end of Remarks (1512 + 2488), so the layout below fills
        ' the whole buffer.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113591), 4000)
    End Sub

#Region " Interface Properties "

    ''' <summary>
    ''' The first 40 positions hold the narrative that NarrativeTable copies into its 40-wide index
    ''' 0 key.
    ''' </summary>
    Public Function Narrative() As String
        Return _recordBuffer2.ReadStringRaw(0, 40)
    End Function

    Public Sub Narrative(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 0, 40)
    End Sub

    ''' <summary>
    ''' The four indexed slots start at 40 and are each 40 wide, with index bounds 1 and 4. They
    ''' span 40 + 4×40 = 200, which is exactly where ShortCode begins.
    ''' </summary>
    Public Function NarrativeAt(ByVal ivIndex As Integer) As String
        Return _recordBuffer2.ReadStringField(40, ivIndex, 40, ResourceStrings.Lookup(1287122163), 1, 4)
    End Function

    ''' <summary>
    ''' Writes go to the same four 40-wide slots as NarrativeAt reads, and range checking is done by
    ''' WriteStringField.
    ''' </summary>
    Public Sub NarrativeAt(ByVal ivIndex As Integer, ByVal vData As String)
        _recordBuffer2.WriteStringField(vData, 40, ivIndex, 40, ResourceStrings.Lookup(1287122163), 1, 4)
    End Sub

    Public Function ShortCode() As String
        Return _recordBuffer2.ReadStringRaw(200, 8)
    End Function

    Public Sub ShortCode(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 200, 8)
    End Sub

    Public Function Name() As String
        Return _recordBuffer2.ReadStringRaw(208, 40)
    End Function

    Public Sub Name(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 208, 40)
    End Sub

    Public Function Reference() As String
        Return _recordBuffer2.ReadStringRaw(248, 20)
    End Function

    Public Sub Reference(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 248, 20)
    End Sub

    Public Function SecondaryReference() As String
        Return _recordBuffer2.ReadStringRaw(268, 20)
    End Function

    Public Sub SecondaryReference(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 268, 20)
    End Sub

    Public Function Address1() As String
        Return _recordBuffer2.ReadStringRaw(288, 60)
    End Function

    Public Sub Address1(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 288, 60)
    End Sub

    Public Function Address2() As String
        Return _recordBuffer2.ReadStringRaw(348, 60)
    End Function

    Public Sub Address2(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 348, 60)
    End Sub

    ''' <summary>
    ''' Notes covers 408 to 1179 (772 wide), immediately after the two 60-wide address lines at
    ''' 288–407.
    ''' </summary>
    Public Function Notes() As String
        Return _recordBuffer2.ReadStringRaw(408, 772)
    End Function

    Public Sub Notes(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 408, 772)
    End Sub

    ''' <summary>
    ''' The only numeric field in this record is an Int32 at 1180–1183, between Notes and Comments.
    ''' </summary>
    Public Function Sequence() As Integer
        Return _recordBuffer2.ReadInt32(1180)
    End Function

    Public Sub Sequence(ByVal vData As Integer)
        _recordBuffer2.WriteInt32(vData, 1180)
    End Sub

    Public Function Comments() As String
        Return _recordBuffer2.ReadStringRaw(1184, 288)
    End Function

    Public Sub Comments(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 1184, 288)
    End Sub

    Public Function ExtraText() As String
        Return _recordBuffer2.ReadStringRaw(1472, 40)
    End Function

    Public Sub ExtraText(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 1472, 40)
    End Sub

    ''' <summary>
    ''' Remarks takes the rest of the buffer, 1512 + 2488 = 4000, so widening any earlier field
    ''' means shrinking this one.
    ''' </summary>
    Public Function Remarks() As String
        Return _recordBuffer2.ReadStringRaw(1512, 2488)
    End Function

    Public Sub Remarks(ByVal vData As String)
        _recordBuffer2.WriteStringRaw(vData, 1512, 2488)
    End Sub

    ''' <summary>
    ''' This returns the concrete type because NarrativeRecord implements no record interface.
    ''' Otherwise it copies the same way the Clone methods do.
    ''' </summary>
    Public Function CopyRecord() As NarrativeRecord
        Dim clsTemp As NarrativeRecord = New NarrativeRecord
        clsTemp._recordBuffer2.CopyFrom(_recordBuffer2)
        Return clsTemp
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class

''' <summary>
''' Table wrapper for WtrTradeRecord. It owns one current record whose buffer doubles as the table's
''' RecordBuffer, and it offers a 21-wide full key on index 0 and an 18-wide short key on index 1.
''' </summary>
Friend NotInheritable Class WtrTradeTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current record. Its _recordBuffer2 is the same object as the inherited
    ''' RecordBuffer, so property writes on it change what the table reads and writes.
    ''' </summary>
    Private tradeRecord As WtrTradeRecord

    ''' <summary>
    ''' Only this constructor prepares the buffers without opening the table or writing a key.
    ''' OpenFile can be called afterwards.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287113656)
        InitialiseObject(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' InitialiseObject must run first, because it sets the folder and open mode that OpenTable
    ''' relies on. The key is then seeded from the freshly created record.
    ''' </summary>
    Public Sub New(ByVal pvstrIniFolder As String)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287113656)
        InitialiseObject(pvstrIniFolder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteFullKeyFromRecord()
    End Sub
    Public Sub New(ByVal pvstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287113656)
        InitialiseObject(pvstrIniFolder, vfiOpenMode)
        OpenTable()
        WriteFullKeyFromRecord()
    End Sub
    ''' <summary>
    ''' A non-empty vstrTableName replaces the default file name. The argument must not be Nothing,
    ''' because its Length is read directly.
    ''' </summary>
    Public Sub New(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal viOpenMode As DalleNex.btrOpen)
        MyBase.New()

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287113656)
        End If
        InitialiseObject(vstrIniFolder, viOpenMode)
        OpenTable()
        WriteFullKeyFromRecord()
    End Sub

    ''' <summary>
    ''' This always returns the default name, even when a constructor or OpenFile has set _fileName
    ''' to a different table.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287113656)
        End Get
    End Property

    ''' <summary>
    ''' When the current file name starts with the looked-up prefix, Zap runs on this table first.
    ''' Next, a file is created under a second looked-up name. A new table opened on that file, with
    ''' the same folder and mode, is then passed with this one to CompactInto, whose result is
    ''' returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        ' The file is created before the new WtrTradeTable is constructed, because that
        ' constructor opens its table straight away.
        CreateFile(ResourceStrings.Lookup(1287113608))
        Return CompactInto(Me, New WtrTradeTable(GetFolderPath(), ResourceStrings.Lookup(1287113608), _openMode), ResourceStrings.Lookup(1287113608))
    End Function

#Region " Initialisation Procedures "

    ''' <summary>
    ''' This rebuilds the record and key buffers each time it runs. A call via OpenFile therefore
    ''' discards any record previously installed with SetRecord.
    ''' </summary>
    Private Sub InitialiseObject(ByVal vstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113574)

        tradeRecord = New WtrTradeRecord

        ' This binding makes the record's properties and the table's I/O share one buffer. Without
        ' it, table reads would not appear in tradeRecord.
        RecordBuffer = tradeRecord._recordBuffer2
        ' The key buffer is named _keyPrefix with the digit 0 appended, because & turns the
        ' integer 0 into text. It is 40 wide, enough for the 21-wide full key.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 40)

        SetFolderPath(vstrIniFolder)
        _openMode = vfiOpenMode
    End Sub

    ''' <summary>
    ''' Reopens this object against a given folder and table name. It returns the result of
    ''' OpenWithModeAndTransaction and seeds the full key whatever that result is.
    ''' </summary>
    Friend Function OpenFile(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal vfiOpenMode As DalleNex.btrOpen, ByVal viTransSource As DalleNex.TransactionIds) As Boolean
        ' The looked-up separator is appended only when the folder does not already end with it,
        ' so passing a folder with or without it gives the same path.
        If Not vstrIniFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then vstrIniFolder = vstrIniFolder & ResourceStrings.Lookup(1287122108)

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287113656)
        End If

        ' Buffers are recreated before the open call, so the opened file is bound to a fresh
        ' record.
        InitialiseObject(vstrIniFolder, vfiOpenMode)

        OpenFile = OpenWithModeAndTransaction(vfiOpenMode, viTransSource)

        WriteFullKeyFromRecord()

    End Function

#End Region

#Region " Recordset Properties & Methods "

    ''' <summary>
    ''' The eight segments are laid end to end at widths 1 + 3 + 8 + 3 + 1 + 1 + 1 + 3 = 21, which
    ''' matches the key length passed to SetIndex for index 0.
    ''' </summary>
    Public Sub WriteFullKey(ByVal pvstrAD As String, ByVal pvstrDestination As String, ByVal pvstrComm As String, ByVal pvstrDelTerms As String, _
                            ByVal pvstrTrxType1 As String, ByVal pvstrTrxType2 As String, ByVal pvstrMode As String, ByVal pvstrOrigin As String)
        ' The index is chosen before any segment is written, so the key buffer content always
        ' refers to the index just selected.
        SetIndex(0, 21)
        KeyBuffer.WriteStringRaw(pvstrAD, 0, 1)
        KeyBuffer.WriteStringRaw(pvstrDestination, 1, 3)
        KeyBuffer.WriteStringRaw(pvstrComm, 4, 8)
        KeyBuffer.WriteStringRaw(pvstrDelTerms, 12, 3)
        KeyBuffer.WriteStringRaw(pvstrTrxType1, 15, 1)
        KeyBuffer.WriteStringRaw(pvstrTrxType2, 16, 1)
        KeyBuffer.WriteStringRaw(pvstrMode, 17, 1)
        KeyBuffer.WriteStringRaw(pvstrOrigin, 18, 3)
    End Sub

    ''' <summary>
    ''' This delegates unchanged to WriteFullKey and exists as a separately named entry point.
    ''' </summary>
    Public Sub WriteFullKeyCopy(ByVal pvstrAD As String, ByVal pvstrDestination As String, ByVal pvstrComm As String, ByVal pvstrDelTerms As String, _
                                ByVal pvstrTrxType1 As String, ByVal pvstrTrxType2 As String, ByVal pvstrMode As String, ByVal pvstrOrigin As String)
        WriteFullKey(pvstrAD, pvstrDestination, pvstrComm, pvstrDelTerms, pvstrTrxType1, pvstrTrxType2, pvstrMode, pvstrOrigin)
    End Sub

    ''' <summary>
    ''' Each argument comes from a record field of exactly the segment's width, so the key is a
    ''' faithful copy of the current record. All eight GetRecord calls return the same object.
    ''' </summary>
    Public Sub WriteFullKeyFromRecord()
        WriteFullKey(GetRecord().AdIndicator, GetRecord().sDestination, GetRecord().sISCommCode, GetRecord().sDelTerms, GetRecord().sTrxType1, GetRecord().sTrxType2, GetRecord().sMode, GetRecord().sOrigin)
    End Sub

    ''' <summary>
    ''' Same segment layout as WriteFullKey minus the 3-wide origin, giving 21 − 3 = 18. This
    ''' matches the length given for index 1.
    ''' </summary>
    Public Sub WriteShortKey(ByVal pvstrAD As String, ByVal pvstrDestination As String, ByVal pvstrComm As String, ByVal pvstrDelTerms As String, _
                             ByVal pvstrTrxType1 As String, ByVal pvstrTrxType2 As String, ByVal pvstrMode As String)
        ' The origin bytes from an earlier full key may still sit at 18–20 in the key buffer.
        ' Index 1 uses only the first 18.
        SetIndex(1, 18)
        KeyBuffer.WriteStringRaw(pvstrAD, 0, 1)
        KeyBuffer.WriteStringRaw(pvstrDestination, 1, 3)
        KeyBuffer.WriteStringRaw(pvstrComm, 4, 8)
        KeyBuffer.WriteStringRaw(pvstrDelTerms, 12, 3)
        KeyBuffer.WriteStringRaw(pvstrTrxType1, 15, 1)
        KeyBuffer.WriteStringRaw(pvstrTrxType2, 16, 1)
        KeyBuffer.WriteStringRaw(pvstrMode, 17, 1)
    End Sub

    Public Sub WriteShortKeyCopy(ByVal pvstrAD As String, ByVal pvstrDestination As String, ByVal pvstrComm As String, ByVal pvstrDelTerms As String, _
                                 ByVal pvstrTrxType1 As String, ByVal pvstrTrxType2 As String, ByVal pvstrMode As String)
        WriteShortKey(pvstrAD, pvstrDestination, pvstrComm, pvstrDelTerms, pvstrTrxType1, pvstrTrxType2, pvstrMode)
    End Sub

    ''' <summary>
    ''' Builds the index 1 key from the current record's first seven key fields.
    ''' </summary>
    Public Sub WriteShortKeyFromRecord()
        WriteShortKey(GetRecord().AdIndicator, GetRecord().sDestination, GetRecord().sISCommCode, GetRecord().sDelTerms, GetRecord().sTrxType1, GetRecord().sTrxType2, GetRecord().sMode)
    End Sub

    ''' <summary>
    ''' This returns the live record, not a copy. Changes made through it go straight into the
    ''' table's buffer.
    ''' </summary>
    Public Function GetRecord() As DalleNex.IMTWTRADRecord
        Return tradeRecord
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException unless the object passed in is a WtrTradeRecord. The
    ''' caller's object becomes the current record and is shared rather than copied.
    ''' </summary>
    Public Sub SetRecord(ByVal pvRecord As DalleNex.IMTWTRADRecord)
        tradeRecord = DirectCast(pvRecord, WtrTradeRecord)
        ' RecordBuffer must be rebound, or the table would keep reading and writing the previous
        ' record's buffer.
        RecordBuffer = tradeRecord._recordBuffer2
    End Sub

#End Region

End Class

''' <summary>
''' Table wrapper for AccountPeriodRecord. It has an Int32 id key on index 0 and a 12-wide code key
''' on index 1, and it follows the same setup, open and rebinding pattern as WtrTradeTable.
''' </summary>
Friend NotInheritable Class AccountPeriodTable2
    Inherits TableBase

    Private periodRecord As AccountPeriodRecord

    ''' <summary>
    ''' Buffers are built here but the table is not opened. The other constructors also open it and
    ''' seed the id key.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287126138)
        InitialiseObject(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(ByVal pvstrIniFolder As String)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287126138)
        InitialiseObject(pvstrIniFolder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub
    Public Sub New(ByVal pvstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287126138)
        InitialiseObject(pvstrIniFolder, vfiOpenMode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub
    ''' <summary>
    ''' An empty table name falls back to the default lookup. A name of Nothing would fail on the
    ''' Length check.
    ''' </summary>
    Public Sub New(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal viOpenMode As DalleNex.btrOpen)
        MyBase.New()

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287126138)
        End If
        InitialiseObject(vstrIniFolder, viOpenMode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub

    ''' <summary>
    ''' This returns the default name regardless of any custom name in _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126138)
        End Get
    End Property

    ''' <summary>
    ''' The same rebuild sequence as WtrTradeTable.ReIndex: a conditional Zap, file creation, then
    ''' CompactInto toward a new AccountPeriodTable2 opened on the new file.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287126091))
        Return CompactInto(Me, New AccountPeriodTable2(GetFolderPath(), ResourceStrings.Lookup(1287126091), _openMode), ResourceStrings.Lookup(1287126091))
    End Function

#Region " Initialisation Procedures "

    ''' <summary>
    ''' A new AccountPeriodRecord replaces the current one, and RecordBuffer is pointed at its
    ''' buffer.
    ''' </summary>
    Private Sub InitialiseObject(ByVal vstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126054)

        periodRecord = New AccountPeriodRecord

        RecordBuffer = periodRecord._recordBuffer2
        ' The key buffer is named from _keyPrefix plus the digit 0 and created 4 wide.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)

        SetFolderPath(vstrIniFolder)
        _openMode = vfiOpenMode
    End Sub

    ''' <summary>
    ''' Appends the separator if it is missing, picks the table name, rebuilds the buffers, opens
    ''' with the transaction source, and seeds the id key even if the open fails.
    ''' </summary>
    Friend Function OpenFile(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal vfiOpenMode As DalleNex.btrOpen, ByVal viTransSource As DalleNex.TransactionIds) As Boolean
        If Not vstrIniFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then vstrIniFolder = vstrIniFolder & ResourceStrings.Lookup(1287122108)

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287126138)
        End If

        InitialiseObject(vstrIniFolder, vfiOpenMode)

        OpenFile = OpenWithModeAndTransaction(vfiOpenMode, viTransSource)

        WriteUniqueIdFromRecord()

    End Function

#End Region

#Region " Recordset Properties & Methods "

    ''' <summary>
    ''' Index 0 takes a 4-wide key, filled with the Int32 id at offset 0.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal plUniqueId As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(plUniqueId, 0)
    End Sub

    Public Sub WriteUniqueIdCopy(ByVal plUniqueId As Integer)
        WriteUniqueId(plUniqueId)
    End Sub

    ''' <summary>
    ''' Uses the id at record offset 0, so a new record gives whatever id its fresh buffer holds.
    ''' </summary>
    Public Sub WriteUniqueIdFromRecord()
        WriteUniqueId(GetRecord().lUniqueID)
    End Sub

    ''' <summary>
    ''' Index 1 takes the full 12-wide code, the same width as the record's sCode field.
    ''' </summary>
    Public Sub WriteCode(ByVal psCode As String)
        SetIndex(1, 12)
        KeyBuffer.WriteStringRaw(psCode, 0, 12)
    End Sub

    Public Sub WriteCodeCopy(ByVal psCode As String)
        WriteCode(psCode)
    End Sub

    ''' <summary>
    ''' Copies the current record's code into the index 1 key.
    ''' </summary>
    Public Sub WriteCodeFromRecord()
        WriteCode(GetRecord().sCode)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAPCREVRecord
        Return periodRecord
    End Function

    ''' <summary>
    ''' DirectCast requires an AccountPeriodRecord instance. The rebinding keeps table I/O on the
    ''' new record's buffer.
    ''' </summary>
    Public Sub SetRecord(ByVal pvRecord As DalleNex.IMTAPCREVRecord)
        periodRecord = DirectCast(pvRecord, AccountPeriodRecord)
        RecordBuffer = periodRecord._recordBuffer2
    End Sub

#End Region
End Class

''' <summary>
''' Table wrapper for AccountStructureRecord, with a single 4-wide id key on index 0. Otherwise it
''' follows the same constructor, ReIndex, OpenFile and SetRecord pattern as the other tables.
''' </summary>
Friend NotInheritable Class AccountStructureTable
    Inherits TableBase

    Private structureRecord As AccountStructureRecord

    ''' <summary>
    ''' Prepares the buffers only. The remaining constructors open the table and seed the id key.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287126018)
        InitialiseObject(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(ByVal pvstrIniFolder As String)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287126018)
        InitialiseObject(pvstrIniFolder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub
    Public Sub New(ByVal pvstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287126018)
        InitialiseObject(pvstrIniFolder, vfiOpenMode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub
    ''' <summary>
    ''' A non-empty vstrTableName overrides the default file name before the buffers are set up and
    ''' the table is opened.
    ''' </summary>
    Public Sub New(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal viOpenMode As DalleNex.btrOpen)
        MyBase.New()

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287126018)
        End If
        InitialiseObject(vstrIniFolder, viOpenMode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126018)
        End Get
    End Property

    ''' <summary>
    ''' The rebuild sequence is shared with the other tables: conditional Zap, CreateFile, then
    ''' CompactInto toward a freshly opened AccountStructureTable.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287126035))
        Return CompactInto(Me, New AccountStructureTable(GetFolderPath(), ResourceStrings.Lookup(1287126035), _openMode), ResourceStrings.Lookup(1287126035))
    End Function

#Region " Initialisation Procedures "

    ''' <summary>
    ''' The key buffer is 4 wide, which exactly fits the Int32 id used for index 0.
    ''' </summary>
    Private Sub InitialiseObject(ByVal vstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126510)

        structureRecord = New AccountStructureRecord

        RecordBuffer = structureRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)

        SetFolderPath(vstrIniFolder)
        _openMode = vfiOpenMode
    End Sub

    ''' <summary>
    ''' Returns the open result and seeds the id key afterwards, whatever that result is.
    ''' </summary>
    Friend Function OpenFile(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal vfiOpenMode As DalleNex.btrOpen, ByVal viTransSource As DalleNex.TransactionIds) As Boolean
        If Not vstrIniFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then vstrIniFolder = vstrIniFolder & ResourceStrings.Lookup(1287122108)

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287126018)
        End If

        InitialiseObject(vstrIniFolder, vfiOpenMode)

        OpenFile = OpenWithModeAndTransaction(vfiOpenMode, viTransSource)

        WriteUniqueIdFromRecord()

    End Function

#End Region

#Region " Recordset Properties & Methods "

    ''' <summary>
    ''' SetIndex selects index 0 with length 4, then the id is written at key offset 0.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal plUniqueId As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(plUniqueId, 0)
    End Sub

    Public Sub WriteUniqueIdCopy(ByVal plUniqueId As Integer)
        WriteUniqueId(plUniqueId)
    End Sub

    ''' <summary>
    ''' Takes the id from offset 0 of the current record.
    ''' </summary>
    Public Sub WriteUniqueIdFromRecord()
        WriteUniqueId(GetRecord().lUniqueID)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAPCRSTRecord
        Return structureRecord
    End Function

    ''' <summary>
    ''' Non-AccountStructureRecord implementations cause InvalidCastException. Rebinding
    ''' RecordBuffer keeps reads and writes on the installed record.
    ''' </summary>
    Public Sub SetRecord(ByVal pvRecord As DalleNex.IMTAPCRSTRecord)
        structureRecord = DirectCast(pvRecord, AccountStructureRecord)
        RecordBuffer = structureRecord._recordBuffer2
    End Sub

#End Region
End Class

''' <summary>
''' Table wrapper for NarrativeRecord, with one 40-wide text key on index 0 taken from the record's
''' first field.
''' </summary>
Friend NotInheritable Class NarrativeTable
    Inherits TableBase

    ''' <summary>
    ''' The current record. It shares its buffer with the inherited RecordBuffer, as in the other
    ''' tables.
    ''' </summary>
    Private narrativeRecord As NarrativeRecord

    ''' <summary>
    ''' Buffers only, with no open and no key write.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287113540)
        InitialiseObject(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(ByVal pvstrIniFolder As String)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287113540)
        InitialiseObject(pvstrIniFolder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteDescriptionFromRecord()
    End Sub
    Public Sub New(ByVal pvstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287113540)
        InitialiseObject(pvstrIniFolder, vfiOpenMode)
        OpenTable()
        WriteDescriptionFromRecord()
    End Sub
    ''' <summary>
    ''' An empty vstrTableName keeps the default name. The other constructors always use the
    ''' default.
    ''' </summary>
    Public Sub New(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal viOpenMode As DalleNex.btrOpen)
        MyBase.New()

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287113540)
        End If
        InitialiseObject(vstrIniFolder, viOpenMode)
        OpenTable()
        WriteDescriptionFromRecord()
    End Sub

    ''' <summary>
    ''' Always the default name, independent of _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287113540)
        End Get
    End Property

    ''' <summary>
    ''' Same rebuild steps as the other tables, targeting a new NarrativeTable on the created file.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287113556))
        Return CompactInto(Me, New NarrativeTable(GetFolderPath(), ResourceStrings.Lookup(1287113556), _openMode), ResourceStrings.Lookup(1287113556))
    End Function

#Region " Initialisation Procedures "

    ''' <summary>
    ''' Both the record buffer (4000 wide) and the 40-wide key buffer are recreated on every call.
    ''' </summary>
    Private Sub InitialiseObject(ByVal vstrIniFolder As String, ByVal vfiOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113506)

        narrativeRecord = New NarrativeRecord

        RecordBuffer = narrativeRecord._recordBuffer2
        ' 40 wide, matching the single 40-wide key that WriteDescription writes.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 40)

        SetFolderPath(vstrIniFolder)
        _openMode = vfiOpenMode
    End Sub

    ''' <summary>
    ''' Appends the separator if missing, chooses the table name, rebuilds the buffers, opens, then
    ''' seeds the key from the new record.
    ''' </summary>
    Friend Function OpenFile(ByVal vstrIniFolder As String, ByVal vstrTableName As String, ByVal vfiOpenMode As DalleNex.btrOpen, ByVal viTransSource As DalleNex.TransactionIds) As Boolean
        If Not vstrIniFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then vstrIniFolder = vstrIniFolder & ResourceStrings.Lookup(1287122108)

        If vstrTableName.Length > 0 Then
            _fileName = vstrTableName
        Else
            _fileName = ResourceStrings.Lookup(1287113540)
        End If

        InitialiseObject(vstrIniFolder, vfiOpenMode)

        OpenFile = OpenWithModeAndTransaction(vfiOpenMode, viTransSource)

        WriteDescriptionFromRecord()

    End Function

#End Region

#Region " Recordset Properties & Methods "

    ''' <summary>
    ''' The whole 40-wide key is written at once for index 0. Longer input is limited by the 40
    ''' passed to WriteStringRaw.
    ''' </summary>
    Public Sub WriteDescription(ByVal psRecData As String)
        SetIndex(0, 40)
        KeyBuffer.WriteStringRaw(psRecData, 0, 40)
    End Sub

    Public Sub WriteDescriptionCopy(ByVal psRecData As String)
        WriteDescription(psRecData)
    End Sub

    ''' <summary>
    ''' The Narrative overload with no argument reads record positions 0–39, which are copied into
    ''' the key.
    ''' </summary>
    Public Sub WriteDescriptionFromRecord()
        WriteDescription(GetRecord().Narrative())
    End Sub

    Public Function GetRecord() As NarrativeRecord
        Return narrativeRecord
    End Function

    ''' <summary>
    ''' No cast is needed because the parameter is already a NarrativeRecord. The reference is
    ''' stored as is and the buffer is rebound.
    ''' </summary>
    Public Sub SetRecord(ByVal pvRecord As NarrativeRecord)
        narrativeRecord = pvRecord
        RecordBuffer = narrativeRecord._recordBuffer2
    End Sub

#End Region
End Class

''' <summary>
''' A 259-wide setup record: an Int32 id, a 12-wide code, a 40-wide description, three one-character
''' flags at 56–58 and a 200-wide tail.
''' </summary>
Friend NotInheritable Class AccountSetupRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPCSTSRecord

    Public Sub New()
        MyBase.New()
        ' The width of 259 equals 59 + 200, the end of sUnused.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126524), 259)
    End Sub

#Region " Interface Properties "

    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPCSTSRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property sCode() As String Implements DalleNex.IMTAPCSTSRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(4, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 12)
        End Set
    End Property

    Public Property sDescription() As String Implements DalleNex.IMTAPCSTSRecord.sDescription
        Get
            Return _recordBuffer2.ReadStringRaw(16, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 40)
        End Set
    End Property

    ''' <summary>
    ''' The three one-character fields at 56, 57 and 58 sit back to back with no gap.
    ''' </summary>
    Public Property sDefault() As String Implements DalleNex.IMTAPCSTSRecord.sDefault
        Get
            Return _recordBuffer2.ReadStringRaw(56, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 56, 1)
        End Set
    End Property

    Public Property sAllowPostings() As String Implements DalleNex.IMTAPCSTSRecord.sAllowPostings
        Get
            Return _recordBuffer2.ReadStringRaw(57, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 57, 1)
        End Set
    End Property

    Public Property sAllowDeletion() As String Implements DalleNex.IMTAPCSTSRecord.sAllowDeletion
        Get
            Return _recordBuffer2.ReadStringRaw(58, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 58, 1)
        End Set
    End Property

    ''' <summary>
    ''' This tail runs from 59 to 258, the last position of the buffer.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTAPCSTSRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(59, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 59, 200)
        End Set
    End Property

    ''' <summary>
    ''' The clone gets its own buffer from its constructor, and CopyFrom fills it from this record.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPCSTSRecord Implements DalleNex.IMTAPCSTSRecord.Clone
        Dim clsTemp As AccountSetupRecord = New AccountSetupRecord
        clsTemp._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = clsTemp
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class

''' <summary>
''' Keeps one lazily created ResourceManager and an optional culture. HideModuleName lets callers
''' use these members without the module name.
''' </summary>
<Global.System.Diagnostics.DebuggerNonUserCode(), _
 Global.Microsoft.VisualBasic.HideModuleName(), _
 Global.System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
Friend Module LocalizedStrings

    ''' <summary>
    ''' Null until GetResourceManager first runs. After that the same instance is returned.
    ''' </summary>
    Private resourceMan As Global.System.Resources.ResourceManager

    ''' <summary>
    ''' Null until SetCulture is called, and GetCulture returns it unchanged.
    ''' </summary>
    Private resourceCulture As Global.System.Globalization.CultureInfo

    ''' <summary>
    ''' Builds the manager from a looked-up base name and this module's assembly, then caches it.
    ''' </summary>
    Friend Function GetResourceManager() As Global.System.Resources.ResourceManager
        ' The new manager is assigned through a temporary, and the cached field is filled only
        ' when it is still Nothing.
        If Object.ReferenceEquals(resourceMan, Nothing) Then
            Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(ResourceStrings.Lookup(1287113523), GetType(LocalizedStrings).Assembly)
            resourceMan = temp
        End If
        Return resourceMan
    End Function

    ''' <summary>
    ''' Returns Nothing unless SetCulture has supplied a culture.
    ''' </summary>
    Friend Function GetCulture() As Global.System.Globalization.CultureInfo
        Return resourceCulture
    End Function

    ''' <summary>
    ''' Stores the culture for later GetCulture calls. Nothing in this module applies it to lookups.
    ''' </summary>
    Friend Sub SetCulture(ByVal value As Global.System.Globalization.CultureInfo)
        resourceCulture = value
    End Sub
End Module

''' <summary>
''' A 216-wide trade record with the same field offsets and widths as WtrTradeRecord, under a
''' different buffer name and interface. A layout change in one class is not picked up by the other.
''' </summary>
Friend NotInheritable Class AtrTradeRecord
    Inherits RecordBase
    Implements DalleNex.IMTATRADRecord

    Public Sub New()
        MyBase.New()
        ' Same width as WtrTradeRecord, so matching properties map to matching offsets.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124892), 216)
    End Sub

#Region " Interface Properties "

    Public Property sRetDate() As String Implements DalleNex.IMTATRADRecord.sRetDate
        Get
            Return _recordBuffer2.ReadStringRaw(0, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 8)
        End Set
    End Property

    Public Property iRetPage() As Short Implements DalleNex.IMTATRADRecord.iRetPage
        Get
            Return _recordBuffer2.ReadInt16(8)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 8)
        End Set
    End Property

    Public Property iRetLine() As Short Implements DalleNex.IMTATRADRecord.iRetLine
        Get
            Return _recordBuffer2.ReadInt16(10)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 10)
        End Set
    End Property

    Public Property sBranch() As String Implements DalleNex.IMTATRADRecord.sBranch
        Get
            Return _recordBuffer2.ReadStringRaw(12, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 3)
        End Set
    End Property

    ''' <summary>
    ''' As in WtrTradeRecord, this one-character field at 15 is followed by a 10-wide code at 16–25.
    ''' </summary>
    Public Property AdIndicator() As String Implements DalleNex.IMTATRADRecord.AdIndicator
        Get
            Return _recordBuffer2.ReadStringRaw(15, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 15, 1)
        End Set
    End Property

    Public Property sCode() As String Implements DalleNex.IMTATRADRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(16, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 10)
        End Set
    End Property

    Public Property sPeriod() As String Implements DalleNex.IMTATRADRecord.sPeriod
        Get
            Return _recordBuffer2.ReadStringRaw(26, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 26, 4)
        End Set
    End Property

    Public Property iOrdLine() As Short Implements DalleNex.IMTATRADRecord.iOrdLine
        Get
            Return _recordBuffer2.ReadInt16(30)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 30)
        End Set
    End Property

    Public Property lOrdNum() As Integer Implements DalleNex.IMTATRADRecord.lOrdNum
        Get
            Return _recordBuffer2.ReadInt32(32)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 32)
        End Set
    End Property

    Public Property lBatch() As Integer Implements DalleNex.IMTATRADRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(36)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 36)
        End Set
    End Property

    Public Property lIntraKey() As Integer Implements DalleNex.IMTATRADRecord.lIntraKey
        Get
            Return _recordBuffer2.ReadInt32(40)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 40)
        End Set
    End Property

    Public Property sISCommCode() As String Implements DalleNex.IMTATRADRecord.sISCommCode
        Get
            Return _recordBuffer2.ReadStringRaw(44, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 44, 8)
        End Set
    End Property

    Public Property sCurCode() As String Implements DalleNex.IMTATRADRecord.sCurCode
        Get
            Return _recordBuffer2.ReadStringRaw(52, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 52, 3)
        End Set
    End Property

    Public Property sCurSource() As String Implements DalleNex.IMTATRADRecord.sCurSource
        Get
            Return _recordBuffer2.ReadStringRaw(55, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 55, 1)
        End Set
    End Property

    Public Property sngRate() As Single Implements DalleNex.IMTATRADRecord.sngRate
        Get
            Return _recordBuffer2.ReadSingle(56)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 56)
        End Set
    End Property

    ''' <summary>
    ''' The Decimals again occupy 60, 68, 76 and 84, each 8 wide.
    ''' </summary>
    Public Property Amount() As Decimal Implements DalleNex.IMTATRADRecord.Amount
        Get
            Return _recordBuffer2.ReadDecimal(60)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 60)
        End Set
    End Property

    Public Property ForeignAmount() As Decimal Implements DalleNex.IMTATRADRecord.ForeignAmount
        Get
            Return _recordBuffer2.ReadDecimal(68)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 68)
        End Set
    End Property

    Public Property cReval() As Decimal Implements DalleNex.IMTATRADRecord.cReval
        Get
            Return _recordBuffer2.ReadDecimal(76)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 76)
        End Set
    End Property

    Public Property EmuAmount() As Decimal Implements DalleNex.IMTATRADRecord.EmuAmount
        Get
            Return _recordBuffer2.ReadDecimal(84)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 84)
        End Set
    End Property

    Public Property sngEMURate() As Single Implements DalleNex.IMTATRADRecord.sngEMURate
        Get
            Return _recordBuffer2.ReadSingle(92)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 92)
        End Set
    End Property

    Public Property sDelTerms() As String Implements DalleNex.IMTATRADRecord.sDelTerms
        Get
            Return _recordBuffer2.ReadStringRaw(96, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 96, 3)
        End Set
    End Property

    Public Property sTrxType1() As String Implements DalleNex.IMTATRADRecord.sTrxType1
        Get
            Return _recordBuffer2.ReadStringRaw(99, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 99, 1)
        End Set
    End Property

    Public Property lNetMass() As Integer Implements DalleNex.IMTATRADRecord.lNetMass
        Get
            Return _recordBuffer2.ReadInt32(100)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 100)
        End Set
    End Property

    Public Property lISSuppUnits() As Integer Implements DalleNex.IMTATRADRecord.lISSuppUnits
        Get
            Return _recordBuffer2.ReadInt32(104)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 104)
        End Set
    End Property

    Public Property sTrxType2() As String Implements DalleNex.IMTATRADRecord.sTrxType2
        Get
            Return _recordBuffer2.ReadStringRaw(108, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 108, 1)
        End Set
    End Property

    Public Property sDestination() As String Implements DalleNex.IMTATRADRecord.sDestination
        Get
            Return _recordBuffer2.ReadStringRaw(109, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 109, 3)
        End Set
    End Property

    Public Property sMode() As String Implements DalleNex.IMTATRADRecord.sMode
        Get
            Return _recordBuffer2.ReadStringRaw(112, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 112, 1)
        End Set
    End Property

    Public Property sOrigin() As String Implements DalleNex.IMTATRADRecord.sOrigin
        Get
            Return _recordBuffer2.ReadStringRaw(113, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 113, 3)
        End Set
    End Property

    Public Property lNoConsign() As Integer Implements DalleNex.IMTATRADRecord.lNoConsign
        Get
            Return _recordBuffer2.ReadInt32(116)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 116)
        End Set
    End Property

    Public Property sTradRef() As String Implements DalleNex.IMTATRADRecord.sTradRef
        Get
            Return _recordBuffer2.ReadStringRaw(120, 14)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 120, 14)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTATRADRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(134, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 134, 20)
        End Set
    End Property

    ''' <summary>
    ''' The flag sits at 154 and the quantity starts at 156, so 155 is mapped by no property here
    ''' either.
    ''' </summary>
    Public Property sInclSSD() As String Implements DalleNex.IMTATRADRecord.sInclSSD
        Get
            Return _recordBuffer2.ReadStringRaw(154, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 154, 1)
        End Set
    End Property

    Public Property sngQty() As Single Implements DalleNex.IMTATRADRecord.sngQty
        Get
            Return _recordBuffer2.ReadSingle(156)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 156)
        End Set
    End Property

    Public Property GoodsMovementReference() As String Implements DalleNex.IMTATRADRecord.GoodsMovementReference
        Get
            Return _recordBuffer2.ReadStringRaw(160, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 160, 8)
        End Set
    End Property

    Public Property dGMVDate() As Integer Implements DalleNex.IMTATRADRecord.dGMVDate
        Get
            Return _recordBuffer2.ReadInt32(168)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 168)
        End Set
    End Property

    Public Property dInvDate() As Integer Implements DalleNex.IMTATRADRecord.dInvDate
        Get
            Return _recordBuffer2.ReadInt32(172)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 172)
        End Set
    End Property

    Public Property dChgDate() As Integer Implements DalleNex.IMTATRADRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(176)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 176)
        End Set
    End Property

    ''' <summary>
    ''' ChangedBy ends at 182 and sUnused starts at 186, which leaves 183–185 unmapped.
    ''' </summary>
    Public Property ChangedBy() As String Implements DalleNex.IMTATRADRecord.ChangedBy
        Get
            Return _recordBuffer2.ReadStringRaw(180, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 180, 3)
        End Set
    End Property

    ''' <summary>
    ''' This tail at 186–215 ends at the buffer width of 216.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTATRADRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(186, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 186, 30)
        End Set
    End Property

    ''' <summary>
    ''' The returned AtrTradeRecord keeps its own constructor-made buffer, which CopyFrom fills from
    ''' this one.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTATRADRecord Implements DalleNex.IMTATRADRecord.Clone
        Dim clsTemp As AtrTradeRecord = New AtrTradeRecord
        clsTemp._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = clsTemp
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class
