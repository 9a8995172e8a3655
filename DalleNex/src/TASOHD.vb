Option Strict On
Option Explicit On

''' <summary>Class to represent, and act on a sales order header record</summary>
Friend NotInheritable Class SalesOrderHeaderRecord
    Inherits RecordBase
    Implements IMTASOHDRecord

    ''' <summary>
    ''' Fixed 1068-byte record. Each property maps a fixed offset and width. Changing one shifts or
    ''' overlaps later fields and no longer matches existing files.
    ''' </summary>
    Public Sub New()
        ' Every property below reads and writes this one buffer directly. The class keeps no other
        ' field, so the buffer is the whole state of the record. Each instance gets its own
        ' buffer, named by the same resource lookup and sized at 1068.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124620), 1068)
    End Sub

#Region "Table Fields"
    ''' <summary>
    ''' Offsets in this class are absolute positions in the buffer, counted from 0. Each field
    ''' starts where the previous mapped field or unmapped gap ends.
    ''' </summary>
    Public Property sCCode() As String Implements IMTASOHDRecord.sCCode
        Get
            ' Strings have a fixed width. This one covers bytes 0 to 9, and the one-byte fields at
            ' 10 and 11 follow with no gap.
            sCCode = _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            ' The setter repeats the getter's offset 0 and width 10. Both pairs must change
            ' together, or a value written here would be read back from different bytes.
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
    ''' <summary>
    ''' A one-byte text flag at byte 10. The property returns whatever character is stored, and
    ''' nothing here checks the value.
    ''' </summary>
    Public Property sInvoiced() As String Implements IMTASOHDRecord.sInvoiced
        Get
            sInvoiced = _recordBuffer2.ReadStringRaw(10, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 11, the last of the leading text fields. The numeric fields start with lSONum at 12.
    ''' </summary>
    Public Property sType() As String Implements IMTASOHDRecord.sType
        Get
            sType = _recordBuffer2.ReadStringRaw(11, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 11, 1)
        End Set
    End Property
    Public Property lSONum() As Integer Implements IMTASOHDRecord.lSONum
        Get
            ' Integers take 4 bytes. This one spans 12 to 15, and the four Integers after it run
            ' from 16 to 35, so sInvName starts at 36.
            lSONum = _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            ' Writes bytes 12 to 15 only, so the flag at 11 and dSODate at 16 keep their values.
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property
    ''' <summary>
    ''' A date held as an Integer at 16 to 19. Nothing here converts it to or from a calendar date,
    ''' so callers must apply the same encoding when reading and writing.
    ''' </summary>
    Public Property dSODate() As Integer Implements IMTASOHDRecord.dSODate
        Get
            dSODate = _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 20 to 23. This Integer is separate from lInvNum at 828, so setting one leaves the
    ''' other unchanged.
    ''' </summary>
    Public Property lLastInvNum() As Integer Implements IMTASOHDRecord.lLastInvNum
        Get
            lLastInvNum = _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 20)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 24 to 27, another date held as an Integer, like dSODate.
    ''' </summary>
    Public Property dLstInv() As Integer Implements IMTASOHDRecord.dLstInv
        Get
            dLstInv = _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 24)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 28 to 31.
    ''' </summary>
    Public Property LastShipDate() As Integer Implements IMTASOHDRecord.LastShipDate
        Get
            LastShipDate = _recordBuffer2.ReadInt32(28)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 28)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 32 to 35, the last of the five consecutive Integers that began at 12.
    ''' </summary>
    Public Property dExpShp() As Integer Implements IMTASOHDRecord.dExpShp
        Get
            dExpShp = _recordBuffer2.ReadInt32(32)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 32)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 36 to 75. From this field on, the invoice block is mirrored by the shipping block 360
    ''' bytes later: 36 + 360 = 396 for sShpName and 76 + 360 = 436 for the address lines.
    ''' </summary>
    Public Property sInvName() As String Implements IMTASOHDRecord.sInvName
        Get
            sInvName = _recordBuffer2.ReadStringRaw(36, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 36, 40)
        End Set
    End Property
    ''' <summary>
    ''' Unlike sShpAddr, this property does not implement the interface, so only the concrete class
    ''' exposes it.
    ''' </summary>
    Public Property sInvAddr(ByVal iIndex As Integer) As String
        Get
            ' Four 40-byte lines start at 76, with the bounds 1 and 4 passed to ReadStringField.
            ' 76 + 4 × 40 = 236, which is where sInvPostCode begins.
            sInvAddr = _recordBuffer2.ReadStringField(76, iIndex, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 76, iIndex, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 236 to 243, an 8-byte field directly after the fourth invoice address line.
    ''' </summary>
    Public Property sInvPostCode() As String Implements IMTASOHDRecord.sInvPostCode
        Get
            sInvPostCode = _recordBuffer2.ReadStringRaw(236, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 236, 8)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 244 to 283.
    ''' </summary>
    Public Property sInvCountry() As String Implements IMTASOHDRecord.sInvCountry
        Get
            sInvCountry = _recordBuffer2.ReadStringRaw(244, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 244, 40)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 284 to 323.
    ''' </summary>
    Public Property sInvContact() As String Implements IMTASOHDRecord.sInvContact
        Get
            sInvContact = _recordBuffer2.ReadStringRaw(284, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 284, 40)
        End Set
    End Property
    ''' <summary>
    ''' A 60-byte field at 324 to 383, the widest single field in the record. sShpEmail at 684 has
    ''' the same width.
    ''' </summary>
    Public Property sInvEmail() As String Implements IMTASOHDRecord.sInvEmail
        Get
            sInvEmail = _recordBuffer2.ReadStringRaw(324, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 324, 60)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 384 and 385, which close the invoice block. The shipping code follows at 386.
    ''' </summary>
    Public Property sInvECCode() As String Implements IMTASOHDRecord.sInvECCode
        Get
            sInvECCode = _recordBuffer2.ReadStringRaw(384, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 384, 2)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 386 to 395. Unlike the shipping fields after it, this one has no invoice counterpart
    ''' 360 bytes lower, since 386 − 360 = 26 falls inside dLstInv.
    ''' </summary>
    Public Property sShpCode() As String Implements IMTASOHDRecord.sShpCode
        Get
            sShpCode = _recordBuffer2.ReadStringRaw(386, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 386, 10)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 396 to 435. The shipping address lines begin at 436, directly after.
    ''' </summary>
    Public Property sShpName() As String Implements IMTASOHDRecord.sShpName
        Get
            sShpName = _recordBuffer2.ReadStringRaw(396, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 396, 40)
        End Set
    End Property
    Public Property sShpAddr(ByVal iIndex As Integer) As String Implements IMTASOHDRecord.sShpAddr
        Get
            ' Same layout as sInvAddr: 436 + 4 × 40 = 596, which is where sShpPostCode begins.
            sShpAddr = _recordBuffer2.ReadStringField(436, iIndex, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 436, iIndex, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 596 to 603, mirroring sInvPostCode at 236 + 360.
    ''' </summary>
    Public Property sShpPostCode() As String Implements IMTASOHDRecord.sShpPostCode
        Get
            sShpPostCode = _recordBuffer2.ReadStringRaw(596, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 596, 8)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 604 to 643, mirroring sInvCountry at 244 + 360.
    ''' </summary>
    Public Property sShpCountry() As String Implements IMTASOHDRecord.sShpCountry
        Get
            sShpCountry = _recordBuffer2.ReadStringRaw(604, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 604, 40)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 644 to 683.
    ''' </summary>
    Public Property sShpContact() As String Implements IMTASOHDRecord.sShpContact
        Get
            sShpContact = _recordBuffer2.ReadStringRaw(644, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 644, 40)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 684 to 743, 60 bytes like sInvEmail.
    ''' </summary>
    Public Property sShpEmail() As String Implements IMTASOHDRecord.sShpEmail
        Get
            sShpEmail = _recordBuffer2.ReadStringRaw(684, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 684, 60)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 744 and 745, mirroring 384 + 360 and ending the shipping block.
    ''' </summary>
    Public Property sShpECCode() As String Implements IMTASOHDRecord.sShpECCode
        Get
            sShpECCode = _recordBuffer2.ReadStringRaw(744, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 744, 2)
        End Set
    End Property
    ''' <summary>
    ''' Byte 746. This flag and sPayVAT at 747 fill the two bytes between the shipping block and
    ''' iTerms at 748.
    ''' </summary>
    Public Property sEDITransaction() As String Implements IMTASOHDRecord.sEDITransaction
        Get
            sEDITransaction = _recordBuffer2.ReadStringRaw(746, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 746, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 747, the last byte before the Short at 748.
    ''' </summary>
    Public Property sPayVAT() As String Implements IMTASOHDRecord.sPayVAT
        Get
            sPayVAT = _recordBuffer2.ReadStringRaw(747, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 747, 1)
        End Set
    End Property
    Public Property iTerms() As Short Implements IMTASOHDRecord.iTerms
        Get
            ' Shorts take 2 bytes. This one covers 748 and 749, so sDesc starts at 750.
            iTerms = _recordBuffer2.ReadInt16(748)
        End Get
        Set(ByVal Value As Short)
            ' The setter takes a Short. A caller holding an Integer must convert it first, since
            ' only −32768 to 32767 fits the two bytes.
            _recordBuffer2.WriteInt16(Value, 748)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 750 to 789. The record has its own description field here, with no link to any other
    ''' table's description.
    ''' </summary>
    Public Property sDesc() As String Implements IMTASOHDRecord.sDesc
        Get
            sDesc = _recordBuffer2.ReadStringRaw(750, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 750, 40)
        End Set
    End Property
    ''' <summary>
    ''' A 30-byte field at 790 to 819, ending just before ChangedBy.
    ''' </summary>
    Public Property sCustOrd() As String Implements IMTASOHDRecord.sCustOrd
        Get
            sCustOrd = _recordBuffer2.ReadStringRaw(790, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 790, 30)
        End Set
    End Property
    Public Property ChangedBy() As String Implements IMTASOHDRecord.ChangedBy
        Get
            ' A 4-byte string at 820 to 823, directly followed by the Integer at 824.
            ChangedBy = _recordBuffer2.ReadStringRaw(820, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 820, 4)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 824 to 827, a date held as an Integer.
    ''' </summary>
    Public Property dChgDate() As Integer Implements IMTASOHDRecord.dChgDate
        Get
            dChgDate = _recordBuffer2.ReadInt32(824)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 824)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 828 to 831, kept apart from lLastInvNum at 20.
    ''' </summary>
    Public Property lInvNum() As Integer Implements IMTASOHDRecord.lInvNum
        Get
            lInvNum = _recordBuffer2.ReadInt32(828)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 828)
        End Set
    End Property
    Public Property sngDiscPer() As Single Implements IMTASOHDRecord.sngDiscPer
        Get
            ' A Single takes 4 bytes, 832 to 835. The two Shorts that follow end at 839.
            sngDiscPer = _recordBuffer2.ReadSingle(832)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 832)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 836 and 837.
    ''' </summary>
    Public Property iDiscDays() As Short Implements IMTASOHDRecord.iDiscDays
        Get
            iDiscDays = _recordBuffer2.ReadInt16(836)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 836)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 838 and 839, the last field before the 8-byte amounts start at 840.
    ''' </summary>
    Public Property iCopies() As Short Implements IMTASOHDRecord.iCopies
        Get
            iCopies = _recordBuffer2.ReadInt16(838)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 838)
        End Set
    End Property
    Public Property cServAmt() As Decimal Implements IMTASOHDRecord.cServAmt
        Get
            ' Decimals occupy 8 bytes. This one spans 840 to 847, and the later Decimals keep that
            ' 8-byte step, for example 920, 928, 936 and 944.
            cServAmt = _recordBuffer2.ReadDecimal(840)
        End Get
        Set(ByVal Value As Decimal)
            ' A .NET Decimal takes 16 bytes in memory, yet this field has only 8 in the record.
            ' WriteDecimal and ReadDecimal therefore convert between the two forms.
            _recordBuffer2.WriteDecimal(Value, 840)
        End Set
    End Property
    ''' <summary>
    ''' Byte 848, directly after cServAmt ends at 847.
    ''' </summary>
    Public Property sPrintOrder() As String Implements IMTASOHDRecord.sPrintOrder
        Get
            sPrintOrder = _recordBuffer2.ReadStringRaw(848, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 848, 1)
        End Set
    End Property
    ''' <summary>
    ''' A 3-byte field at 849 to 851.
    ''' </summary>
    Public Property sISDelTerms() As String Implements IMTASOHDRecord.sISDelTerms
        Get
            sISDelTerms = _recordBuffer2.ReadStringRaw(849, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 849, 3)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 852 and 853.
    ''' </summary>
    Public Property iISDelMode() As Short Implements IMTASOHDRecord.iISDelMode
        Get
            iISDelMode = _recordBuffer2.ReadInt16(852)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 852)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 854 to 856.
    ''' </summary>
    Public Property SalespersonCode() As String Implements IMTASOHDRecord.SalespersonCode
        Get
            SalespersonCode = _recordBuffer2.ReadStringRaw(854, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 854, 3)
        End Set
    End Property
    ''' <summary>
    ''' Byte 857. With sUserComplete and ChangedVAT it forms three one-byte flags at 857 to 859,
    ''' ahead of the Integer at 860.
    ''' </summary>
    Public Property sUpdateStock() As String Implements IMTASOHDRecord.sUpdateStock
        Get
            sUpdateStock = _recordBuffer2.ReadStringRaw(857, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 857, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 858.
    ''' </summary>
    Public Property sUserComplete() As String Implements IMTASOHDRecord.sUserComplete
        Get
            sUserComplete = _recordBuffer2.ReadStringRaw(858, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 858, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 859.
    ''' </summary>
    Public Property ChangedVAT() As String Implements IMTASOHDRecord.ChangedVAT
        Get
            ChangedVAT = _recordBuffer2.ReadStringRaw(859, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 859, 1)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 860 to 863, directly before the Double at 864.
    ''' </summary>
    Public Property lEDIVersion() As Integer Implements IMTASOHDRecord.lEDIVersion
        Get
            lEDIVersion = _recordBuffer2.ReadInt32(860)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 860)
        End Set
    End Property
    Public Property dPostDateTime() As Double Implements IMTASOHDRecord.dPostDateTime
        Get
            ' A Double at 864 to 871. The Short at 872 follows directly.
            dPostDateTime = _recordBuffer2.ReadDouble(864)
        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 864)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 872 and 873.
    ''' </summary>
    Public Property iCWOBank() As Short Implements IMTASOHDRecord.iCWOBank
        Get
            iCWOBank = _recordBuffer2.ReadInt16(872)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 872)
        End Set
    End Property
    ''' <summary>
    ''' Byte 874.
    ''' </summary>
    Public Property sCWOPmtAction() As String Implements IMTASOHDRecord.sCWOPmtAction
        Get
            sCWOPmtAction = _recordBuffer2.ReadStringRaw(874, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 874, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 875 is still mapped and written by this setter. That keeps the field's slot, so
    ''' dCWOPmtDate stays at 876.
    ''' </summary>
    Public Property sCWOUnused() As String Implements IMTASOHDRecord.sCWOUnused
        Get
            sCWOUnused = _recordBuffer2.ReadStringRaw(875, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 875, 1)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 876 to 879, a date held as an Integer.
    ''' </summary>
    Public Property dCWOPmtDate() As Integer Implements IMTASOHDRecord.dCWOPmtDate
        Get
            dCWOPmtDate = _recordBuffer2.ReadInt32(876)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 876)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 880 to 887.
    ''' </summary>
    Public Property sCWORef() As String Implements IMTASOHDRecord.sCWORef
        Get
            sCWORef = _recordBuffer2.ReadStringRaw(880, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 880, 8)
        End Set
    End Property
    ''' <summary>
    ''' An 8-byte text field at 888 to 895, so a cheque number is stored as characters rather than
    ''' as a number.
    ''' </summary>
    Public Property CWOChequeNumber() As String Implements IMTASOHDRecord.CWOChequeNumber
        Get
            CWOChequeNumber = _recordBuffer2.ReadStringRaw(888, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 888, 8)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 896 to 899.
    ''' </summary>
    Public Property dCWOChqDate() As Integer Implements IMTASOHDRecord.dCWOChqDate
        Get
            dCWOChqDate = _recordBuffer2.ReadInt32(896)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 896)
        End Set
    End Property
    ''' <summary>
    ''' A 20-byte field at 900 to 919, ending where the four consecutive Decimals begin.
    ''' </summary>
    Public Property sCWONote() As String Implements IMTASOHDRecord.sCWONote
        Get
            sCWONote = _recordBuffer2.ReadStringRaw(900, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 900, 20)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 920 to 927.
    ''' </summary>
    Public Property CWOPaymentAmount() As Decimal Implements IMTASOHDRecord.CWOPaymentAmount
        Get
            CWOPaymentAmount = _recordBuffer2.ReadDecimal(920)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 920)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 928 to 935.
    ''' </summary>
    Public Property cCWOInvAmt() As Decimal Implements IMTASOHDRecord.cCWOInvAmt
        Get
            cCWOInvAmt = _recordBuffer2.ReadDecimal(928)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 928)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 936 to 943.
    ''' </summary>
    Public Property cCWOAllocDisc() As Decimal Implements IMTASOHDRecord.cCWOAllocDisc
        Get
            cCWOAllocDisc = _recordBuffer2.ReadDecimal(936)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 936)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 944 to 951, the last of the four. sSlip follows at 952.
    ''' </summary>
    Public Property cCWOAllocCash() As Decimal Implements IMTASOHDRecord.cCWOAllocCash
        Get
            cCWOAllocCash = _recordBuffer2.ReadDecimal(944)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 944)
        End Set
    End Property
    Public Property sSlip() As String Implements IMTASOHDRecord.sSlip
        Get
            ' Only byte 952 is used. Bytes 953 to 955 belong to no property, so sMarketCode starts
            ' at 956.
            sSlip = _recordBuffer2.ReadStringRaw(952, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 952, 1)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 956 to 965.
    ''' </summary>
    Public Property sMarketCode() As String Implements IMTASOHDRecord.sMarketCode
        Get
            sMarketCode = _recordBuffer2.ReadStringRaw(956, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 956, 10)
        End Set
    End Property
    Public Property cOrdNetAmt() As Decimal Implements IMTASOHDRecord.cOrdNetAmt
        Get
            ' Bytes 966 and 967 after sMarketCode belong to no property. The five order totals run
            ' from 968 to 1007 in 8-byte steps.
            cOrdNetAmt = _recordBuffer2.ReadDecimal(968)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 968)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 976 to 983.
    ''' </summary>
    Public Property cOrdCostAmt() As Decimal Implements IMTASOHDRecord.cOrdCostAmt
        Get
            cOrdCostAmt = _recordBuffer2.ReadDecimal(976)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 976)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 984 to 991.
    ''' </summary>
    Public Property cOrdServAmt() As Decimal Implements IMTASOHDRecord.cOrdServAmt
        Get
            cOrdServAmt = _recordBuffer2.ReadDecimal(984)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 984)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 992 to 999.
    ''' </summary>
    Public Property cOrdSDiscAmt() As Decimal Implements IMTASOHDRecord.cOrdSDiscAmt
        Get
            cOrdSDiscAmt = _recordBuffer2.ReadDecimal(992)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 992)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 1000 to 1007, the last of the five totals. 968 + 5 × 8 = 1008, where sKeyType begins.
    ''' </summary>
    Public Property OrderVATAmount() As Decimal Implements IMTASOHDRecord.OrderVATAmount
        Get
            OrderVATAmount = _recordBuffer2.ReadDecimal(1000)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1000)
        End Set
    End Property
    ''' <summary>
    ''' Byte 1008, the first of five one-byte flags packed at 1008 to 1012.
    ''' </summary>
    Public Property sKeyType() As String Implements IMTASOHDRecord.sKeyType
        Get
            sKeyType = _recordBuffer2.ReadStringRaw(1008, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1008, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 1009.
    ''' </summary>
    Public Property sXMLInvoice() As String Implements IMTASOHDRecord.sXMLInvoice
        Get
            sXMLInvoice = _recordBuffer2.ReadStringRaw(1009, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1009, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 1010.
    ''' </summary>
    Public Property sInvType() As String Implements IMTASOHDRecord.sInvType
        Get
            sInvType = _recordBuffer2.ReadStringRaw(1010, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1010, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 1011. The value is read and written as a one-character string, not as a Boolean.
    ''' </summary>
    Public Property IsIR35() As String Implements IMTASOHDRecord.IsIR35
        Get
            IsIR35 = _recordBuffer2.ReadStringRaw(1011, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1011, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 1012, the last of the five flags. sProjectCode starts at 1013.
    ''' </summary>
    Public Property sDiscMethod() As String Implements IMTASOHDRecord.sDiscMethod
        Get
            sDiscMethod = _recordBuffer2.ReadStringRaw(1012, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1012, 1)
        End Set
    End Property
    Public Property sProjectCode() As String Implements IMTASOHDRecord.sProjectCode
        Get
            ' Bytes 1013 to 1022, directly followed by the one-byte field at 1023 and the Single
            ' at 1024.
            sProjectCode = _recordBuffer2.ReadStringRaw(1013, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1013, 10)
        End Set
    End Property
    ''' <summary>
    ''' Byte 1023.
    ''' </summary>
    Public Property sCWOIsProtx() As String Implements IMTASOHDRecord.sCWOIsProtx
        Get
            sCWOIsProtx = _recordBuffer2.ReadStringRaw(1023, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1023, 1)
        End Set
    End Property
    Public Property sngOverallDisc() As Single Implements IMTASOHDRecord.sngOverallDisc
        Get
            ' A Single at 1024 to 1027, then the flag at 1028. Bytes 1029 to 1031 belong to no
            ' property before the Decimal at 1032.
            sngOverallDisc = _recordBuffer2.ReadSingle(1024)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 1024)
        End Set
    End Property
    ''' <summary>
    ''' Byte 1028. It is followed by the three unmapped bytes at 1029 to 1031.
    ''' </summary>
    Public Property sIsRetailOrder() As String Implements IMTASOHDRecord.sIsRetailOrder
        Get
            sIsRetailOrder = _recordBuffer2.ReadStringRaw(1028, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1028, 1)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 1032 to 1039, the first of two Decimals placed after that gap.
    ''' </summary>
    Public Property cMaxRCSLAmt() As Decimal Implements IMTASOHDRecord.cMaxRCSLAmt
        Get
            cMaxRCSLAmt = _recordBuffer2.ReadDecimal(1032)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1032)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 1040 to 1047. lCWOProtxLogID follows at 1048.
    ''' </summary>
    Public Property cInvRCSLAmt() As Decimal Implements IMTASOHDRecord.cInvRCSLAmt
        Get
            cInvRCSLAmt = _recordBuffer2.ReadDecimal(1040)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1040)
        End Set
    End Property
    Public Property lCWOProtxLogID() As Integer Implements IMTASOHDRecord.lCWOProtxLogID
        Get
            ' Last mapped field, bytes 1048 to 1051. Bytes 1052 to 1067 of the 1068-byte record
            ' are mapped by no property.
            lCWOProtxLogID = _recordBuffer2.ReadInt32(1048)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1048)
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>Make a copy of this record, and return it</summary>
    ''' <returns>A cloned copy of this record</returns>
    ''' <remarks></remarks>
    Public Function Clone() As IMTASOHDRecord Implements IMTASOHDRecord.Clone
        ' A fresh record supplies a buffer with the same name and length. CopyFrom then fills it
        ' from this record's buffer.
        Dim ored As New SalesOrderHeaderRecord
        ' CopyFrom is called on the new record's buffer with this record's buffer as the source.
        ' Swapping the two would overwrite this record with the blank one.
        ored._recordBuffer2.CopyFrom(_recordBuffer2)
        ' The clone is returned as IMTASOHDRecord. Callers can reach sInvAddr, which is not on the
        ' interface, only after casting back to SalesOrderHeaderRecord.
        Clone = ored
    End Function
    ''' <summary>Get the record length</summary>
    ''' <remarks></remarks>
    Public Function GetRecordLength() As Integer
        ' The result comes from ComputeChecksum on the buffer, not from the 1068 passed to the
        ' constructor.
        GetRecordLength = _recordBuffer2.ComputeChecksum()
    End Function
#End Region

End Class
