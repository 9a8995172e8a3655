''' <summary>
''' Fixed 1303-byte purchase order header. Besides single fields it holds indexed blocks: two
''' address blocks, one approval block and two 20-entry amount blocks. Every field after a block
''' depends on that block's size.
''' </summary>
Friend NotInheritable Class PurchaseOrderHeaderRecord
    Inherits RecordBase
    Implements IMTAPOHDRecord

#Region "IMTAPOHDRecord Interface Implementation"
    ''' <summary>
    ''' Every property below reads or writes _recordBuffer2 at a fixed byte offset, so this buffer
    ''' must exist before any property is touched. Clone also depends on this constructor to give
    ''' the copy a buffer of the same 1303 bytes before copying into it. The buffer's name comes
    ''' from ResourceStrings.Lookup with a fixed key, and the indexed fields below pass a different
    ''' Lookup key of their own.
    ''' </summary>
    Public Sub New()
        ' The 1303 bytes are 1276 bytes of mapped area plus the 27-byte sUnused tail. Bytes 826 to
        ' 827 and 1252 to 1254 are not mapped by any property.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126620), 1303)
    End Sub
    ''' <summary>
    ''' sCode takes bytes 0 to 9. The single-byte flags sStatus and sComplete at 10 and 11 then
    ''' bring the first Int32, lPONum, to offset 12.
    ''' </summary>
    Public Property sCode() As String Implements IMTAPOHDRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
    Public Property sStatus() As String Implements IMTAPOHDRecord.sStatus
        Get
            Return _recordBuffer2.ReadStringRaw(10, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 1)
        End Set
    End Property
    Public Property sComplete() As String Implements IMTAPOHDRecord.sComplete
        Get
            Return _recordBuffer2.ReadStringRaw(11, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 11, 1)
        End Set
    End Property
    ''' <summary>
    ''' lPONum, dPODate, dLstInv and dExpRecDate are four consecutive 4-byte Int32 values at 12, 16,
    ''' 20 and 24. They end at 27, so sSupName starts at 28.
    ''' </summary>
    Public Property lPONum() As Integer Implements IMTAPOHDRecord.lPONum
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property
    ''' <summary>
    ''' The date fields are stored and returned as raw Int32 values, and this class does no date
    ''' conversion in either direction.
    ''' </summary>
    Public Property dPODate() As Integer Implements IMTAPOHDRecord.dPODate
        Get
            Return _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property
    Public Property dLstInv() As Integer Implements IMTAPOHDRecord.dLstInv
        Get
            Return _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 20)
        End Set
    End Property
    Public Property dExpRecDate() As Integer Implements IMTAPOHDRecord.dExpRecDate
        Get
            Return _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 24)
        End Set
    End Property
    ''' <summary>
    ''' sSupName covers 28 to 67 (28 + 40 = 68), which is exactly where the sSupAddr block begins.
    ''' </summary>
    Public Property sSupName() As String Implements IMTAPOHDRecord.sSupName
        Get
            Return _recordBuffer2.ReadStringRaw(28, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 28, 40)
        End Set
    End Property
    ''' <summary>
    ''' The supplier address is four 40-byte lines from 68 to 227 (4 × 40 = 160), and sSupPostCode
    ''' starts at 228. The final argument 4 matches that slot count.
    ''' </summary>
    Public Property sSupAddr(ByVal nIdx As Integer) As String
        Get
            ' The entries sit 40 bytes apart, so the four lines start at 68, 108, 148 and 188.
            ' nIdx is passed straight through to ReadStringField together with the base, the width
            ' and the 1 and 4 arguments.
            Return _recordBuffer2.ReadStringField(68, nIdx, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            ' The setter uses the same base 68, width 40 and 1 and 4 arguments as the getter. If
            ' one side changed without the other, a line written here would read back from a
            ' different slot.
            _recordBuffer2.WriteStringField(Value, 68, nIdx, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
    ''' <summary>
    ''' sSupPostCode is 8 bytes, from 228 to 235, so sSupCountry begins at 236 and runs to 275.
    ''' </summary>
    Public Property sSupPostCode() As String Implements IMTAPOHDRecord.sSupPostCode
        Get
            Return _recordBuffer2.ReadStringRaw(228, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 228, 8)
        End Set
    End Property
    Public Property sSupCountry() As String Implements IMTAPOHDRecord.sSupCountry
        Get
            Return _recordBuffer2.ReadStringRaw(236, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 236, 40)
        End Set
    End Property
    ''' <summary>
    ''' The e-mail fields are 60 wide, the widest single strings in this record. sSupEmail ends at
    ''' 335, where sSupContact starts.
    ''' </summary>
    Public Property sSupEmail() As String Implements IMTAPOHDRecord.sSupEmail
        Get
            Return _recordBuffer2.ReadStringRaw(276, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 276, 60)
        End Set
    End Property
    ''' <summary>
    ''' sSupContact spans 336 to 375. The 2-byte sSupECCode at 376 and 377 then closes the supplier
    ''' group, so the ship-to group opens at 378 with sShpCode.
    ''' </summary>
    Public Property sSupContact() As String Implements IMTAPOHDRecord.sSupContact
        Get
            Return _recordBuffer2.ReadStringRaw(336, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 336, 40)
        End Set
    End Property
    Public Property sSupECCode() As String Implements IMTAPOHDRecord.sSupECCode
        Get
            Return _recordBuffer2.ReadStringRaw(376, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 376, 2)
        End Set
    End Property
    ''' <summary>
    ''' Each ship-to field after sShpCode sits exactly 360 bytes after its supplier counterpart. For
    ''' example, sShpName is at 388 = 28 + 360 and sShpECCode is at 736 = 376 + 360, so moving a
    ''' supplier field without its ship-to twin breaks the pairing.
    ''' </summary>
    Public Property sShpCode() As String Implements IMTAPOHDRecord.sShpCode
        Get
            Return _recordBuffer2.ReadStringRaw(378, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 378, 10)
        End Set
    End Property
    ''' <summary>
    ''' sShpName runs from 388 to 427 and ends directly before the sShpAddr block.
    ''' </summary>
    Public Property sShpName() As String Implements IMTAPOHDRecord.sShpName
        Get
            Return _recordBuffer2.ReadStringRaw(388, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 388, 40)
        End Set
    End Property
    ''' <summary>
    ''' The ship-to address mirrors the supplier block: four 40-byte lines from 428 to 587, then
    ''' sShpPostCode at 588.
    ''' </summary>
    Public Property sShpAddr(ByVal nIdx As Integer) As String Implements IMTAPOHDRecord.sShpAddr
        Get
            ' With a 40-byte step from base 428, the four slots start at 428, 468, 508 and 548.
            ' The last one ends at 587.
            Return _recordBuffer2.ReadStringField(428, nIdx, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            ' The setter repeats the getter's base, width and bounds, so a value written to a slot
            ' reads back from that same slot.
            _recordBuffer2.WriteStringField(Value, 428, nIdx, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
    ''' <summary>
    ''' sShpPostCode spans 588 to 595, the same 8-byte width as sSupPostCode.
    ''' </summary>
    Public Property sShpPostCode() As String Implements IMTAPOHDRecord.sShpPostCode
        Get
            Return _recordBuffer2.ReadStringRaw(588, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 588, 8)
        End Set
    End Property
    ''' <summary>
    ''' sShpCountry covers 596 to 635, and sShpEmail follows at 636.
    ''' </summary>
    Public Property sShpCountry() As String Implements IMTAPOHDRecord.sShpCountry
        Get
            Return _recordBuffer2.ReadStringRaw(596, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 596, 40)
        End Set
    End Property
    ''' <summary>
    ''' sShpEmail takes 636 to 695, matching the 60-byte width of sSupEmail.
    ''' </summary>
    Public Property sShpEmail() As String Implements IMTAPOHDRecord.sShpEmail
        Get
            Return _recordBuffer2.ReadStringRaw(636, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 636, 60)
        End Set
    End Property
    ''' <summary>
    ''' sShpContact spans 696 to 735, just before the 2-byte sShpECCode.
    ''' </summary>
    Public Property sShpContact() As String Implements IMTAPOHDRecord.sShpContact
        Get
            Return _recordBuffer2.ReadStringRaw(696, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 696, 40)
        End Set
    End Property
    ''' <summary>
    ''' sShpECCode occupies 736 and 737 and ends the ship-to group, directly before iCopies.
    ''' </summary>
    Public Property sShpECCode() As String Implements IMTAPOHDRecord.sShpECCode
        Get
            Return _recordBuffer2.ReadStringRaw(736, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 736, 2)
        End Set
    End Property
    ''' <summary>
    ''' iCopies is a 2-byte Int16 at 738 and 739, which places sDesc at 740.
    ''' </summary>
    Public Property iCopies() As Short Implements IMTAPOHDRecord.iCopies
        Get
            ' ReadInt16 reads the 2 bytes as a Short, so the value is limited to the Short range
            ' of -32768 to 32767.
            Return _recordBuffer2.ReadInt16(738)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 738)
        End Set
    End Property
    ''' <summary>
    ''' sDesc spans 740 to 779, and sSuppord follows at 780 for 30 bytes through 809.
    ''' </summary>
    Public Property sDesc() As String Implements IMTAPOHDRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(740, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 740, 40)
        End Set
    End Property
    Public Property sSuppord() As String Implements IMTAPOHDRecord.sSuppord
        Get
            Return _recordBuffer2.ReadStringRaw(780, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 780, 30)
        End Set
    End Property
    ''' <summary>
    ''' sShipVia is 15 bytes, from 810 to 824. That leaves the 1-byte sVATType at 825.
    ''' </summary>
    Public Property sShipVia() As String Implements IMTAPOHDRecord.sShipVia
        Get
            Return _recordBuffer2.ReadStringRaw(810, 15)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 810, 15)
        End Set
    End Property
    Public Property sVATType() As String Implements IMTAPOHDRecord.sVATType
        Get
            Return _recordBuffer2.ReadStringRaw(825, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 825, 1)
        End Set
    End Property
    ''' <summary>
    ''' iDiscDays is at 828, not 826. Bytes 826 and 827 after the 1-byte sVATType are not mapped.
    ''' </summary>
    Public Property iDiscDays() As Short Implements IMTAPOHDRecord.iDiscDays
        Get
            Return _recordBuffer2.ReadInt16(828)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 828)
        End Set
    End Property
    ''' <summary>
    ''' sGarbage at 830 and 831 brings sngDiscPerc to 832.
    ''' </summary>
    Public Property sGarbage() As String Implements IMTAPOHDRecord.sGarbage
        Get
            ' sGarbage is read and written like any other 2-byte string field, and the class gives
            ' its content no meaning.
            Return _recordBuffer2.ReadStringRaw(830, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 830, 2)
        End Set
    End Property
    Public Property sngDiscPerc() As Single Implements IMTAPOHDRecord.sngDiscPerc
        Get
            ' ReadSingle takes 4 bytes, 832 to 835, so dInvDate lands on 836.
            Return _recordBuffer2.ReadSingle(832)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 832)
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTAPOHDRecord.dInvDate
        Get
            Return _recordBuffer2.ReadInt32(836)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 836)
        End Set
    End Property
    ''' <summary>
    ''' sInvNum spans 840 to 847. sngInvDiscPerc then takes the 4 bytes from 848 to 851.
    ''' </summary>
    Public Property sInvNum() As String Implements IMTAPOHDRecord.sInvNum
        Get
            Return _recordBuffer2.ReadStringRaw(840, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 840, 8)
        End Set
    End Property
    Public Property sngInvDiscPerc() As Single Implements IMTAPOHDRecord.sngInvDiscPerc
        Get
            Return _recordBuffer2.ReadSingle(848)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 848)
        End Set
    End Property
    ''' <summary>
    ''' iInvDiscDays and iISDelMode are two Int16 values at 852 and 854. This places sISDelTerms at
    ''' 856 for 3 bytes, through 858.
    ''' </summary>
    Public Property iInvDiscDays() As Short Implements IMTAPOHDRecord.iInvDiscDays
        Get
            Return _recordBuffer2.ReadInt16(852)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 852)
        End Set
    End Property
    Public Property iISDelMode() As Short Implements IMTAPOHDRecord.iISDelMode
        Get
            Return _recordBuffer2.ReadInt16(854)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 854)
        End Set
    End Property
    Public Property sISDelTerms() As String Implements IMTAPOHDRecord.sISDelTerms
        Get
            Return _recordBuffer2.ReadStringRaw(856, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 856, 3)
        End Set
    End Property
    ''' <summary>
    ''' Three approval codes of 3 bytes each run from 859 to 867 (3 × 3 = 9). They end just before
    ''' cNetAmt at 868, and the final argument 3 matches the slot count.
    ''' </summary>
    Public Property sApproved(ByVal nIdx As Integer) As String Implements IMTAPOHDRecord.sApproved
        Get
            ' With a 3-byte step from base 859, the three codes start at 859, 862 and 865. The
            ' setter uses the same arguments, so a code written to a slot reads back from that
            ' slot.
            Return _recordBuffer2.ReadStringField(859, nIdx, 3, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 859, nIdx, 3, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' Twenty 8-byte decimals run from 868 to 1027 (20 × 8 = 160), and cVATAmt begins at 1028. The
    ''' final argument 20 matches the entry count.
    ''' </summary>
    Public Property cNetAmt(ByVal nIdx As Integer) As Decimal Implements IMTAPOHDRecord.cNetAmt
        Get
            ' Each entry starts 8 bytes after the one before it. The first is at 868 and the last
            ' at 868 + 19 × 8 = 1020, which ends at 1027. Unlike the string blocks, no width
            ' argument is passed here.
            Return _recordBuffer2.ReadDecimalField(868, nIdx, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 868, nIdx, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
    ''' <summary>
    ''' This has the same shape as cNetAmt: twenty 8-byte entries from 1028 to 1187, then cDiscAmt
    ''' at 1188. Changing the count moves cDiscAmt and every field after it.
    ''' </summary>
    Public Property cVATAmt(ByVal nIdx As Integer) As Decimal Implements IMTAPOHDRecord.cVATAmt
        Get
            ' The last of the twenty entries starts at 1028 + 19 × 8 = 1180 and ends at 1187.
            Return _recordBuffer2.ReadDecimalField(1028, nIdx, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 1028, nIdx, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
    ''' <summary>
    ''' cDiscAmt and cDiscAblAmt are single 8-byte decimals at 1188 and 1196. The Int32 dDiscDue
    ''' then takes 1204 to 1207.
    ''' </summary>
    Public Property cDiscAmt() As Decimal Implements IMTAPOHDRecord.cDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(1188)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1188)
        End Set
    End Property
    Public Property cDiscAblAmt() As Decimal Implements IMTAPOHDRecord.cDiscAblAmt
        Get
            Return _recordBuffer2.ReadDecimal(1196)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1196)
        End Set
    End Property
    Public Property dDiscDue() As Integer Implements IMTAPOHDRecord.dDiscDue
        Get
            Return _recordBuffer2.ReadInt32(1204)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1204)
        End Set
    End Property
    ''' <summary>
    ''' sCostCentre spans 1208 to 1210, directly before the 1-byte sGS.
    ''' </summary>
    Public Property sCostCentre() As String Implements IMTAPOHDRecord.sCostCentre
        Get
            Return _recordBuffer2.ReadStringRaw(1208, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1208, 3)
        End Set
    End Property
    ''' <summary>
    ''' sGS at 1211 is 1 byte, so cServAmt lands on 1212.
    ''' </summary>
    Public Property sGS() As String Implements IMTAPOHDRecord.sGS
        Get
            Return _recordBuffer2.ReadStringRaw(1211, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1211, 1)
        End Set
    End Property
    ''' <summary>
    ''' cServAmt covers 1212 to 1219. The Int32 values dBatchDate and lBatch follow at 1220 and
    ''' 1224, reaching 1227.
    ''' </summary>
    Public Property cServAmt() As Decimal Implements IMTAPOHDRecord.cServAmt
        Get
            Return _recordBuffer2.ReadDecimal(1212)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1212)
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements IMTAPOHDRecord.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(1220)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1220)
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAPOHDRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(1224)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1224)
        End Set
    End Property
    ''' <summary>
    ''' Two 1-byte flags sit at 1228 and 1229, followed by two 3-byte codes at 1230 and 1233.
    ''' </summary>
    Public Property sInvComplete() As String Implements IMTAPOHDRecord.sInvComplete
        Get
            Return _recordBuffer2.ReadStringRaw(1228, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1228, 1)
        End Set
    End Property
    Public Property sUserComplete() As String Implements IMTAPOHDRecord.sUserComplete
        Get
            Return _recordBuffer2.ReadStringRaw(1229, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1229, 1)
        End Set
    End Property
    ''' <summary>
    ''' The two 3-byte codes occupy 1230 to 1232 and 1233 to 1235, which puts dChgDate at 1236.
    ''' </summary>
    Public Property sOrderedBy() As String Implements IMTAPOHDRecord.sOrderedBy
        Get
            Return _recordBuffer2.ReadStringRaw(1230, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1230, 3)
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTAPOHDRecord.sChgWho
        Get
            Return _recordBuffer2.ReadStringRaw(1233, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1233, 3)
        End Set
    End Property
    ''' <summary>
    ''' dChgDate and lEDIVersion are 4 bytes each, at 1236 and 1240. They reach 1243, and cOrdAmt
    ''' starts at 1244.
    ''' </summary>
    Public Property dChgDate() As Integer Implements IMTAPOHDRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(1236)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1236)
        End Set
    End Property
    Public Property lEDIVersion() As Integer Implements IMTAPOHDRecord.lEDIVersion
        Get
            Return _recordBuffer2.ReadInt32(1240)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1240)
        End Set
    End Property
    ''' <summary>
    ''' cOrdAmt spans 1244 to 1251. Bytes 1252 to 1254 are not mapped, so sTagCode starts at 1255.
    ''' </summary>
    Public Property cOrdAmt() As Decimal Implements IMTAPOHDRecord.cOrdAmt
        Get
            Return _recordBuffer2.ReadDecimal(1244)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1244)
        End Set
    End Property
    ''' <summary>
    ''' sTagCode spans 1255 to 1264, sDropShipToCustomer is at 1265, and sDropShipCustCode takes
    ''' 1266 to 1275. That last field meets sUnused at 1276.
    ''' </summary>
    Public Property sTagCode() As String Implements IMTAPOHDRecord.sTagCode
        Get
            Return _recordBuffer2.ReadStringRaw(1255, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1255, 10)
        End Set
    End Property
    Public Property sDropShipToCustomer() As String Implements IMTAPOHDRecord.sDropShipToCustomer
        Get
            Return _recordBuffer2.ReadStringRaw(1265, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1265, 1)
        End Set
    End Property
    Public Property sDropShipCustCode() As String Implements IMTAPOHDRecord.sDropShipCustCode
        Get
            Return _recordBuffer2.ReadStringRaw(1266, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1266, 10)
        End Set
    End Property
    ''' <summary>
    ''' The 27-byte tail runs from 1276 to 1302 and closes the record at the 1303 bytes set in New.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPOHDRecord.sUnused
        Get
            ' sUnused can be read and written like any other field, so assigning it overwrites the
            ' final 27 bytes, 1276 to 1302.
            Return _recordBuffer2.ReadStringRaw(1276, 27)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1276, 27)
        End Set
    End Property
    ''' <summary>
    ''' Returns a new record built through New with a 1303-byte buffer, filled from this one by
    ''' CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTAPOHDRecord Implements IMTAPOHDRecord.Clone
        Dim pObj As New PurchaseOrderHeaderRecord
        pObj._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return pObj
    End Function

    ''' <summary>
    ''' The value returned is produced by _recordBuffer2.ComputeChecksum, and nothing else in this
    ''' class contributes to it.
    ''' </summary>
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class
