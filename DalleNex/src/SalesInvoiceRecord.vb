' Maps one 1080-byte sales invoice row onto a RecordBuffer and exposes each field as a property of
' IMTAHLINRecord. Every getter and setter goes straight to the buffer at a fixed offset and width,
' so the buffer holds all the record's state. The row runs in order: header numbers and codes, an
' invoice address block, then a shipping address block with the same spacing between its fields.
' Then come delivery terms, description and flags, money and rate fields, option flags, and a
' trailing 115-byte filler that ends exactly at byte 1080. Strings are fixed-width raw fields,
' Decimals take 8 bytes, Singles 4, Int32s 4 and Int16s 2.
Option Strict Off
Option Explicit On

Friend NotInheritable Class SalesInvoiceRecord
    Inherits RecordBase
    Implements DalleNex.IMTAHLINRecord

    Public Sub New()

        MyBase.New()
        ' 1080 = 965 + 115, so sUnused reaches the last byte. Widening any field therefore means
        ' shrinking that filler or growing this size.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120612), 1080)

    End Sub

    ''' <summary>
    ''' sPMS fills bytes 0–3, followed by four Int32s: invoice date 4–7, invoice number 8–11, order
    ''' date 12–15 and order number 16–19. The dates are plain Int32 values.
    ''' </summary>
    Public Property sPMS() As String Implements DalleNex.IMTAHLINRecord.sPMS
        Get
            Return Me._recordBuffer2.ReadStringRaw(0, 4)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 0, 4)
        End Set
    End Property

    Public Property dInvDate() As Integer Implements DalleNex.IMTAHLINRecord.dInvDate
        Get
            Return Me._recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property

    Public Property lInvNum() As Integer Implements DalleNex.IMTAHLINRecord.lInvNum
        Get
            Return Me._recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property

    Public Property dOrdDate() As Integer Implements DalleNex.IMTAHLINRecord.dOrdDate
        Get
            Return Me._recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property

    Public Property lOrdNum() As Integer Implements DalleNex.IMTAHLINRecord.lOrdNum
        Get
            Return Me._recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property

    ''' <summary>
    ''' sSlsp covers 20–23, sCode 24–35, sCategory 36–45 and sCustOrdNum 46–85, after which the
    ''' invoice address block begins.
    ''' </summary>
    Public Property sSlsp() As String Implements DalleNex.IMTAHLINRecord.sSlsp
        Get
            Return Me._recordBuffer2.ReadStringRaw(20, 4)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 20, 4)
        End Set
    End Property

    Public Property sCode() As String Implements DalleNex.IMTAHLINRecord.sCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(24, 12)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 24, 12)
        End Set
    End Property

    Public Property sCategory() As String Implements DalleNex.IMTAHLINRecord.sCategory
        Get
            Return Me._recordBuffer2.ReadStringRaw(36, 10)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 36, 10)
        End Set
    End Property

    Public Property sCustOrdNum() As String Implements DalleNex.IMTAHLINRecord.sCustOrdNum
        Get
            Return Me._recordBuffer2.ReadStringRaw(46, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 46, 40)
        End Set
    End Property

    ''' <summary>
    ''' The invoice block starts with this 40-character name at 86. Its later members sit at 126,
    ''' 286, 294, 334, 374, 434 and 436.
    ''' </summary>
    Public Property sInvName() As String Implements DalleNex.IMTAHLINRecord.sInvName
        Get
            Return Me._recordBuffer2.ReadStringRaw(86, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 86, 40)
        End Set
    End Property

    ''' <summary>
    ''' Address lines are indexed 40-byte slots from 126. sInvPostCode starts at 286 = 126 + 4 × 40,
    ''' so the block holds four lines, matching the 1 and 4 passed along with the offset and width.
    ''' </summary>
    Public Property sInvAddr(ByVal Index As Integer) As String Implements DalleNex.IMTAHLINRecord.sInvAddr
        Get
            Return Me._recordBuffer2.ReadStringField(126, Index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringField(Value, 126, Index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property

    ''' <summary>
    ''' The postcode is 8 characters at 286–293, followed by country 294–333, contact 334–373 and a
    ''' 60-character email at 374–433.
    ''' </summary>
    Public Property sInvPostCode() As String Implements DalleNex.IMTAHLINRecord.sInvPostCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(286, 8)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 286, 8)
        End Set
    End Property

    Public Property sInvCountry() As String Implements DalleNex.IMTAHLINRecord.sInvCountry
        Get
            Return Me._recordBuffer2.ReadStringRaw(294, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 294, 40)
        End Set
    End Property

    Public Property sInvContact() As String Implements DalleNex.IMTAHLINRecord.sInvContact
        Get
            Return Me._recordBuffer2.ReadStringRaw(334, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 334, 40)
        End Set
    End Property

    Public Property sInvEmail() As String Implements DalleNex.IMTAHLINRecord.sInvEmail
        Get
            Return Me._recordBuffer2.ReadStringRaw(374, 60)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 374, 60)
        End Set
    End Property

    ''' <summary>
    ''' A two-character field at 434–435 and the 20-character sInvVATNo at 436–455 close the invoice
    ''' block. The shipping block has no field matching sInvVATNo.
    ''' </summary>
    Public Property sInvECCode() As String Implements DalleNex.IMTAHLINRecord.sInvECCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(434, 2)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 434, 2)
        End Set
    End Property

    Public Property sInvVATNo() As String Implements DalleNex.IMTAHLINRecord.sInvVATNo
        Get
            Return Me._recordBuffer2.ReadStringRaw(436, 20)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 436, 20)
        End Set
    End Property

    ''' <summary>
    ''' The shipping block opens with a 10-character code at 456–465, which has no counterpart in
    ''' the invoice block.
    ''' </summary>
    Public Property sShpCode() As String Implements DalleNex.IMTAHLINRecord.sShpCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(456, 10)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 456, 10)
        End Set
    End Property

    ''' <summary>
    ''' The shipping name at 466 is 380 bytes after sInvName at 86. Each shipping member keeps the
    ''' same distance from its name as in the invoice block: address +40, postcode +200, country
    ''' +208, contact +248, email +288 and EC code +348.
    ''' </summary>
    Public Property sShpName() As String Implements DalleNex.IMTAHLINRecord.sShpName
        Get
            Return Me._recordBuffer2.ReadStringRaw(466, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 466, 40)
        End Set
    End Property

    ''' <summary>
    ''' There are four 40-byte lines again: 506 + 4 × 40 = 666, where sShpPostCode begins.
    ''' </summary>
    Public Property sShpAddr(ByVal Index As Integer) As String Implements DalleNex.IMTAHLINRecord.sShpAddr
        Get
            Return Me._recordBuffer2.ReadStringField(506, Index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringField(Value, 506, Index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property

    Public Property sShpPostCode() As String Implements DalleNex.IMTAHLINRecord.sShpPostCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(666, 8)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 666, 8)
        End Set
    End Property

    Public Property sShpCountry() As String Implements DalleNex.IMTAHLINRecord.sShpCountry
        Get
            Return Me._recordBuffer2.ReadStringRaw(674, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 674, 40)
        End Set
    End Property

    Public Property sShpContact() As String Implements DalleNex.IMTAHLINRecord.sShpContact
        Get
            Return Me._recordBuffer2.ReadStringRaw(714, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 714, 40)
        End Set
    End Property

    ''' <summary>
    ''' The email is 60 characters at 754–813, and the two-character sShpECCode at 814–815 ends the
    ''' shipping block.
    ''' </summary>
    Public Property sShpEmail() As String Implements DalleNex.IMTAHLINRecord.sShpEmail
        Get
            Return Me._recordBuffer2.ReadStringRaw(754, 60)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 754, 60)
        End Set
    End Property

    Public Property sShpECCode() As String Implements DalleNex.IMTAHLINRecord.sShpECCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(814, 2)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 814, 2)
        End Set
    End Property

    ''' <summary>
    ''' Three characters at 816–818, then the 40-character sDesc at 819–858 and five one-character
    ''' flags at 859–863.
    ''' </summary>
    Public Property sISDelTerms() As String Implements DalleNex.IMTAHLINRecord.sISDelTerms
        Get
            Return Me._recordBuffer2.ReadStringRaw(816, 3)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 816, 3)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTAHLINRecord.sDesc
        Get
            Return Me._recordBuffer2.ReadStringRaw(819, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 819, 40)
        End Set
    End Property

    Public Property sEDITransaction() As String Implements DalleNex.IMTAHLINRecord.sEDITransaction
        Get
            Return Me._recordBuffer2.ReadStringRaw(859, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 859, 1)
        End Set
    End Property

    Public Property sVATCalcLT() As String Implements DalleNex.IMTAHLINRecord.sVATCalcLT
        Get
            Return Me._recordBuffer2.ReadStringRaw(860, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 860, 1)
        End Set
    End Property

    Public Property sUpdateStock() As String Implements DalleNex.IMTAHLINRecord.sUpdateStock
        Get
            Return Me._recordBuffer2.ReadStringRaw(861, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 861, 1)
        End Set
    End Property

    Public Property sCWO() As String Implements DalleNex.IMTAHLINRecord.sCWO
        Get
            Return Me._recordBuffer2.ReadStringRaw(862, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 862, 1)
        End Set
    End Property

    Public Property sCommSM() As String Implements DalleNex.IMTAHLINRecord.sCommSM
        Get
            Return Me._recordBuffer2.ReadStringRaw(863, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 863, 1)
        End Set
    End Property

    ''' <summary>
    ''' The money and rate fields start here. cCommAmt takes 864–871 as an 8-byte Decimal,
    ''' sngCommPerc 872–875, then the Int32 dBatchDate at 876 and lBatch at 880.
    ''' </summary>
    Public Property cCommAmt() As Decimal Implements DalleNex.IMTAHLINRecord.cCommAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(864)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 864)
        End Set
    End Property

    Public Property sngCommPerc() As Single Implements DalleNex.IMTAHLINRecord.sngCommPerc
        Get
            Return Me._recordBuffer2.ReadSingle(872)
        End Get
        Set(ByVal Value As Single)
            Call Me._recordBuffer2.WriteSingle(Value, 872)
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements DalleNex.IMTAHLINRecord.dBatchDate
        Get
            Return Me._recordBuffer2.ReadInt32(876)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 876)
        End Set
    End Property

    Public Property lBatch() As Integer Implements DalleNex.IMTAHLINRecord.lBatch
        Get
            Return Me._recordBuffer2.ReadInt32(880)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 880)
        End Set
    End Property

    ''' <summary>
    ''' The Single sngDiscPer takes 884–887, followed by the Int16 fields iDiscDays 888–889 and
    ''' iCopies 890–891.
    ''' </summary>
    Public Property sngDiscPer() As Single Implements DalleNex.IMTAHLINRecord.sngDiscPer
        Get
            Return Me._recordBuffer2.ReadSingle(884)
        End Get
        Set(ByVal Value As Single)
            Call Me._recordBuffer2.WriteSingle(Value, 884)
        End Set
    End Property

    Public Property iDiscDays() As Short Implements DalleNex.IMTAHLINRecord.iDiscDays
        Get
            Return Me._recordBuffer2.ReadInt16(888)
        End Get
        Set(ByVal Value As Short)
            Call Me._recordBuffer2.WriteInt16(Value, 888)
        End Set
    End Property

    Public Property iCopies() As Short Implements DalleNex.IMTAHLINRecord.iCopies
        Get
            Return Me._recordBuffer2.ReadInt16(890)
        End Get
        Set(ByVal Value As Short)
            Call Me._recordBuffer2.WriteInt16(Value, 890)
        End Set
    End Property

    ''' <summary>
    ''' Five consecutive 8-byte Decimals follow: cCostAmt 892, cNetAmt 900, cServAmt 908, cVATAmt
    ''' 916 and cSDiscAmt 924, ending at 931.
    ''' </summary>
    Public Property cCostAmt() As Decimal Implements DalleNex.IMTAHLINRecord.cCostAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(892)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 892)
        End Set
    End Property

    Public Property cNetAmt() As Decimal Implements DalleNex.IMTAHLINRecord.cNetAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(900)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 900)
        End Set
    End Property

    Public Property cServAmt() As Decimal Implements DalleNex.IMTAHLINRecord.cServAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(908)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 908)
        End Set
    End Property

    Public Property cVATAmt() As Decimal Implements DalleNex.IMTAHLINRecord.cVATAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(916)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 916)
        End Set
    End Property

    Public Property cSDiscAmt() As Decimal Implements DalleNex.IMTAHLINRecord.cSDiscAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(924)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 924)
        End Set
    End Property

    ''' <summary>
    ''' This Int16 at 932–933 is followed by the 12-character sMarketCode at 934–945.
    ''' </summary>
    Public Property iISDelMode() As Short Implements DalleNex.IMTAHLINRecord.iISDelMode
        Get
            Return Me._recordBuffer2.ReadInt16(932)
        End Get
        Set(ByVal Value As Short)
            Call Me._recordBuffer2.WriteInt16(Value, 932)
        End Set
    End Property

    Public Property sMarketCode() As String Implements DalleNex.IMTAHLINRecord.sMarketCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(934, 12)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 934, 12)
        End Set
    End Property

    ''' <summary>
    ''' One-character fields run without gaps from 946 to 956: sType, then the eight sOpt* flags at
    ''' 947–954, then sIsIR35Trx and sDiscMethod.
    ''' </summary>
    Public Property sType() As String Implements DalleNex.IMTAHLINRecord.sType
        Get
            Return Me._recordBuffer2.ReadStringRaw(946, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 946, 1)
        End Set
    End Property

    Public Property sOptInvType() As String Implements DalleNex.IMTAHLINRecord.sOptInvType
        Get
            Return Me._recordBuffer2.ReadStringRaw(947, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 947, 1)
        End Set
    End Property

    Public Property sOptPrtCodes() As String Implements DalleNex.IMTAHLINRecord.sOptPrtCodes
        Get
            Return Me._recordBuffer2.ReadStringRaw(948, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 948, 1)
        End Set
    End Property

    Public Property sOptPrtVATCol() As String Implements DalleNex.IMTAHLINRecord.sOptPrtVATCol
        Get
            Return Me._recordBuffer2.ReadStringRaw(949, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 949, 1)
        End Set
    End Property

    Public Property sOptPrtHeadPos() As String Implements DalleNex.IMTAHLINRecord.sOptPrtHeadPos
        Get
            Return Me._recordBuffer2.ReadStringRaw(950, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 950, 1)
        End Set
    End Property

    Public Property sOptPrtShowBox() As String Implements DalleNex.IMTAHLINRecord.sOptPrtShowBox
        Get
            Return Me._recordBuffer2.ReadStringRaw(951, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 951, 1)
        End Set
    End Property

    Public Property sOptPrtShowCWO() As String Implements DalleNex.IMTAHLINRecord.sOptPrtShowCWO
        Get
            Return Me._recordBuffer2.ReadStringRaw(952, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 952, 1)
        End Set
    End Property

    Public Property sOptPrtLineDisc() As String Implements DalleNex.IMTAHLINRecord.sOptPrtLineDisc
        Get
            Return Me._recordBuffer2.ReadStringRaw(953, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 953, 1)
        End Set
    End Property

    Public Property sOptPrtVATDetail() As String Implements DalleNex.IMTAHLINRecord.sOptPrtVATDetail
        Get
            Return Me._recordBuffer2.ReadStringRaw(954, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 954, 1)
        End Set
    End Property

    Public Property sIsIR35Trx() As String Implements DalleNex.IMTAHLINRecord.sIsIR35Trx
        Get
            Return Me._recordBuffer2.ReadStringRaw(955, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 955, 1)
        End Set
    End Property

    Public Property sDiscMethod() As String Implements DalleNex.IMTAHLINRecord.sDiscMethod
        Get
            Return Me._recordBuffer2.ReadStringRaw(956, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 956, 1)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 957–959 are not mapped, so this Single starts at 960 and ends at 963.
    ''' </summary>
    Public Property sngOverallDisc() As Single Implements DalleNex.IMTAHLINRecord.sngOverallDisc
        Get
            Return Me._recordBuffer2.ReadSingle(960)
        End Get
        Set(ByVal Value As Single)
            Call Me._recordBuffer2.WriteSingle(Value, 960)
        End Set
    End Property

    ''' <summary>
    ''' This flag at 964 is the last named field before the filler.
    ''' </summary>
    Public Property sIsRetailInvoice() As String Implements DalleNex.IMTAHLINRecord.sIsRetailInvoice
        Get
            Return Me._recordBuffer2.ReadStringRaw(964, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 964, 1)
        End Set
    End Property

    ''' <summary>
    ''' The filler covers bytes 965–1079. Setting it overwrites those bytes like any other field.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTAHLINRecord.sUnused
        Get
            Return Me._recordBuffer2.ReadStringRaw(965, 115)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 965, 115)
        End Set
    End Property

    ''' <summary>
    ''' The clone's own RecordBuffer is filled from this one by CopyFrom, so setters on either
    ''' record change different buffer objects.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAHLINRecord Implements DalleNex.IMTAHLINRecord.Clone

        Dim Cloned As New SalesInvoiceRecord
        Call Cloned._recordBuffer2.CopyFrom(Me._recordBuffer2)

        Return Cloned

    End Function

    Public Function GetLength() As Integer

        Return Me._recordBuffer2.ComputeChecksum()

    End Function

End Class
