' Exposes fixed-size binary records as typed properties, each class wrapping one RecordBuffer that
' its constructor creates from a looked-up name and a byte size. Every getter and setter reads or
' writes that buffer at a fixed offset and width. The offsets together make up each record's byte
' layout, and no property keeps any state outside the buffer. The first four classes implement
' DalleNex record interfaces, while BatchKeyRecord uses same-named Function/Sub overload pairs in
' place of properties. Clone or Copy makes a fresh instance and copies this buffer into it, and
' RecordLength hands back the buffer's ComputeChecksum result.
Option Strict Off
Option Explicit On

''' <summary>
''' Properties cover offsets 0 to 1028 of the 1068-byte buffer. No property maps bytes 953-955,
''' 966-967, 1023 or 1029-1067, and any new field must not overlap the ranges already used.
''' </summary>
Friend NotInheritable Class SalesOrderRecord
    Inherits RecordBase
    Implements DalleNex.IMTNETTSTRecord

    Public Sub New()
        ' Every offset plus width below has to stay under the 1068 given here. The buffer's name
        ' comes from a resource lookup and is not built in this class.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114027), 1068)
    End Sub


    ''' <summary>
    ''' Ten-byte string at 0-9. SalesOrderTable copies it into index 0, into bytes 0-9 of index 6
    ''' and into bytes 1-10 of index 8, all of which write exactly 10 characters, so its width here
    ''' and there must stay equal.
    ''' </summary>
    Public Property sCCode() As String Implements DalleNex.IMTNETTSTRecord.sCCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property


    ''' <summary>
    ''' One-byte flag at offset 10. SalesOrderTable writes it to byte 1 of the order key (index 1)
    ''' and to byte 0 of indexes 8, 9 and 10.
    ''' </summary>
    Public Property sInvoiced() As String Implements DalleNex.IMTNETTSTRecord.sInvoiced
        Get
            Return _recordBuffer2.ReadStringRaw(10, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 1)
        End Set
    End Property


    ''' <summary>
    ''' One byte at 11. Together with sInvoiced it fills bytes 10-11, so lSONum and the Int32 run
    ''' after it begin at 12.
    ''' </summary>
    Public Property sType() As String Implements DalleNex.IMTNETTSTRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(11, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 11, 1)
        End Set
    End Property


    ''' <summary>
    ''' Int32 at 12-15. It feeds SalesOrderTable indexes 1, 2, 6 and 10, so changing it and then
    ''' calling one of those Write methods moves the key to the new number.
    ''' </summary>
    Public Property lSONum() As Integer Implements DalleNex.IMTNETTSTRecord.lSONum
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property


    ''' <summary>
    ''' Held as a raw Int32 at 16-19 with no date conversion in this class. WriteSalesOrderDateKey
    ''' copies the same four bytes' value into index 7.
    ''' </summary>
    Public Property dSODate() As Integer Implements DalleNex.IMTNETTSTRecord.dSODate
        Get
            Return _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property


    ''' <summary>
    ''' Int32 at 20-23. The integers from 12 through 35 sit back to back with no bytes between them.
    ''' </summary>
    Public Property lLastInvNum() As Integer Implements DalleNex.IMTNETTSTRecord.lLastInvNum
        Get
            Return _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 20)
        End Set
    End Property


    Public Property dLstInv() As Integer Implements DalleNex.IMTNETTSTRecord.dLstInv
        Get
            Return _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 24)
        End Set
    End Property


    Public Property LastShipDate() As Integer Implements DalleNex.IMTNETTSTRecord.LastShipDate
        Get
            Return _recordBuffer2.ReadInt32(28)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 28)
        End Set
    End Property


    ''' <summary>
    ''' Int32 at 32-35, the value SalesOrderTable copies into index 4.
    ''' </summary>
    Public Property dExpShp() As Integer Implements DalleNex.IMTNETTSTRecord.dExpShp
        Get
            Return _recordBuffer2.ReadInt32(32)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 32)
        End Set
    End Property


    ''' <summary>
    ''' Forty-byte string at 36-75, directly in front of the four invoice address slots.
    ''' </summary>
    Public Property sInvName() As String Implements DalleNex.IMTNETTSTRecord.sInvName
        Get
            Return _recordBuffer2.ReadStringRaw(36, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 36, 40)
        End Set
    End Property

    ''' <summary>
    ''' Gives indexed access to four 40-byte slots spanning 76-235, which end exactly where
    ''' sInvPostCode starts (76 + 4 × 40 = 236). This property carries no Implements clause, so it
    ''' is reachable only through a SalesOrderRecord reference, not through IMTNETTSTRecord.
    ''' </summary>
    Public Property sInvAddr(ByVal x As Integer) As String
        Get
            ' The last two arguments are 1 and 4. If x counts from 1, then x = 3 reads bytes 76 +
            ' 2 × 40 = 156 through 195.
            Return _recordBuffer2.ReadStringField(76, x, 40, vbNullChar, 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 76, x, 40, vbNullChar, 1, 4)
        End Set
    End Property


    ''' <summary>
    ''' The invoice block runs without gaps: post code 236-243, country 244-283, contact 284-323,
    ''' email 324-383 (60 bytes, the widest text field in this record), and a two-byte code at
    ''' 384-385.
    ''' </summary>
    Public Property sInvPostCode() As String Implements DalleNex.IMTNETTSTRecord.sInvPostCode
        Get
            Return _recordBuffer2.ReadStringRaw(236, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 236, 8)
        End Set
    End Property


    Public Property sInvCountry() As String Implements DalleNex.IMTNETTSTRecord.sInvCountry
        Get
            Return _recordBuffer2.ReadStringRaw(244, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 244, 40)
        End Set
    End Property


    Public Property sInvContact() As String Implements DalleNex.IMTNETTSTRecord.sInvContact
        Get
            Return _recordBuffer2.ReadStringRaw(284, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 284, 40)
        End Set
    End Property


    Public Property sInvEmail() As String Implements DalleNex.IMTNETTSTRecord.sInvEmail
        Get
            Return _recordBuffer2.ReadStringRaw(324, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 324, 60)
        End Set
    End Property


    Public Property sInvECCode() As String Implements DalleNex.IMTNETTSTRecord.sInvECCode
        Get
            Return _recordBuffer2.ReadStringRaw(384, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 384, 2)
        End Set
    End Property


    ''' <summary>
    ''' The shipping block at 386-745 repeats the 350-byte invoice block at 36-385 with this 10-byte
    ''' code in front. It holds the name at 396, addresses at 436, post code at 596, country at 604,
    ''' contact at 644, email at 684 and the two-byte code at 744.
    ''' </summary>
    Public Property sShpCode() As String Implements DalleNex.IMTNETTSTRecord.sShpCode
        Get
            Return _recordBuffer2.ReadStringRaw(386, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 386, 10)
        End Set
    End Property


    Public Property sShpName() As String Implements DalleNex.IMTNETTSTRecord.sShpName
        Get
            Return _recordBuffer2.ReadStringRaw(396, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 396, 40)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same four 40-byte slots layout as sInvAddr, here spanning 436-595. The fourth
    ''' argument is a resource string where sInvAddr passes vbNullChar, and that is the only
    ''' difference between the two calls.
    ''' </summary>
    Public Property sShpAddr(ByVal x As Integer) As String Implements DalleNex.IMTNETTSTRecord.sShpAddr
        Get
            Return _recordBuffer2.ReadStringField(436, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 436, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property


    Public Property sShpPostCode() As String Implements DalleNex.IMTNETTSTRecord.sShpPostCode
        Get
            Return _recordBuffer2.ReadStringRaw(596, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 596, 8)
        End Set
    End Property


    Public Property sShpCountry() As String Implements DalleNex.IMTNETTSTRecord.sShpCountry
        Get
            Return _recordBuffer2.ReadStringRaw(604, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 604, 40)
        End Set
    End Property


    Public Property sShpContact() As String Implements DalleNex.IMTNETTSTRecord.sShpContact
        Get
            Return _recordBuffer2.ReadStringRaw(644, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 644, 40)
        End Set
    End Property


    Public Property sShpEmail() As String Implements DalleNex.IMTNETTSTRecord.sShpEmail
        Get
            Return _recordBuffer2.ReadStringRaw(684, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 684, 60)
        End Set
    End Property


    Public Property sShpECCode() As String Implements DalleNex.IMTNETTSTRecord.sShpECCode
        Get
            Return _recordBuffer2.ReadStringRaw(744, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 744, 2)
        End Set
    End Property


    ''' <summary>
    ''' One-byte flag at 746. With sPayVAT at 747 it fills the two bytes before the Int16 at 748.
    ''' </summary>
    Public Property sEDITransaction() As String Implements DalleNex.IMTNETTSTRecord.sEDITransaction
        Get
            Return _recordBuffer2.ReadStringRaw(746, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 746, 1)
        End Set
    End Property


    Public Property sPayVAT() As String Implements DalleNex.IMTNETTSTRecord.sPayVAT
        Get
            Return _recordBuffer2.ReadStringRaw(747, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 747, 1)
        End Set
    End Property


    ''' <summary>
    ''' Int16 at 748-749, read and written as two bytes.
    ''' </summary>
    Public Property iTerms() As Short Implements DalleNex.IMTNETTSTRecord.iTerms
        Get
            Return _recordBuffer2.ReadInt16(748)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 748)
        End Set
    End Property


    ''' <summary>
    ''' Forty bytes at 750-789, followed by the 30-byte customer order text at 790-819.
    ''' </summary>
    Public Property sDesc() As String Implements DalleNex.IMTNETTSTRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(750, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 750, 40)
        End Set
    End Property


    Public Property sCustOrd() As String Implements DalleNex.IMTNETTSTRecord.sCustOrd
        Get
            Return _recordBuffer2.ReadStringRaw(790, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 790, 30)
        End Set
    End Property


    ''' <summary>
    ''' Four bytes at 820-823, directly before the Int32 at 824.
    ''' </summary>
    Public Property ChangedBy() As String Implements DalleNex.IMTNETTSTRecord.ChangedBy
        Get
            Return _recordBuffer2.ReadStringRaw(820, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 820, 4)
        End Set
    End Property


    Public Property dChgDate() As Integer Implements DalleNex.IMTNETTSTRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(824)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 824)
        End Set
    End Property


    ''' <summary>
    ''' Int32 at 828-831, the source of SalesOrderTable index 3.
    ''' </summary>
    Public Property lInvNum() As Integer Implements DalleNex.IMTNETTSTRecord.lInvNum
        Get
            Return _recordBuffer2.ReadInt32(828)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 828)
        End Set
    End Property


    ''' <summary>
    ''' Single at 832-835, followed by two Int16 fields at 836 and 838.
    ''' </summary>
    Public Property sngDiscPer() As Single Implements DalleNex.IMTNETTSTRecord.sngDiscPer
        Get
            Return _recordBuffer2.ReadSingle(832)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 832)
        End Set
    End Property


    Public Property iDiscDays() As Short Implements DalleNex.IMTNETTSTRecord.iDiscDays
        Get
            Return _recordBuffer2.ReadInt16(836)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 836)
        End Set
    End Property


    Public Property iCopies() As Short Implements DalleNex.IMTNETTSTRecord.iCopies
        Get
            Return _recordBuffer2.ReadInt16(838)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 838)
        End Set
    End Property


    ''' <summary>
    ''' The next field starts at 848, so a Decimal takes 8 bytes in this layout. Every Decimal in
    ''' these records uses that same 8-byte step, for example 920, 928, 936 and 944 below.
    ''' </summary>
    Public Property cServAmt() As Decimal Implements DalleNex.IMTNETTSTRecord.cServAmt
        Get
            Return _recordBuffer2.ReadDecimal(840)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 840)
        End Set
    End Property


    Public Property sPrintOrder() As String Implements DalleNex.IMTNETTSTRecord.sPrintOrder
        Get
            Return _recordBuffer2.ReadStringRaw(848, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 848, 1)
        End Set
    End Property


    ''' <summary>
    ''' Three bytes at 849-851, so iISDelMode starts at 852.
    ''' </summary>
    Public Property sISDelTerms() As String Implements DalleNex.IMTNETTSTRecord.sISDelTerms
        Get
            Return _recordBuffer2.ReadStringRaw(849, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 849, 3)
        End Set
    End Property


    Public Property iISDelMode() As Short Implements DalleNex.IMTNETTSTRecord.iISDelMode
        Get
            Return _recordBuffer2.ReadInt16(852)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 852)
        End Set
    End Property


    ''' <summary>
    ''' Three bytes at 854-856. SalesOrderTable index 9 writes exactly these three characters after
    ''' the invoiced flag, for a key of 1 + 3 = 4 bytes.
    ''' </summary>
    Public Property SalespersonCode() As String Implements DalleNex.IMTNETTSTRecord.SalespersonCode
        Get
            Return _recordBuffer2.ReadStringRaw(854, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 854, 3)
        End Set
    End Property


    ''' <summary>
    ''' Bytes 857, 858 and 859 hold three one-byte flags in a row, ending just before the Int32 at
    ''' 860.
    ''' </summary>
    Public Property sUpdateStock() As String Implements DalleNex.IMTNETTSTRecord.sUpdateStock
        Get
            Return _recordBuffer2.ReadStringRaw(857, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 857, 1)
        End Set
    End Property


    Public Property sUserComplete() As String Implements DalleNex.IMTNETTSTRecord.sUserComplete
        Get
            Return _recordBuffer2.ReadStringRaw(858, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 858, 1)
        End Set
    End Property


    Public Property ChangedVat() As String Implements DalleNex.IMTNETTSTRecord.ChangedVat
        Get
            Return _recordBuffer2.ReadStringRaw(859, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 859, 1)
        End Set
    End Property


    Public Property lEDIVersion() As Integer Implements DalleNex.IMTNETTSTRecord.lEDIVersion
        Get
            Return _recordBuffer2.ReadInt32(860)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 860)
        End Set
    End Property


    ''' <summary>
    ''' Double at 864-871, the only eight-byte floating-point field in this record.
    ''' </summary>
    Public Property dPostDateTime() As Double Implements DalleNex.IMTNETTSTRecord.dPostDateTime
        Get
            Return _recordBuffer2.ReadDouble(864)
        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 864)
        End Set
    End Property


    ''' <summary>
    ''' Int16 at 872-873, followed by two one-byte flags at 874 and 875.
    ''' </summary>
    Public Property iCWOBank() As Short Implements DalleNex.IMTNETTSTRecord.iCWOBank
        Get
            Return _recordBuffer2.ReadInt16(872)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 872)
        End Set
    End Property


    Public Property sCWOPmtAction() As String Implements DalleNex.IMTNETTSTRecord.sCWOPmtAction
        Get
            Return _recordBuffer2.ReadStringRaw(874, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 874, 1)
        End Set
    End Property


    Public Property sCWOUnused() As String Implements DalleNex.IMTNETTSTRecord.sCWOUnused
        Get
            Return _recordBuffer2.ReadStringRaw(875, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 875, 1)
        End Set
    End Property


    ''' <summary>
    ''' Int32 at 876-879, followed by two 8-byte strings at 880 and 888 and a further Int32 at 896.
    ''' </summary>
    Public Property dCWOPmtDate() As Integer Implements DalleNex.IMTNETTSTRecord.dCWOPmtDate
        Get
            Return _recordBuffer2.ReadInt32(876)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 876)
        End Set
    End Property


    Public Property sCWORef() As String Implements DalleNex.IMTNETTSTRecord.sCWORef
        Get
            Return _recordBuffer2.ReadStringRaw(880, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 880, 8)
        End Set
    End Property


    Public Property CwoChequeNumber() As String Implements DalleNex.IMTNETTSTRecord.CwoChequeNumber
        Get
            Return _recordBuffer2.ReadStringRaw(888, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 888, 8)
        End Set
    End Property


    Public Property dCWOChqDate() As Integer Implements DalleNex.IMTNETTSTRecord.dCWOChqDate
        Get
            Return _recordBuffer2.ReadInt32(896)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 896)
        End Set
    End Property


    ''' <summary>
    ''' Twenty bytes at 900-919, ending just where the four CWO Decimal amounts begin.
    ''' </summary>
    Public Property sCWONote() As String Implements DalleNex.IMTNETTSTRecord.sCWONote
        Get
            Return _recordBuffer2.ReadStringRaw(900, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 900, 20)
        End Set
    End Property


    ''' <summary>
    ''' The four Decimal amounts occupy 920-927, 928-935, 936-943 and 944-951. Nothing in this class
    ''' ties their values together.
    ''' </summary>
    Public Property CwoPaymentAmount() As Decimal Implements DalleNex.IMTNETTSTRecord.CwoPaymentAmount
        Get
            Return _recordBuffer2.ReadDecimal(920)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 920)
        End Set
    End Property


    Public Property cCWOInvAmt() As Decimal Implements DalleNex.IMTNETTSTRecord.cCWOInvAmt
        Get
            Return _recordBuffer2.ReadDecimal(928)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 928)
        End Set
    End Property


    Public Property cCWOAllocDisc() As Decimal Implements DalleNex.IMTNETTSTRecord.cCWOAllocDisc
        Get
            Return _recordBuffer2.ReadDecimal(936)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 936)
        End Set
    End Property


    Public Property cCWOAllocCash() As Decimal Implements DalleNex.IMTNETTSTRecord.cCWOAllocCash
        Get
            Return _recordBuffer2.ReadDecimal(944)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 944)
        End Set
    End Property


    ''' <summary>
    ''' One byte at 952. Bytes 953-955 have no property, and sMarketCode starts at 956.
    ''' </summary>
    Public Property sSlip() As String Implements DalleNex.IMTNETTSTRecord.sSlip
        Get
            Return _recordBuffer2.ReadStringRaw(952, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 952, 1)
        End Set
    End Property


    ''' <summary>
    ''' Ten bytes at 956-965, copied whole into SalesOrderTable index 5. Bytes 966-967 are skipped
    ''' before the order totals.
    ''' </summary>
    Public Property sMarketCode() As String Implements DalleNex.IMTNETTSTRecord.sMarketCode
        Get
            Return _recordBuffer2.ReadStringRaw(956, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 956, 10)
        End Set
    End Property


    ''' <summary>
    ''' Five order totals run back to back at 968, 976, 984, 992 and 1000, ending at 1007.
    ''' </summary>
    Public Property cOrdNetAmt() As Decimal Implements DalleNex.IMTNETTSTRecord.cOrdNetAmt
        Get
            Return _recordBuffer2.ReadDecimal(968)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 968)
        End Set
    End Property


    Public Property cOrdCostAmt() As Decimal Implements DalleNex.IMTNETTSTRecord.cOrdCostAmt
        Get
            Return _recordBuffer2.ReadDecimal(976)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 976)
        End Set
    End Property


    Public Property cOrdServAmt() As Decimal Implements DalleNex.IMTNETTSTRecord.cOrdServAmt
        Get
            Return _recordBuffer2.ReadDecimal(984)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 984)
        End Set
    End Property


    Public Property cOrdSDiscAmt() As Decimal Implements DalleNex.IMTNETTSTRecord.cOrdSDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(992)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 992)
        End Set
    End Property


    Public Property OrderVatAmount() As Decimal Implements DalleNex.IMTNETTSTRecord.OrderVatAmount
        Get
            Return _recordBuffer2.ReadDecimal(1000)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1000)
        End Set
    End Property


    ''' <summary>
    ''' One byte at 1008. WriteOrderKey puts it at byte 0 of index 1, ahead of sInvoiced.
    ''' </summary>
    Public Property sKeyType() As String Implements DalleNex.IMTNETTSTRecord.sKeyType
        Get
            Return _recordBuffer2.ReadStringRaw(1008, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1008, 1)
        End Set
    End Property


    ''' <summary>
    ''' Bytes 1009-1012 hold four one-byte flags in a row.
    ''' </summary>
    Public Property sXMLInvoice() As String Implements DalleNex.IMTNETTSTRecord.sXMLInvoice
        Get
            Return _recordBuffer2.ReadStringRaw(1009, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1009, 1)
        End Set
    End Property


    Public Property sInvType() As String Implements DalleNex.IMTNETTSTRecord.sInvType
        Get
            Return _recordBuffer2.ReadStringRaw(1010, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1010, 1)
        End Set
    End Property


    Public Property IsIr35() As String Implements DalleNex.IMTNETTSTRecord.IsIr35
        Get
            Return _recordBuffer2.ReadStringRaw(1011, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1011, 1)
        End Set
    End Property


    Public Property sDiscMethod() As String Implements DalleNex.IMTNETTSTRecord.sDiscMethod
        Get
            Return _recordBuffer2.ReadStringRaw(1012, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1012, 1)
        End Set
    End Property


    ''' <summary>
    ''' Ten bytes at 1013-1022. Byte 1023 has no property, so the Single below starts at 1024.
    ''' </summary>
    Public Property sProjectCode() As String Implements DalleNex.IMTNETTSTRecord.sProjectCode
        Get
            Return _recordBuffer2.ReadStringRaw(1013, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1013, 10)
        End Set
    End Property


    Public Property sngOverallDisc() As Single Implements DalleNex.IMTNETTSTRecord.sngOverallDisc
        Get
            Return _recordBuffer2.ReadSingle(1024)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 1024)
        End Set
    End Property

    ''' <summary>
    ''' One byte at 1028, the last mapped byte. Offsets 1029-1067 are left to the buffer.
    ''' </summary>
    Public Property sIsRetailOrder() As String Implements DalleNex.IMTNETTSTRecord.sIsRetailOrder
        Get
            Return _recordBuffer2.ReadStringRaw(1028, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1028, 1)
        End Set
    End Property

    ''' <summary>
    ''' The fresh instance's constructor already allocated its own 1068-byte buffer. CopyFrom fills
    ''' that buffer from this one, so the returned record does not share this record's RecordBuffer
    ''' object.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTNETTSTRecord Implements DalleNex.IMTNETTSTRecord.Clone
        Dim mdm As New SalesOrderRecord
        mdm._recordBuffer2.CopyFrom(_recordBuffer2)
        Return mdm
    End Function

    ''' <summary>
    ''' No field is read here. The result is whatever ComputeChecksum returns for the buffer, and
    ''' every record class in this file has this same body.
    ''' </summary>
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum
    End Function
End Class


''' <summary>
''' Eight bytes with exactly two Int32 values, the pay batch at 0-3 and the invoice batch at 4-7,
''' and no other bytes.
''' </summary>
Friend NotInheritable Class PaymentBatchRecord
    Inherits RecordBase
    Implements DalleNex.IMTW3PMTRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114499), 8)
    End Sub


    Public Property lPayBatch() As Integer Implements DalleNex.IMTW3PMTRecord.lPayBatch
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property


    Public Property lInvBatch() As Integer Implements DalleNex.IMTW3PMTRecord.lInvBatch
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property


    ''' <summary>
    ''' Same pattern as SalesOrderRecord.Clone, with an 8-byte buffer.
    ''' </summary>
    Public Function Clone() As IMTW3PMTRecord Implements IMTW3PMTRecord.Clone
        Dim mdm As New PaymentBatchRecord
        mdm._recordBuffer2.CopyFrom(_recordBuffer2)
        Return mdm
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum
    End Function
End Class


''' <summary>
''' Properties cover 0-55 of the 100-byte buffer, so bytes 56-99 are reachable only through the
''' buffer itself.
''' </summary>
Friend NotInheritable Class InterestTransactionRecord
    Inherits RecordBase
    Implements DalleNex.IMTAITRNRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120888), 100)
    End Sub


    Public Property lBatch() As Integer Implements DalleNex.IMTAITRNRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property


    Public Property dCalcDate() As Integer Implements DalleNex.IMTAITRNRecord.dCalcDate
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property


    ''' <summary>
    ''' The invoice number is an 8-byte string here, whereas SalesOrderRecord keeps its invoice
    ''' number as an Int32.
    ''' </summary>
    Public Property sInvNum() As String Implements DalleNex.IMTAITRNRecord.sInvNum
        Get
            Return _recordBuffer2.ReadStringRaw(8, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 8)
        End Set
    End Property


    Public Property dInvDate() As Integer Implements DalleNex.IMTAITRNRecord.dInvDate
        Get
            Return _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property


    Public Property lInvBatch() As Integer Implements DalleNex.IMTAITRNRecord.lInvBatch
        Get
            Return _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 20)
        End Set
    End Property


    ''' <summary>
    ''' Decimal at 24-31, then the Single rate at 32-35 and the Decimal interest at 36-43. This
    ''' class computes none of them from the others.
    ''' </summary>
    Public Property cInvOSBal() As Decimal Implements DalleNex.IMTAITRNRecord.cInvOSBal
        Get
            Return _recordBuffer2.ReadDecimal(24)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 24)
        End Set
    End Property


    Public Property sngInterestRate() As Single Implements DalleNex.IMTAITRNRecord.sngInterestRate
        Get
            Return _recordBuffer2.ReadSingle(32)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 32)
        End Set
    End Property


    Public Property cInterestAmt() As Decimal Implements DalleNex.IMTAITRNRecord.cInterestAmt
        Get
            Return _recordBuffer2.ReadDecimal(36)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 36)
        End Set
    End Property


    ''' <summary>
    ''' The two Int32 dates at 44-47 and 48-51 are stored independently. iNoDays at 52 is a separate
    ''' Int16 that nothing here derives from them.
    ''' </summary>
    Public Property dDateFrom() As Integer Implements DalleNex.IMTAITRNRecord.dDateFrom
        Get
            Return _recordBuffer2.ReadInt32(44)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 44)
        End Set
    End Property


    Public Property dDateTo() As Integer Implements DalleNex.IMTAITRNRecord.dDateTo
        Get
            Return _recordBuffer2.ReadInt32(48)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 48)
        End Set
    End Property


    Public Property iNoDays() As Short Implements DalleNex.IMTAITRNRecord.iNoDays
        Get
            Return _recordBuffer2.ReadInt16(52)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 52)
        End Set
    End Property


    ''' <summary>
    ''' Int16 at 54-55, the last mapped field.
    ''' </summary>
    Public Property iLinum() As Short Implements DalleNex.IMTAITRNRecord.iLinum
        Get
            Return _recordBuffer2.ReadInt16(54)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 54)
        End Set
    End Property


    Public Function Clone() As IMTAITRNRecord Implements IMTAITRNRecord.Clone
        Dim mdm As New InterestTransactionRecord
        mdm._recordBuffer2.CopyFrom(_recordBuffer2)
        Return mdm
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum
    End Function
End Class


''' <summary>
''' Fields fill 0-153 of the 154-byte buffer except bytes 30-31 and 99, which have no property.
''' </summary>
Friend NotInheritable Class AmountTransactionRecord
    Inherits RecordBase
    Implements DalleNex.IMTAMTRNRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287118872), 154)
    End Sub


    ''' <summary>
    ''' Three 10-byte strings at 0-9, 10-19 and 20-29.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAMTRNRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property


    Public Property sGroup() As String Implements DalleNex.IMTAMTRNRecord.sGroup
        Get
            Return _recordBuffer2.ReadStringRaw(10, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 10)
        End Set
    End Property


    Public Property sSummary() As String Implements DalleNex.IMTAMTRNRecord.sSummary
        Get
            Return _recordBuffer2.ReadStringRaw(20, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 10)
        End Set
    End Property


    ''' <summary>
    ''' Starts at 32 rather than 30, leaving bytes 30 and 31 unmapped.
    ''' </summary>
    Public Property Id() As Integer Implements DalleNex.IMTAMTRNRecord.Id
        Get
            Return _recordBuffer2.ReadInt32(32)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 32)
        End Set
    End Property


    Public Property dDate() As Integer Implements DalleNex.IMTAMTRNRecord.dDate
        Get
            Return _recordBuffer2.ReadInt32(36)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 36)
        End Set
    End Property


    Public Property sDesc() As String Implements DalleNex.IMTAMTRNRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(40, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 40, 40)
        End Set
    End Property


    ''' <summary>
    ''' Two Decimal costs sit back to back at 80-87 and 88-95.
    ''' </summary>
    Public Property cCost1() As Decimal Implements DalleNex.IMTAMTRNRecord.cCost1
        Get
            Return _recordBuffer2.ReadDecimal(80)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 80)
        End Set
    End Property


    Public Property cCost2() As Decimal Implements DalleNex.IMTAMTRNRecord.cCost2
        Get
            Return _recordBuffer2.ReadDecimal(88)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 88)
        End Set
    End Property


    ''' <summary>
    ''' Square brackets let the VB keyword Operator serve as the property name. The field is three
    ''' bytes at 96-98, and byte 99 is skipped before dChgDate.
    ''' </summary>
    Public Property [Operator]() As String Implements DalleNex.IMTAMTRNRecord.[Operator]
        Get
            Return _recordBuffer2.ReadStringRaw(96, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 96, 3)
        End Set
    End Property


    Public Property dChgDate() As Integer Implements DalleNex.IMTAMTRNRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(100)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 100)
        End Set
    End Property


    ''' <summary>
    ''' Fifty bytes at 104-153, reaching the final byte of the 154-byte buffer.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTAMTRNRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(104, 50)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 104, 50)
        End Set
    End Property


    Public Function Clone() As IMTAMTRNRecord Implements IMTAMTRNRecord.Clone
        Dim mdm As New AmountTransactionRecord
        mdm._recordBuffer2.CopyFrom(_recordBuffer2)
        Return mdm
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum
    End Function
End Class


''' <summary>
''' Each accessor is a same-named pair, where the parameterless Function reads and the one-argument
''' Sub writes. Only bytes 0-13 of the 28-byte buffer are mapped, and the class implements no
''' interface, offering Copy instead of Clone.
''' </summary>
Friend NotInheritable Class BatchKeyRecord
    Inherits RecordBase

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114483), 28)
    End Sub

    ''' <summary>
    ''' Int32 at 0-3. BatchKeyTable.WriteBatchKey places this value in the second half of its key.
    ''' </summary>
    Public Function FirstNumber() As Integer
        Return _recordBuffer2.ReadInt32(0)
    End Function

    Public Sub FirstNumber(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 0)
    End Sub

    ''' <summary>
    ''' Int32 at 4-7. BatchKeyTable does not use it in its key.
    ''' </summary>
    Public Function SecondNumber() As Integer
        Return _recordBuffer2.ReadInt32(4)
    End Function

    Public Sub SecondNumber(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 4)
    End Sub

    ''' <summary>
    ''' Int32 at 8-11. BatchKeyTable.WriteBatchKey puts it first in its key, ahead of FirstNumber.
    ''' </summary>
    Public Function ThirdNumber() As Integer
        Return _recordBuffer2.ReadInt32(8)
    End Function

    Public Sub ThirdNumber(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 8)
    End Sub

    ''' <summary>
    ''' Int16 at 12-13. Bytes 14-27 have no accessor.
    ''' </summary>
    Public Function SmallCount() As Short
        Return _recordBuffer2.ReadInt16(12)
    End Function

    Public Sub SmallCount(ByVal Value As Short)
        _recordBuffer2.WriteInt16(Value, 12)
    End Sub

    ''' <summary>
    ''' Returns the concrete type rather than an interface. Otherwise it works like the Clone
    ''' methods above, giving the copy its own buffer object.
    ''' </summary>
    Public Function Copy() As BatchKeyRecord
        Dim mdm As New BatchKeyRecord
        mdm._recordBuffer2.CopyFrom(_recordBuffer2)
        Return mdm
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum
    End Function
End Class
