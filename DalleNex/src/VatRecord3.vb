''' <summary>
''' Maps a 563-byte VAT transaction record onto a RecordBuffer, with scalar fields at fixed offsets
''' and three 20-element arrays for net amounts, VAT amounts and rates. Scalar properties call the
''' plain Read/Write methods with a single offset. The array properties pass a base offset, the
''' caller's index and the bounds 1 and 20 to the field helpers. Clone builds a new instance and
''' copies this buffer into it.
''' </summary>
Friend NotInheritable Class VatRecord3
    Inherits RecordBase
    Implements DalleNex.IMTAVATRecord

#Region " Construction/Destruction........................................."
    Sub New()
        ' Buffer of 563 bytes. The last mapped field, RcslAmount, ends at 547, so bytes 548–562
        ' have no property here.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123383), 563)
    End Sub
#End Region

#Region " Public Properties................................................."
    Public Property sCurrent() As String Implements DalleNex.IMTAVATRecord.sCurrent
        Get
            sCurrent = _recordBuffer2.ReadStringRaw(0, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 1)
        End Set
    End Property
    Public Property sIndicator() As String Implements DalleNex.IMTAVATRecord.sIndicator
        Get
            sIndicator = _recordBuffer2.ReadStringRaw(1, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1, 1)
        End Set
    End Property
    ''' <summary>
    ''' Int16 at bytes 2–3, the only two-byte numeric field. lBatch then starts at 4.
    ''' </summary>
    Public Property bSysCalced() As Short Implements DalleNex.IMTAVATRecord.bSysCalced
        Get
            bSysCalced = _recordBuffer2.ReadInt16(2)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 2)
        End Set
    End Property
    Public Property lBatch() As Integer Implements DalleNex.IMTAVATRecord.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    ''' <summary>
    ''' Text dates of 8 characters at 8–15 and 16–23, unlike dBatchDate and dChgDate, which are
    ''' Int32 values.
    ''' </summary>
    Public Property sRetDate() As String Implements DalleNex.IMTAVATRecord.sRetDate
        Get
            sRetDate = _recordBuffer2.ReadStringRaw(8, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 8)
        End Set
    End Property
    Public Property sECSLDate() As String Implements DalleNex.IMTAVATRecord.sECSLDate
        Get
            sECSLDate = _recordBuffer2.ReadStringRaw(16, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 8)
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements DalleNex.IMTAVATRecord.dBatchDate
        Get
            dBatchDate = _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 24)
        End Set
    End Property
    Public Property InOutFlag() As String Implements DalleNex.IMTAVATRecord.InOutFlag
        Get
            InOutFlag = _recordBuffer2.ReadStringRaw(28, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 28, 1)
        End Set
    End Property
    ''' <summary>
    ''' The text fields from 28 to 51 pack back to back: flag at 28, code 29–38, ref 39–47, source
    ''' 48–49 and type 50–51. This puts cCost at offset 52.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAVATRecord.sCode
        Get
            sCode = _recordBuffer2.ReadStringRaw(29, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 29, 10)
        End Set
    End Property
    Public Property sRef() As String Implements DalleNex.IMTAVATRecord.sRef
        Get
            sRef = _recordBuffer2.ReadStringRaw(39, 9)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 39, 9)
        End Set
    End Property
    Public Property sSource() As String Implements DalleNex.IMTAVATRecord.sSource
        Get
            sSource = _recordBuffer2.ReadStringRaw(48, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 48, 2)
        End Set
    End Property
    Public Property sType() As String Implements DalleNex.IMTAVATRecord.sType
        Get
            sType = _recordBuffer2.ReadStringRaw(50, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 50, 2)
        End Set
    End Property
    Public Property cCost() As Decimal Implements DalleNex.IMTAVATRecord.cCost
        Get
            cCost = _recordBuffer2.ReadDecimal(52)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 52)
        End Set
    End Property
    ''' <summary>
    ''' One-byte flag at 60, then a 3-byte country code at 61–63, which brings the VAT number to
    ''' offset 64.
    ''' </summary>
    Public Property YenFlag() As String Implements DalleNex.IMTAVATRecord.YenFlag
        Get
            YenFlag = _recordBuffer2.ReadStringRaw(60, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 60, 1)
        End Set
    End Property
    Public Property sCountry() As String Implements DalleNex.IMTAVATRecord.sCountry
        Get
            sCountry = _recordBuffer2.ReadStringRaw(61, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 61, 3)
        End Set
    End Property
    Public Property sVATNum() As String Implements DalleNex.IMTAVATRecord.sVATNum
        Get
            sVATNum = _recordBuffer2.ReadStringRaw(64, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 64, 20)
        End Set
    End Property
    Public Property GoodsOrServices() As String Implements DalleNex.IMTAVATRecord.GoodsOrServices
        Get
            GoodsOrServices = _recordBuffer2.ReadStringRaw(84, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 84, 1)
        End Set
    End Property
    Public Property ChangedBy() As String Implements DalleNex.IMTAVATRecord.ChangedBy
        Get
            ChangedBy = _recordBuffer2.ReadStringRaw(85, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 85, 3)
        End Set
    End Property
    Public Property dChgDate() As Integer Implements DalleNex.IMTAVATRecord.dChgDate
        Get
            dChgDate = _recordBuffer2.ReadInt32(88)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 88)
        End Set
    End Property
    ''' <summary>
    ''' 8-byte decimal at 92–99, directly before the net-amount array at 100.
    ''' </summary>
    Public Property cServiceAmt() As Decimal Implements DalleNex.IMTAVATRecord.cServiceAmt
        Get
            cServiceAmt = _recordBuffer2.ReadDecimal(92)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 92)
        End Set
    End Property
#End Region

#Region " Array Helper Properties.........................................."
    ''' <summary>
    ''' Base 100 with bounds 1 to 20. The 160 bytes before the VAT array at 260 hold 20 eight-byte
    ''' decimals, so index 1 would sit at 100 and index 20 at 252 if the helper counts from the
    ''' lower bound. This property implements no interface member and is reachable only through
    ''' VatRecord3.
    ''' </summary>
    Public Property cNetAmt(ByVal x As Integer) As Decimal
        Get
            cNetAmt = _recordBuffer2.ReadDecimalField(100, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 100, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
    ''' <summary>
    ''' Same scheme at base 260. The 160 bytes up to the rate array at 420 again give 20 decimals of
    ''' 8 bytes.
    ''' </summary>
    Public Property cVATAmt(ByVal x As Integer) As Decimal Implements DalleNex.IMTAVATRecord.cVATAmt
        Get
            cVATAmt = _recordBuffer2.ReadDecimalField(260, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 260, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
    ''' <summary>
    ''' Singles are 4 bytes, so the 20 rates fill 420–499, and sCVATPart begins right after at 500.
    ''' </summary>
    Public Property sngVatRate(ByVal x As Integer) As Single Implements DalleNex.IMTAVATRecord.sngVatRate
        Get
            sngVatRate = _recordBuffer2.ReadSingleField(420, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingleField(Value, 420, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
#End Region

#Region " Public Properties................................................."
    ''' <summary>
    ''' 10-byte text at 500–509. No property maps bytes 510–513, before sHasRCSL at 514.
    ''' </summary>
    Public Property sCVATPart() As String Implements DalleNex.IMTAVATRecord.sCVATPart
        Get
            sCVATPart = _recordBuffer2.ReadStringRaw(500, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 500, 10)
        End Set
    End Property
    Public Property sHasRCSL() As String Implements DalleNex.IMTAVATRecord.sHasRCSL
        Get
            sHasRCSL = _recordBuffer2.ReadStringRaw(514, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 514, 1)
        End Set
    End Property
    ''' <summary>
    ''' One-byte flag at 515. The CIS amounts that follow are 8-byte decimals at 516, 524 and 532.
    ''' </summary>
    Public Property sIsCISTransaction() As String Implements DalleNex.IMTAVATRecord.sIsCISTransaction
        Get
            sIsCISTransaction = _recordBuffer2.ReadStringRaw(515, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 515, 1)
        End Set
    End Property
    Public Property cCISLabourAmt() As Decimal Implements DalleNex.IMTAVATRecord.cCISLabourAmt
        Get
            cCISLabourAmt = _recordBuffer2.ReadDecimal(516)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 516)
        End Set
    End Property
    Public Property cCISMaterialAmt() As Decimal Implements DalleNex.IMTAVATRecord.cCISMaterialAmt
        Get
            cCISMaterialAmt = _recordBuffer2.ReadDecimal(524)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 524)
        End Set
    End Property
    Public Property cCISOtherTaxableAmt() As Decimal Implements DalleNex.IMTAVATRecord.cCISOtherTaxableAmt
        Get
            cCISOtherTaxableAmt = _recordBuffer2.ReadDecimal(532)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 532)
        End Set
    End Property
    Public Property RcslAmount() As Decimal Implements DalleNex.IMTAVATRecord.RcslAmount
        Get
            RcslAmount = _recordBuffer2.ReadDecimal(540)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 540)
        End Set
    End Property
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' New instance of the same 563-byte size, filled by CopyFrom from this buffer.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAVATRecord Implements DalleNex.IMTAVATRecord.Clone
        Dim _clone As New VatRecord3
        _clone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = _clone
    End Function
    ''' <summary>
    ''' Gives the buffer's ComputeChecksum result, not the 563 passed to the constructor.
    ''' </summary>
    Public Function VatRecordSize() As Integer
        VatRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
#End Region
End Class
