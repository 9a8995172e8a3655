''' <summary>
''' Maps a 326-byte purchase order detail line onto typed properties, each reading or writing a
''' fixed offset and width of the one RecordBuffer made in the constructor. The fields cover the
''' buffer with no gaps, from lPONum at byte 0 to sUnused ending at byte 325. Inserting, widening or
''' moving a field therefore means shifting every later offset and the buffer length together. Text
''' is fixed-width raw bytes, dates are Int32, quantities and percentages are 4-byte Singles, and
''' money values take 8-byte Decimal slots.
''' </summary>
Friend NotInheritable Class PurchaseOrderDetailRecord
    Inherits RecordBase
    Implements IMTAPOBDRecord

#Region "IMTAPOBDRecord Interface Implementation"
    Public Sub New()
        ' 326 is exactly the end of the last field, sUnused at 276-325.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126672), 326)
    End Sub

    ''' <summary>
    ''' lPONum (0-3) and iLine (4-5) open the record, the order number first and then its line.
    ''' </summary>
    Public Property lPONum() As Integer Implements IMTAPOBDRecord.lPONum
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property iLine() As Short Implements IMTAPOBDRecord.iLine
        Get
            Return _recordBuffer2.ReadInt16(4)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 4)
        End Set
    End Property
    ''' <summary>
    ''' Three code strings run back to back: sPCode at 6-25, sANACode at 26-45 and the 30-byte
    ''' sSuppPCode at 46-75.
    ''' </summary>
    Public Property sPCode() As String Implements IMTAPOBDRecord.sPCode
        Get
            Return _recordBuffer2.ReadStringRaw(6, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 6, 20)
        End Set
    End Property
    Public Property sANACode() As String Implements IMTAPOBDRecord.sANACode
        Get
            Return _recordBuffer2.ReadStringRaw(26, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 26, 20)
        End Set
    End Property
    Public Property sSuppPCode() As String Implements IMTAPOBDRecord.sSuppPCode
        Get
            Return _recordBuffer2.ReadStringRaw(46, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 46, 30)
        End Set
    End Property
    Public Property dPODate() As Integer Implements IMTAPOBDRecord.dPODate
        Get
            ' Int32 at 76-79, returned without any date conversion.
            Return _recordBuffer2.ReadInt32(76)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 76)
        End Set
    End Property
    ''' <summary>
    ''' Ordered quantity as a 4-byte Single at 80-83, followed directly by the 8-byte cUnitPrice at
    ''' 84-91.
    ''' </summary>
    Public Property sngOrdQty() As Single Implements IMTAPOBDRecord.sngOrdQty
        Get
            Return _recordBuffer2.ReadSingle(80)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 80)
        End Set
    End Property
    Public Property cUnitPrice() As Decimal Implements IMTAPOBDRecord.cUnitPrice
        Get
            Return _recordBuffer2.ReadDecimal(84)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 84)
        End Set
    End Property
    ''' <summary>
    ''' sngGrWeight (92-95) and sngDiscPerc (96-99) are Singles. The Decimal cDiscAmt follows at
    ''' 100-107; nothing here keeps the discount percentage and amount consistent with each other.
    ''' </summary>
    Public Property sngGrWeight() As Single Implements IMTAPOBDRecord.sngGrWeight
        Get
            Return _recordBuffer2.ReadSingle(92)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 92)
        End Set
    End Property
    Public Property sngDiscPerc() As Single Implements IMTAPOBDRecord.sngDiscPerc
        Get
            Return _recordBuffer2.ReadSingle(96)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 96)
        End Set
    End Property
    Public Property cDiscAmt() As Decimal Implements IMTAPOBDRecord.cDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(100)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 100)
        End Set
    End Property
    ''' <summary>
    ''' Two 2-byte rates, iDefVATRate at 108 and iVATRate at 110, bring the offset to 112 for the
    ''' 8-byte cNetAmt (112-119) and cVATAmt (120-127).
    ''' </summary>
    Public Property iDefVATRate() As Short Implements IMTAPOBDRecord.iDefVATRate
        Get
            Return _recordBuffer2.ReadInt16(108)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 108)
        End Set
    End Property
    Public Property iVATRate() As Short Implements IMTAPOBDRecord.iVATRate
        Get
            Return _recordBuffer2.ReadInt16(110)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 110)
        End Set
    End Property
    ''' <summary>
    ''' This property does not work out the net amount from quantity, price or discount; it only
    ''' stores what the caller writes.
    ''' </summary>
    Public Property cNetAmt() As Decimal Implements IMTAPOBDRecord.cNetAmt
        Get
            Return _recordBuffer2.ReadDecimal(112)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 112)
        End Set
    End Property
    Public Property cVATAmt() As Decimal Implements IMTAPOBDRecord.cVATAmt
        Get
            Return _recordBuffer2.ReadDecimal(120)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 120)
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAPOBDRecord.sDesc
        Get
            ' The widest text field, 72 bytes at 128-199.
            Return _recordBuffer2.ReadStringRaw(128, 72)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 128, 72)
        End Set
    End Property
    ''' <summary>
    ''' Five 4-byte Single quantities run from 200 to 219: sngBOQty, sngRecQty, sngInvQty,
    ''' sngRecdTDQty and sngInvdTDQty. No property here derives one from another.
    ''' </summary>
    Public Property sngBOQty() As Single Implements IMTAPOBDRecord.sngBOQty
        Get
            Return _recordBuffer2.ReadSingle(200)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 200)
        End Set
    End Property
    Public Property sngRecQty() As Single Implements IMTAPOBDRecord.sngRecQty
        Get
            Return _recordBuffer2.ReadSingle(204)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 204)
        End Set
    End Property
    Public Property sngInvQty() As Single Implements IMTAPOBDRecord.sngInvQty
        Get
            Return _recordBuffer2.ReadSingle(208)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 208)
        End Set
    End Property
    Public Property sngRecdTDQty() As Single Implements IMTAPOBDRecord.sngRecdTDQty
        Get
            Return _recordBuffer2.ReadSingle(212)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 212)
        End Set
    End Property
    Public Property sngInvdTDQty() As Single Implements IMTAPOBDRecord.sngInvdTDQty
        Get
            Return _recordBuffer2.ReadSingle(216)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 216)
        End Set
    End Property
    Public Property cInvPPU() As Decimal Implements IMTAPOBDRecord.cInvPPU
        Get
            ' 8-byte slot at 220-227, just before the one-byte fields at 228 and 229.
            Return _recordBuffer2.ReadDecimal(220)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 220)
        End Set
    End Property
    Public Property sStatus() As String Implements IMTAPOBDRecord.sStatus
        Get
            ' The slot is a single byte; sComplete sits directly after it at 229.
            Return _recordBuffer2.ReadStringRaw(228, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 228, 1)
        End Set
    End Property
    Public Property sComplete() As String Implements IMTAPOBDRecord.sComplete
        Get
            Return _recordBuffer2.ReadStringRaw(229, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 229, 1)
        End Set
    End Property
    ''' <summary>
    ''' sCostCentre (230-232), sISCommCode (233-240), sOrigin (241-243) and sGMV (244-251) are
    ''' packed strings of 3, 8, 3 and 8 bytes, ending at 251 so that the Int32 lIntraKey lands at
    ''' 252.
    ''' </summary>
    Public Property sCostCentre() As String Implements IMTAPOBDRecord.sCostCentre
        Get
            Return _recordBuffer2.ReadStringRaw(230, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 230, 3)
        End Set
    End Property
    Public Property sISCommCode() As String Implements IMTAPOBDRecord.sISCommCode
        Get
            Return _recordBuffer2.ReadStringRaw(233, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 233, 8)
        End Set
    End Property
    Public Property sOrigin() As String Implements IMTAPOBDRecord.sOrigin
        Get
            Return _recordBuffer2.ReadStringRaw(241, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 241, 3)
        End Set
    End Property
    Public Property sGMV() As String Implements IMTAPOBDRecord.sGMV
        Get
            Return _recordBuffer2.ReadStringRaw(244, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 244, 8)
        End Set
    End Property
    Public Property lIntraKey() As Integer Implements IMTAPOBDRecord.lIntraKey
        Get
            ' Int32 at 252-255, stored and returned as given.
            Return _recordBuffer2.ReadInt32(252)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 252)
        End Set
    End Property
    ''' <summary>
    ''' The first of two Int32 dates, dExpRecDate at 256-259 and dRevRecDate at 260-263, both
    ''' unconverted.
    ''' </summary>
    Public Property dExpRecDate() As Integer Implements IMTAPOBDRecord.dExpRecDate
        Get
            Return _recordBuffer2.ReadInt32(256)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 256)
        End Set
    End Property
    Public Property dRevRecDate() As Integer Implements IMTAPOBDRecord.dRevRecDate
        Get
            Return _recordBuffer2.ReadInt32(260)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 260)
        End Set
    End Property
    Public Property cInvNet() As Decimal Implements IMTAPOBDRecord.cInvNet
        Get
            ' 8-byte Decimal at 264-271.
            Return _recordBuffer2.ReadDecimal(264)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 264)
        End Set
    End Property
    Public Property sngUnitsClear() As Single Implements IMTAPOBDRecord.sngUnitsClear
        Get
            ' Single at 272-275, the last numeric field before sUnused.
            Return _recordBuffer2.ReadSingle(272)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 272)
        End Set
    End Property
    ''' <summary>
    ''' Fifty bytes at 276-325 fill the buffer to its end. Any change to this width, or a new field
    ''' after it, must be matched by the length given in the constructor.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPOBDRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(276, 50)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 276, 50)
        End Set
    End Property
    ''' <summary>
    ''' Creates a new record, which builds its own 326-byte buffer, loads it from this record's
    ''' buffer through CopyFrom, and returns it as IMTAPOBDRecord.
    ''' </summary>
    Public Function Clone() As IMTAPOBDRecord Implements IMTAPOBDRecord.Clone
        Dim pObj As New PurchaseOrderDetailRecord
        pObj._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return pObj
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class
