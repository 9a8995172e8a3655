''' <summary>
''' Typed view over one 4000-byte account record that holds both the sales-ledger and
''' purchase-ledger sides of the same account. Every property maps to a fixed byte range in that
''' buffer. An offset or width can only change together with every file already written in this
''' layout. The ranges below run back to back except where noted.
''' </summary>
Friend NotInheritable Class AccountRecord
    Inherits RecordBase
    Implements DalleNex.IMTANAMRecord

    ''' <summary>
    ''' Each instance gets its own buffer here, assigned after the base constructor has run. Every
    ''' property, Clone and GetRecordLength dereference _recordBuffer2, so a new AccountRecord
    ''' starts as one freshly created 4000-byte buffer that no other record shares.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' The size of 4000 is exactly where the last field ends, since lUniqueID takes 3996–3999.
        ' A new field has to fit into a span no property maps, or both the size and the file
        ' layout change.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119268), 4000)

    End Sub
    '32.1
    Public Property sSLCode() As String Implements DalleNex.IMTANAMRecord.sSLCode
        Get
            ' Takes bytes 0–9. The purchase code starts right after at 10, so this width cannot
            ' grow without moving every later field.
            sSLCode = _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Val As String)
            ' Writes the same 0–9 range that the getter reads, so a code stored here reads back
            ' through sSLCode. In every Write call the value comes first and the offset second,
            ' while Read calls start with the offset. A new field must follow that argument order.
            _recordBuffer2.WriteStringRaw(Val, 0, 10)
        End Set
    End Property

    '32.2
    Public Property sPLCode() As String Implements DalleNex.IMTANAMRecord.sPLCode
        Get
            ' Takes bytes 10–19, and the name starts right after at 20.
            sPLCode = _recordBuffer2.ReadStringRaw(10, 10)
        End Get
        Set(ByVal Val As String)
            ' The offset of 10 and the width of 10 must match the getter. An offset of 9 would
            ' overlap the last byte of the sales code, and a width of 11 would overwrite the first
            ' byte of the name at 20.
            _recordBuffer2.WriteStringRaw(Val, 10, 10)
        End Set
    End Property

    '32.3
    Public Property sName() As String Implements DalleNex.IMTANAMRecord.sName
        Get
            ' Takes bytes 20–59.
            sName = _recordBuffer2.ReadStringRaw(20, 40)
        End Get
        Set(ByVal Val As String)
            ' A width of 40 from 20 ends exactly at 59, so this write never reaches the first
            ' address line at 60.
            _recordBuffer2.WriteStringRaw(Val, 20, 40)
        End Set
    End Property

    '32.4
    Public Property sAddr(ByVal x As Integer) As String
        Get
            ' Four indexed 40-byte address lines, x from 1 to 4, take 4 × 40 = 160 bytes at
            ' 60–219, which is why the sales post code starts at 220. The setter passes the same
            ' offset, width and 1–4 bounds as the getter, and the two must stay in step so a value
            ' written to one slot reads back from that slot.
            sAddr = _recordBuffer2.ReadStringField(60, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Val As String)
            ' The four slots are packed back to back across 60–219. Slot x = 3 therefore lands at
            ' 60 + (3 − 1) × 40 = 140 and covers 140–179, and x = 1 starts at 60 itself. Unlike
            ' its neighbours, sAddr has no Implements clause, so it is reachable only through an
            ' AccountRecord reference and not through IMTANAMRecord.
            _recordBuffer2.WriteStringField(Val, 60, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property

    '32.5
    Public Property sSLPostCode() As String Implements DalleNex.IMTANAMRecord.sSLPostCode
        Get
            ' The sales and purchase post codes sit side by side at 220–227 and 228–235.
            sSLPostCode = _recordBuffer2.ReadStringRaw(220, 8)
        End Get
        Set(ByVal Val As String)
            ' Ends at 227, one byte before the purchase post code at 228, so writing either post
            ' code leaves the other intact.
            _recordBuffer2.WriteStringRaw(Val, 220, 8)
        End Set
    End Property

    '32.6
    Public Property sPLPostCode() As String Implements DalleNex.IMTANAMRecord.sPLPostCode
        Get
            ' Reads 228–235, which leaves 236 as the first byte of the country.
            sPLPostCode = _recordBuffer2.ReadStringRaw(228, 8)
        End Get
        Set(ByVal Val As String)
            ' Uses the same 228 and 8 as the getter. Both must change together, or a value written
            ' here would not be the one read back.
            _recordBuffer2.WriteStringRaw(Val, 228, 8)
        End Set
    End Property

    '32.7
    Public Property sCountry() As String Implements DalleNex.IMTANAMRecord.sCountry
        Get
            ' Takes 236–275.
            sCountry = _recordBuffer2.ReadStringRaw(236, 40)
        End Get
        Set(ByVal Val As String)
            ' A 40-byte country from 236 ends at 275, directly before the web site at 276.
            _recordBuffer2.WriteStringRaw(Val, 236, 40)
        End Set
    End Property

    '32.8
    Public Property sWebSite() As String Implements DalleNex.IMTANAMRecord.sWebSite
        Get
            ' Takes 276–335; the contact block begins at 336.
            sWebSite = _recordBuffer2.ReadStringRaw(276, 60)
        End Get
        Set(ByVal Val As String)
            ' A width of 60 from 276 ends at 335, just before the first sales contact slot at 336.
            ' Widening it would overwrite the start of contact 1.
            _recordBuffer2.WriteStringRaw(Val, 276, 60)
        End Set
    End Property

    ''' <summary>
    ''' Contact fields are two-slot arrays with x from 1 to 2, sales side first. This one takes 2 ×
    ''' 40 = 80 bytes at 336–415.
    ''' </summary>
    Public Property sSLContact(ByVal x As Integer) As String Implements IMTANAMRecord.sSLContact
        Get
            ' With 40-byte slots packed from 336, x = 1 covers 336–375 and x = 2 covers 376–415.
            ' The salutations begin at 416 for that reason.
            sSLContact = _recordBuffer2.ReadStringField(336, x, 40, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' Same offset, width and 1–2 bounds as the getter. Every indexed field in this class
            ' passes the same Lookup key alongside its bounds, and each setter repeats its own
            ' getter's arguments exactly, so a slot written here is the slot read back.
            _recordBuffer2.WriteStringField(Val, 336, x, 40, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Each contact field is a separate two-slot array, not one block per contact. The fields for
    ''' index 2 are therefore spread across 336–665 instead of sitting together, and callers tie a
    ''' contact's name, salutation, phones and e-mail together only by passing the same x to each
    ''' property.
    ''' </summary>
    Public Property sSLSalute(ByVal x As Integer) As String Implements IMTANAMRecord.sSLSalute
        Get
            ' Takes 2 × 20 = 40 bytes at 416–455.
            sSLSalute = _recordBuffer2.ReadStringField(416, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' With 20-byte slots packed from 416, x = 1 covers 416–435 and x = 2 covers 436–455.
            _recordBuffer2.WriteStringField(Val, 416, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same two-slot, 20-byte shape as the salutations and starts exactly where they end.
    ''' </summary>
    Public Property sSLTel(ByVal x As Integer) As String Implements IMTANAMRecord.sSLTel
        Get
            ' Takes 456–495.
            sSLTel = _recordBuffer2.ReadStringField(456, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' Under the same packing, x = 1 is 456–475 and x = 2 is 476–495.
            _recordBuffer2.WriteStringField(Val, 456, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' This is the narrowest array in the contact block, and slot 2 covers 500–503.
    ''' </summary>
    Public Property sSLTelExt(ByVal x As Integer) As String Implements IMTANAMRecord.sSLTelExt
        Get
            ' Only 4 bytes per extension, so 2 × 4 = 8 bytes at 496–503.
            sSLTelExt = _recordBuffer2.ReadStringField(496, x, 4, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' The width of 4 matches the getter, so both address the same four bytes per slot. A
            ' longer extension would need the whole layout from 504 onward to move.
            _recordBuffer2.WriteStringField(Val, 496, x, 4, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Two 20-byte slots from 504 end at 543, before the one-byte salutation flags at 544.
    ''' </summary>
    Public Property sSLFax(ByVal x As Integer) As String Implements IMTANAMRecord.sSLFax
        Get
            ' Takes 504–543.
            sSLFax = _recordBuffer2.ReadStringField(504, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' Matches the getter's 504, 20 and 1–2 bounds.
            _recordBuffer2.WriteStringField(Val, 504, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Slot 1 is byte 544 and slot 2 is byte 545.
    ''' </summary>
    Public Property sSLSaluteFlag(ByVal x As Integer) As String Implements IMTANAMRecord.sSLSaluteFlag
        Get
            ' One byte per contact, so the two flags fill just 544–545.
            sSLSaluteFlag = _recordBuffer2.ReadStringField(544, x, 1, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' There is one byte per contact, so x = 2 writes byte 545 and nothing else.
            _recordBuffer2.WriteStringField(Val, 544, x, 1, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Slot 1 covers 546–605 and slot 2 covers 606–665.
    ''' </summary>
    Public Property sSLEMail(ByVal x As Integer) As String Implements IMTANAMRecord.sSLEMail
        Get
            ' Takes 2 × 60 = 120 bytes at 546–665, which ends the 330-byte sales contact block.
            sSLEMail = _recordBuffer2.ReadStringField(546, x, 60, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' Matches the getter. Because 665 is the last byte before the purchase block at 666, a
            ' larger width here would overwrite the first purchase contact name.
            _recordBuffer2.WriteStringField(Val, 546, x, 60, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Starts at 666, exactly 330 bytes after the sales contact at 336. Every purchase contact
    ''' offset below is its sales counterpart plus 330, for example 416 + 330 = 746, 456 + 330 =
    ''' 786, 496 + 330 = 826 and 546 + 330 = 876.
    ''' </summary>
    Public Property sPLContact(ByVal x As Integer) As String Implements IMTANAMRecord.sPLContact
        Get
            ' The purchase contact block mirrors the sales one field for field, with widths 40,
            ' 20, 20, 4, 20, 1 and 60 per slot. It starts at 666 and ends at 995, again 330 bytes,
            ' so any width change must be made on both sides.
            sPLContact = _recordBuffer2.ReadStringField(666, x, 40, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' Matches the getter's 666, 40 and 1–2 bounds. x = 2 covers 706–745.
            _recordBuffer2.WriteStringField(Val, 666, x, 40, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' The salutation slots sit at 746–785, which is the sales offset of 416 shifted by 330.
    ''' </summary>
    Public Property sPLSalute(ByVal x As Integer) As String Implements IMTANAMRecord.sPLSalute
        Get
            sPLSalute = _recordBuffer2.ReadStringField(746, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 746, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' 786 is 456 + 330, and the two 20-byte slots cover 786–825.
    ''' </summary>
    Public Property sPLTel(ByVal x As Integer) As String Implements IMTANAMRecord.sPLTel
        Get
            sPLTel = _recordBuffer2.ReadStringField(786, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 786, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Two 4-byte extension slots at 826–833, mirroring 496–503 on the sales side.
    ''' </summary>
    Public Property sPLTelExt(ByVal x As Integer) As String Implements IMTANAMRecord.sPLTelExt
        Get
            sPLTelExt = _recordBuffer2.ReadStringField(826, x, 4, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 826, x, 4, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' 834 is 504 + 330, and the two fax slots end at 873.
    ''' </summary>
    Public Property sPLFax(ByVal x As Integer) As String Implements IMTANAMRecord.sPLFax
        Get
            sPLFax = _recordBuffer2.ReadStringField(834, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 834, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 874 and 875, one per purchase contact.
    ''' </summary>
    Public Property sPLSaluteFlag(ByVal x As Integer) As String Implements IMTANAMRecord.sPLSaluteFlag
        Get
            sPLSaluteFlag = _recordBuffer2.ReadStringField(874, x, 1, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 874, x, 1, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    ''' <summary>
    ''' Two 60-byte slots at 876–995. The start date Int32 at 996 follows directly, so this block
    ''' cannot grow without moving that date and everything after it.
    ''' </summary>
    Public Property sPLEMail(ByVal x As Integer) As String Implements IMTANAMRecord.sPLEMail
        Get
            sPLEMail = _recordBuffer2.ReadStringField(876, x, 60, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 876, x, 60, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    '32.9

    Public Property dStDate() As Integer Implements IMTANAMRecord.dStDate
        Get
            ' A 4-byte integer at 996–999, directly after the purchase e-mails.
            dStDate = _recordBuffer2.ReadInt32(996)
        End Get
        Set(ByVal Val As Integer)
            ' Writes four bytes at 996. The date is held as a plain Int32, and this class applies
            ' no date conversion in either direction. Swapping the two arguments of a WriteInt32
            ' call would still compile, because both are integers, and would store the offset as
            ' the value.
            _recordBuffer2.WriteInt32(Val, 996)
        End Set
    End Property
    '32.10
    Public Property sPayVAT() As String Implements IMTANAMRecord.sPayVAT
        Get
            ' Four single-character indicators occupy 1000–1003 one after another.
            sPayVAT = _recordBuffer2.ReadStringRaw(1000, 1)
        End Get
        Set(ByVal Val As String)
            ' Writes the one-character slot at 1000, so any of the four indicators at 1000–1003
            ' can be changed without touching the others.
            _recordBuffer2.WriteStringRaw(Val, 1000, 1)
        End Set
    End Property

    ''' <summary>
    ''' The second of the four one-character indicators, at 1001.
    ''' </summary>
    Public Property sGetStmt() As String Implements IMTANAMRecord.sGetStmt
        Get
            sGetStmt = _recordBuffer2.ReadStringRaw(1001, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1001, 1)
        End Set
    End Property

    ''' <summary>
    ''' The third indicator, at 1002.
    ''' </summary>
    Public Property sCustType() As String Implements IMTANAMRecord.sCustType
        Get
            sCustType = _recordBuffer2.ReadStringRaw(1002, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1002, 1)
        End Set
    End Property

    '32.11
    Public Property sDynamicDiscount() As String Implements DalleNex.IMTANAMRecord.sDynamicDiscount
        Get
            ' The fourth indicator, at 1003. The salesperson code begins at 1004.
            sDynamicDiscount = _recordBuffer2.ReadStringRaw(1003, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1003, 1)
        End Set
    End Property
    '32.12
    Public Property sSalesPerson() As String Implements IMTANAMRecord.sSalesPerson
        Get
            ' Takes 3 bytes at 1004–1006. sSendMail takes the byte at 1007 so that the credit
            ' limit starts at 1008.
            sSalesPerson = _recordBuffer2.ReadStringRaw(1004, 3)
        End Get
        Set(ByVal Value As String)
            ' Writes 1004–1006. sSendMail at 1007 is the only byte between this code and the
            ' credit limit.
            _recordBuffer2.WriteStringRaw(Value, 1004, 3)
        End Set
    End Property

    '32.12.5
    Public Property sSendMail() As String Implements DalleNex.IMTANAMRecord.sSendMail
        Get
            ' One byte at 1007. It fills the gap so that the 8-byte decimals start at 1008.
            sSendMail = _recordBuffer2.ReadStringRaw(1007, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1007, 1)
        End Set
    End Property

    '32.13
    Public Property cSLCrLimit() As Decimal Implements IMTANAMRecord.cSLCrLimit
        Get
            ' Decimal values take 8 bytes in this buffer, here 1008–1015 with the next field at
            ' 1016. Every amount field in these records keeps that width.
            cSLCrLimit = _recordBuffer2.ReadDecimal(1008)
        End Get
        Set(ByVal Val As Decimal)
            ' Writes eight bytes at 1008, matching the ReadDecimal offset, so the limit read back
            ' comes from the same range.
            _recordBuffer2.WriteDecimal(Val, 1008)
        End Set
    End Property

    '32.14
    Public Property dSLOldInvDate() As Integer Implements IMTANAMRecord.dSLOldInvDate
        Get
            ' Sales history packs 1016–1055 with no gaps. Dates are 4-byte integers and amounts
            ' 8-byte decimals: date 1016, amount 1020, date 1028, amount 1032, dates 1040 and
            ' 1044, integers 1048 and 1052.
            dSLOldInvDate = _recordBuffer2.ReadInt32(1016)
        End Get
        Set(ByVal Val As Integer)
            ' An Int32 at 1016–1019, immediately before the 8-byte amount at 1020.
            _recordBuffer2.WriteInt32(Val, 1016)
        End Set
    End Property

    '32.15
    Public Property cSLOldInvAmt() As Decimal Implements IMTANAMRecord.cSLOldInvAmt
        Get
            ' An 8-byte decimal at 1020–1027, which puts the next date at 1028.
            cSLOldInvAmt = _recordBuffer2.ReadDecimal(1020)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimal(Val, 1020)
        End Set
    End Property

    '32.16
    Public Property dSLOldBatDate() As Integer Implements IMTANAMRecord.dSLOldBatDate
        Get
            ' An Int32 at 1028–1031.
            dSLOldBatDate = _recordBuffer2.ReadInt32(1028)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1028)
        End Set
    End Property

    '32.17
    Public Property SalesOrderAmount() As Decimal Implements IMTANAMRecord.SalesOrderAmount
        Get
            ' An 8-byte decimal at 1032–1039.
            SalesOrderAmount = _recordBuffer2.ReadDecimal(1032)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimal(Val, 1032)
        End Set
    End Property

    '32.18
    Public Property dSLLastSale() As Integer Implements IMTANAMRecord.dSLLastSale
        Get
            ' An Int32 at 1040–1043.
            dSLLastSale = _recordBuffer2.ReadInt32(1040)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1040)
        End Set
    End Property

    '32.19
    Public Property dSLLastPmt() As Integer Implements IMTANAMRecord.dSLLastPmt
        Get
            ' An Int32 at 1044–1047.
            dSLLastPmt = _recordBuffer2.ReadInt32(1044)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1044)
        End Set
    End Property

    '32.20
    Public Property SalesAveragePaymentDays() As Integer Implements IMTANAMRecord.SalesAveragePaymentDays
        Get
            ' Days sits at 1048, before Calculated at 1052. The purchase block swaps that order,
            ' so the two sides cannot be matched by a fixed offset past this point.
            SalesAveragePaymentDays = _recordBuffer2.ReadInt32(1048)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1048)
        End Set
    End Property

    '32.21
    Public Property SalesAveragePaymentCalculated() As Integer Implements IMTANAMRecord.SalesAveragePaymentCalculated
        Get
            ' An Int32 at 1052–1055, the last field before the Single percentages at 1056.
            SalesAveragePaymentCalculated = _recordBuffer2.ReadInt32(1052)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1052)
        End Set
    End Property

    '32.22
    Public Property sngSLLUDiscPerc() As Single Implements DalleNex.IMTANAMRecord.sngSLLUDiscPerc
        Get
            ' The percentages are 4-byte Single values, so they carry binary floating-point
            ' rounding. The two percentages take 1056–1063 and the two Int16 day counts take
            ' 1064–1067.
            sngSLLUDiscPerc = _recordBuffer2.ReadSingle(1056)
        End Get
        Set(ByVal Val As Single)
            ' Writes the Single at 1056–1059. A value such as 2.5 round-trips exactly, while 0.1
            ' is stored as the nearest Single, so comparing a read-back percentage for exact
            ' equality with a decimal literal can fail.
            _recordBuffer2.WriteSingle(Val, 1056)
        End Set
    End Property

    '32.23
    Public Property sngSLStdDiscPerc() As Single Implements DalleNex.IMTANAMRecord.sngSLStdDiscPerc
        Get
            ' The second Single percentage, at 1060–1063.
            sngSLStdDiscPerc = _recordBuffer2.ReadSingle(1060)
        End Get
        Set(ByVal Val As Single)
            _recordBuffer2.WriteSingle(Val, 1060)
        End Set
    End Property

    '32.24
    Public Property iSLLUDiscDays() As Short Implements DalleNex.IMTANAMRecord.iSLLUDiscDays
        Get
            ' An Int16 at 1064–1065. The property type is Short, so no day count above 32767 can
            ' be passed in.
            iSLLUDiscDays = _recordBuffer2.ReadInt16(1064)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1064)
        End Set
    End Property

    '32.25
    Public Property iSLStdDiscDays() As Short Implements DalleNex.IMTANAMRecord.iSLStdDiscDays
        Get
            ' An Int16 at 1066–1067. It ends the sales block right before the purchase credit
            ' limit at 1068.
            iSLStdDiscDays = _recordBuffer2.ReadInt16(1066)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1066)
        End Set
    End Property

    '32.26
    Public Property cPLCrLimit() As Decimal Implements IMTANAMRecord.cPLCrLimit
        Get
            ' The purchase block repeats the sales shape at 1068–1127. It holds a limit, old
            ' invoice date and amount, old batch date, order amount, two dates, two integers, two
            ' Single percentages and two Int16 day counts.
            cPLCrLimit = _recordBuffer2.ReadDecimal(1068)
        End Get
        Set(ByVal Val As Decimal)
            ' 1068 is the sales credit limit's 1008 plus 60. The purchase block keeps that shift
            ' up to its dates: 1016 + 60 = 1076, 1020 + 60 = 1080, 1028 + 60 = 1088, 1032 + 60 =
            ' 1092, 1040 + 60 = 1100 and 1044 + 60 = 1104.
            _recordBuffer2.WriteDecimal(Val, 1068)
        End Set
    End Property

    '32.27
    Public Property dPLOldInvDate() As Integer Implements IMTANAMRecord.dPLOldInvDate
        Get
            ' An Int32 at 1076–1079.
            dPLOldInvDate = _recordBuffer2.ReadInt32(1076)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1076)
        End Set
    End Property

    '32.28
    Public Property cPLOldInvAmt() As Decimal Implements IMTANAMRecord.cPLOldInvAmt
        Get
            ' A decimal at 1080–1087.
            cPLOldInvAmt = _recordBuffer2.ReadDecimal(1080)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimal(Val, 1080)
        End Set
    End Property

    '32.29
    Public Property dPLOldBatDate() As Integer Implements IMTANAMRecord.dPLOldBatDate
        Get
            ' An Int32 at 1088–1091.
            dPLOldBatDate = _recordBuffer2.ReadInt32(1088)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1088)
        End Set
    End Property

    '32.30
    Public Property PurchaseOrderAmount() As Decimal Implements IMTANAMRecord.PurchaseOrderAmount
        Get
            ' A decimal at 1092–1099.
            PurchaseOrderAmount = _recordBuffer2.ReadDecimal(1092)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimal(Val, 1092)
        End Set
    End Property

    '32.31
    Public Property dPLLastPurch() As Integer Implements IMTANAMRecord.dPLLastPurch
        Get
            ' An Int32 at 1100–1103.
            dPLLastPurch = _recordBuffer2.ReadInt32(1100)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1100)
        End Set
    End Property

    '32.32
    Public Property dPLLastPmt() As Integer Implements IMTANAMRecord.dPLLastPmt
        Get
            ' An Int32 at 1104–1107.
            dPLLastPmt = _recordBuffer2.ReadInt32(1104)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1104)
        End Set
    End Property

    '32.33
    Public Property PurchaseAveragePaymentCalculated() As Integer Implements IMTANAMRecord.PurchaseAveragePaymentCalculated
        Get
            ' The two average-payment integers are in the opposite order to the sales side.
            ' Calculated is at 1108 and Days at 1112, whereas sales has Days at 1048 and
            ' Calculated at 1052.
            PurchaseAveragePaymentCalculated = _recordBuffer2.ReadInt32(1108)
        End Get
        Set(ByVal Val As Integer)
            ' Writes 1108, which is the sales Days offset 1048 plus 60. Code that maps sales
            ' fields to purchase fields by adding 60 would therefore put Days into Calculated
            ' here.
            _recordBuffer2.WriteInt32(Val, 1108)
        End Set
    End Property

    '32.34
    Public Property PurchaseAveragePaymentDays() As Integer Implements IMTANAMRecord.PurchaseAveragePaymentDays
        Get
            ' An Int32 at 1112–1115. That is the sales Days offset 1048 plus 64, not 60, because
            ' of the swapped pair.
            PurchaseAveragePaymentDays = _recordBuffer2.ReadInt32(1112)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 1112)
        End Set
    End Property

    '32.35
    Public Property sngPLLUDiscPerc() As Single Implements DalleNex.IMTANAMRecord.sngPLLUDiscPerc
        Get
            ' A Single at 1116–1119. Here the sales 1056 plus 60 lines up again after the swapped
            ' pair.
            sngPLLUDiscPerc = _recordBuffer2.ReadSingle(1116)
        End Get
        Set(ByVal Val As Single)
            _recordBuffer2.WriteSingle(Val, 1116)
        End Set
    End Property

    '32.36
    Public Property sngPLStdDiscPerc() As Single Implements DalleNex.IMTANAMRecord.sngPLStdDiscPerc
        Get
            ' A Single at 1120–1123.
            sngPLStdDiscPerc = _recordBuffer2.ReadSingle(1120)
        End Get
        Set(ByVal Val As Single)
            _recordBuffer2.WriteSingle(Val, 1120)
        End Set
    End Property

    '32.37
    Public Property iPLLUDiscDays() As Short Implements DalleNex.IMTANAMRecord.iPLLUDiscDays
        Get
            ' An Int16 at 1124–1125.
            iPLLUDiscDays = _recordBuffer2.ReadInt16(1124)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1124)
        End Set
    End Property

    '32.38
    Public Property iPLStdDiscDays() As Short Implements DalleNex.IMTANAMRecord.iPLStdDiscDays
        Get
            ' An Int16 at 1126–1127, the last two bytes of the purchase block.
            iPLStdDiscDays = _recordBuffer2.ReadInt16(1126)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1126)
        End Set
    End Property

    '32.39
    Public Property dStopDate() As Integer Implements IMTANAMRecord.dStopDate
        Get
            ' Stop details take 1128–1137: a 4-byte date, a 3-byte who code, a 1-byte flag and a
            ' 2-byte day count.
            dStopDate = _recordBuffer2.ReadInt32(1128)
        End Get
        Set(ByVal Val As Integer)
            ' An Int32 at 1128–1131. The who code begins at 1132.
            _recordBuffer2.WriteInt32(Val, 1128)
        End Set
    End Property

    '32.40
    Public Property sStopWho() As String Implements IMTANAMRecord.sStopWho
        Get
            ' Three bytes at 1132–1134.
            sStopWho = _recordBuffer2.ReadStringRaw(1132, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1132, 3)
        End Set
    End Property

    '32.41
    Public Property sOnStop() As String Implements IMTANAMRecord.sOnStop
        Get
            ' One byte at 1135, which places the Int16 day count on 1136.
            sOnStop = _recordBuffer2.ReadStringRaw(1135, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1135, 1)
        End Set
    End Property

    '32.42
    Public Property iStopDays() As Short Implements DalleNex.IMTANAMRecord.iStopDays
        Get
            ' An Int16 at 1136–1137, ending the stop group before the payment flag at 1138.
            iStopDays = _recordBuffer2.ReadInt16(1136)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1136)
        End Set
    End Property

    '32.43
    Public Property sUseEPmt() As String Implements IMTANAMRecord.sUseEPmt
        Get
            ' Takes 1138. The bank details follow from 1139 with widths 8, 18, 31, 8, 8 and 18,
            ' ending at 1229.
            sUseEPmt = _recordBuffer2.ReadStringRaw(1138, 1)
        End Get
        Set(ByVal Val As String)
            ' One byte at 1138, directly before the 8-byte BACS reference at 1139.
            _recordBuffer2.WriteStringRaw(Val, 1138, 1)
        End Set
    End Property

    '32.44
    Public Property sBACSRef() As String Implements IMTANAMRecord.sBACSRef
        Get
            ' Eight bytes at 1139–1146.
            sBACSRef = _recordBuffer2.ReadStringRaw(1139, 8)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1139, 8)
        End Set
    End Property

    '32.45
    Public Property sBACSBeneficiary() As String Implements IMTANAMRecord.sBACSBeneficiary
        Get
            ' Eighteen bytes at 1147–1164.
            sBACSBeneficiary = _recordBuffer2.ReadStringRaw(1147, 18)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1147, 18)
        End Set
    End Property

    '32.46
    Public Property sBACSBankName() As String Implements IMTANAMRecord.sBACSBankName
        Get
            ' Thirty-one bytes at 1165–1195. This is the only odd width in the bank group, so the
            ' sort code starts at 1196.
            sBACSBankName = _recordBuffer2.ReadStringRaw(1165, 31)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1165, 31)
        End Set
    End Property

    '32.47
    Public Property sBACSSortCode() As String Implements IMTANAMRecord.sBACSSortCode
        Get
            ' Eight bytes at 1196–1203.
            sBACSSortCode = _recordBuffer2.ReadStringRaw(1196, 8)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1196, 8)
        End Set
    End Property

    '32.48
    Public Property sBACSBankAcct() As String Implements IMTANAMRecord.sBACSBankAcct
        Get
            ' Eight bytes at 1204–1211.
            sBACSBankAcct = _recordBuffer2.ReadStringRaw(1204, 8)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1204, 8)
        End Set
    End Property

    '32.49
    Public Property sBACSBuildSoc() As String Implements IMTANAMRecord.sBACSBuildSoc
        Get
            ' Eighteen bytes at 1212–1229. That ends the bank group right before the card number
            ' at 1230.
            sBACSBuildSoc = _recordBuffer2.ReadStringRaw(1212, 18)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1212, 18)
        End Set
    End Property

    '32.50
    Public Property sCCNum() As String Implements IMTANAMRecord.sCCNum
        Get
            ' Card details take 1230–1340. There is a 20-byte number, five Int16 fields at
            ' 1250–1259, a one-byte type and two 40-byte names.
            sCCNum = _recordBuffer2.ReadStringRaw(1230, 20)
        End Get
        Set(ByVal Val As String)
            ' Writes 1230–1249. The first card Int16 at 1250 follows directly.
            _recordBuffer2.WriteStringRaw(Val, 1230, 20)
        End Set
    End Property

    '32.51
    Public Property CardIssueMonth() As Short Implements IMTANAMRecord.CardIssueMonth
        Get
            ' An Int16 at 1250–1251.
            CardIssueMonth = _recordBuffer2.ReadInt16(1250)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1250)
        End Set
    End Property

    '32.52
    Public Property iCCIssYear() As Short Implements IMTANAMRecord.iCCIssYear
        Get
            ' An Int16 at 1252–1253.
            iCCIssYear = _recordBuffer2.ReadInt16(1252)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1252)
        End Set
    End Property

    '32.53
    Public Property iCCExpMth() As Short Implements IMTANAMRecord.iCCExpMth
        Get
            ' An Int16 at 1254–1255.
            iCCExpMth = _recordBuffer2.ReadInt16(1254)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1254)
        End Set
    End Property

    '32.54
    Public Property iCCExpYear() As Short Implements IMTANAMRecord.iCCExpYear
        Get
            ' An Int16 at 1256–1257.
            iCCExpYear = _recordBuffer2.ReadInt16(1256)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1256)
        End Set
    End Property

    '32.55
    Public Property iCCIssueNo() As Short Implements IMTANAMRecord.iCCIssueNo
        Get
            ' An Int16 at 1258–1259. The one-byte card type follows at 1260.
            iCCIssueNo = _recordBuffer2.ReadInt16(1258)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 1258)
        End Set
    End Property

    '32.56
    Public Property sCCType() As String Implements IMTANAMRecord.sCCType
        Get
            ' One byte at 1260.
            sCCType = _recordBuffer2.ReadStringRaw(1260, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1260, 1)
        End Set
    End Property

    '32.57
    Public Property sCCName() As String Implements IMTANAMRecord.sCCName
        Get
            ' Forty bytes at 1261–1300.
            sCCName = _recordBuffer2.ReadStringRaw(1261, 40)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1261, 40)
        End Set
    End Property

    '32.58
    Public Property sCCCName() As String Implements IMTANAMRecord.sCCCName
        Get
            ' Forty bytes at 1301–1340, directly before the card address slots at 1341.
            sCCCName = _recordBuffer2.ReadStringRaw(1301, 40)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1301, 40)
        End Set
    End Property

    '32.59
    Public Property sCCAddr(ByVal x As Integer) As String Implements DalleNex.IMTANAMRecord.sCCAddr
        Get
            ' Four 40-byte lines at 1341–1500, with the same layout and 1–4 bounds as sAddr. The
            ' card post code follows at 1501.
            sCCAddr = _recordBuffer2.ReadStringField(1341, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Val As String)
            ' With 40-byte slots packed from 1341, x = 4 lands at 1341 + 3 × 40 = 1461 and covers
            ' 1461–1500. The setter and the getter must keep the same 1–4 bounds.
            _recordBuffer2.WriteStringField(Val, 1341, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property

    '32.60
    Public Property sCCPostCode() As String Implements IMTANAMRecord.sCCPostCode
        Get
            ' Eight bytes at 1501–1508.
            sCCPostCode = _recordBuffer2.ReadStringRaw(1501, 8)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1501, 8)
        End Set
    End Property

    '32.61
    Public Property sCCCountry() As String Implements IMTANAMRecord.sCCCountry
        Get
            ' Forty bytes at 1509–1548, immediately before the 12-byte field at 1549.
            sCCCountry = _recordBuffer2.ReadStringRaw(1509, 40)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1509, 40)
        End Set
    End Property

    '32.62
    Public Property sDUNSNumber() As String Implements IMTANAMRecord.sDUNSNumber
        Get
            ' Takes 1549–1560. No property of this class maps 1561–1582, and the flag array starts
            ' at 1583.
            sDUNSNumber = _recordBuffer2.ReadStringRaw(1549, 12)
        End Get
        Set(ByVal Val As String)
            ' Writes 1549–1560. No setter in this class writes the 22 bytes at 1561–1582 that
            ' follow.
            _recordBuffer2.WriteStringRaw(Val, 1549, 12)
        End Set
    End Property

    '32.63 Flags.
    Public Property sFlag(ByVal x As Integer) As String Implements IMTANAMRecord.sFlag
        Get
            ' Six one-byte flags, x from 1 to 6, at 1583–1588. The named flags that follow at
            ' 1589–1592 lie after this span and are not among its indexes.
            sFlag = _recordBuffer2.ReadStringField(1583, x, 1, ResourceStrings.Lookup(1287122163), 1, 6)
        End Get
        Set(ByVal Val As String)
            ' With one byte per slot from 1583, x = 1 writes 1583 and x = 6 writes 1588.
            _recordBuffer2.WriteStringField(Val, 1583, x, 1, ResourceStrings.Lookup(1287122163), 1, 6)
        End Set
    End Property

    '32.63.01
    Public Property sIsVATRegd() As String Implements IMTANAMRecord.sIsVATRegd
        Get
            ' Byte 1589, the first of the four named flags.
            sIsVATRegd = _recordBuffer2.ReadStringRaw(1589, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1589, 1)
        End Set
    End Property

    '32.63.02
    Public Property IsCis() As String Implements IMTANAMRecord.IsCis
        Get
            ' Byte 1590.
            IsCis = _recordBuffer2.ReadStringRaw(1590, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1590, 1)
        End Set
    End Property

    '32.63.03
    Public Property sSLAvgPmtDaysReset() As String Implements IMTANAMRecord.sSLAvgPmtDaysReset
        Get
            ' Byte 1591. Its purchase counterpart is the next byte, 1592.
            sSLAvgPmtDaysReset = _recordBuffer2.ReadStringRaw(1591, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1591, 1)
        End Set
    End Property

    '32.63.04
    Public Property sPLAvgPmtDaysReset() As String Implements IMTANAMRecord.sPLAvgPmtDaysReset
        Get
            ' Byte 1592, the last flag before the three-byte country code at 1593.
            sPLAvgPmtDaysReset = _recordBuffer2.ReadStringRaw(1592, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1592, 1)
        End Set
    End Property
    '32.64
    Public Property sEECCntryCode() As String Implements IMTANAMRecord.sEECCntryCode
        Get
            ' Takes 1593–1595. The VAT number follows at 1596–1615, then the two 10-byte
            ' categories at 1616–1625 and 1626–1635.
            sEECCntryCode = _recordBuffer2.ReadStringRaw(1593, 3)
        End Get
        Set(ByVal Val As String)
            ' Writes 1593–1595.
            _recordBuffer2.WriteStringRaw(Val, 1593, 3)
        End Set
    End Property
    '32.65
    Public Property sVATNum() As String Implements IMTANAMRecord.sVATNum
        Get
            ' Twenty bytes at 1596–1615.
            sVATNum = _recordBuffer2.ReadStringRaw(1596, 20)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1596, 20)
        End Set
    End Property
    '32.66
    Public Property SalesCategory() As String Implements IMTANAMRecord.SalesCategory
        Get
            ' Ten bytes at 1616–1625.
            SalesCategory = _recordBuffer2.ReadStringRaw(1616, 10)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1616, 10)
        End Set
    End Property
    '32.67
    Public Property PurchaseCategory() As String Implements IMTANAMRecord.PurchaseCategory
        Get
            ' Ten bytes at 1626–1635, ending right before the first account Int32 at 1636.
            PurchaseCategory = _recordBuffer2.ReadStringRaw(1626, 10)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 1626, 10)
        End Set
    End Property
    '32.68
    Public Property lDefPLExpAcc(ByVal x As Integer) As Integer Implements IMTANAMRecord.lDefPLExpAcc
        Get
            ' Thirteen indexed Int32 values, x from 1 to 13, take 13 × 4 = 52 bytes at 1636–1687.
            ' No width is passed because each slot is one Int32.
            lDefPLExpAcc = _recordBuffer2.ReadIntField(1636, x, ResourceStrings.Lookup(1287122163), 1, 13)
        End Get
        Set(ByVal Val As Integer)
            ' With 4-byte slots packed from 1636, x = 13 covers 1636 + 12 × 4 = 1684 to 1687, the
            ' byte before the sales accounts at 1688.
            _recordBuffer2.WriteIntField(Val, 1636, x, ResourceStrings.Lookup(1287122163), 1, 13)
        End Set
    End Property
    '32.69
    Public Property lDefSLIncAcc(ByVal x As Integer) As Integer Implements IMTANAMRecord.lDefSLIncAcc
        Get
            ' Takes 1688–1739, the same 13 × 4 shape as the purchase accounts.
            lDefSLIncAcc = _recordBuffer2.ReadIntField(1688, x, ResourceStrings.Lookup(1287122163), 1, 13)
        End Get
        Set(ByVal Val As Integer)
            ' Under the same packing, x = 1 covers 1688–1691 and x = 13 covers 1736–1739.
            _recordBuffer2.WriteIntField(Val, 1688, x, ResourceStrings.Lookup(1287122163), 1, 13)
        End Set
    End Property
    '32.70
    Public Property sDefPLExpDep(ByVal x As Integer) As String Implements IMTANAMRecord.sDefPLExpDep
        Get
            ' Takes 13 × 3 = 39 bytes at 1740–1778. The sales counterpart follows at 1779 and ends
            ' at 1817.
            sDefPLExpDep = _recordBuffer2.ReadStringField(1740, x, 3, ResourceStrings.Lookup(1287122163), 1, 13)
        End Get
        Set(ByVal Val As String)
            ' With 3-byte slots from 1740, x = 13 covers 1740 + 12 × 3 = 1776 to 1778.
            _recordBuffer2.WriteStringField(Val, 1740, x, 3, ResourceStrings.Lookup(1287122163), 1, 13)
        End Set
    End Property
    '32.71
    Public Property sDefSLIncDep(ByVal x As Integer) As String Implements IMTANAMRecord.sDefSLIncDep
        Get
            ' The 13 three-byte slots again, at 1779–1817. 1779 + 39 = 1818 is where the market
            ' code starts.
            sDefSLIncDep = _recordBuffer2.ReadStringField(1779, x, 3, ResourceStrings.Lookup(1287122163), 1, 13)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 1779, x, 3, ResourceStrings.Lookup(1287122163), 1, 13)
        End Set
    End Property
    '32.72
    Public Property sMarketCode() As String Implements IMTANAMRecord.sMarketCode
        Get
            ' Takes 1818–1827; the period totals start at 1828.
            sMarketCode = _recordBuffer2.ReadStringRaw(1818, 10)
        End Get
        Set(ByVal Val As String)
            ' Writes 1818–1827.
            _recordBuffer2.WriteStringRaw(Val, 1818, 10)
        End Set
    End Property
    '32.73
    Public Property cSales(ByVal iYear As tasAccountingYear, ByVal iPeriod As tasAccountingPeriod) As Decimal Implements IMTANAMRecord.cSales
        Get
            ' A two-dimensional block of year 0 to 4 by period 1 to 13. That is 5 × 13 = 65
            ' decimals of 8 bytes, or 520 bytes at 1828–2347. Cost and purchases repeat the same
            ' shape at 2348 and 2868, so all three offsets must move together if the block size
            ' changes. The getter and setter pass identical bounds, and these must stay identical.
            cSales = _recordBuffer2.ReadDecimalAt(1828, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            ' Writes one 8-byte cell inside 1828–2347. The year-to-date totals from 3388 are
            ' separate fields, and this setter does not change cSLYtdSales.
            _recordBuffer2.WriteDecimalAt(Val, 1828, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    '32.74
    Public Property cCost(ByVal iYear As tasAccountingYear, ByVal iPeriod As tasAccountingPeriod) As Decimal Implements IMTANAMRecord.cCost
        Get
            ' The same year-by-period block as cSales, shifted by 520 bytes to 2348–2867.
            cCost = _recordBuffer2.ReadDecimalAt(2348, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            ' Writes one cell only. cSLYtdCost at 3396 is not updated by this setter.
            _recordBuffer2.WriteDecimalAt(Val, 2348, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    '32.75
    Public Property cPurch(ByVal iYear As tasAccountingYear, ByVal iPeriod As tasAccountingPeriod) As Decimal Implements IMTANAMRecord.cPurch
        Get
            ' The third block, at 2868–3387. It ends one byte before the first year-to-date total
            ' at 3388.
            cPurch = _recordBuffer2.ReadDecimalAt(2868, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            ' Writes one cell only. cPLYtdPurch at 3404 is a separate field.
            _recordBuffer2.WriteDecimalAt(Val, 2868, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    '32.76
    Public Property cSLYtdSales() As Decimal Implements IMTANAMRecord.cSLYtdSales
        Get
            ' The three year-to-date totals take 8 bytes each, at 3388, 3396 and 3404.
            cSLYtdSales = _recordBuffer2.ReadDecimal(3388)
        End Get
        Set(ByVal Val As Decimal)
            ' Writes 3388–3395, independent of the period cells written through cSales.
            _recordBuffer2.WriteDecimal(Val, 3388)
        End Set
    End Property
    '32.77
    Public Property cSLYtdCost() As Decimal Implements IMTANAMRecord.cSLYtdCost
        Get
            ' Eight bytes at 3396–3403.
            cSLYtdCost = _recordBuffer2.ReadDecimal(3396)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimal(Val, 3396)
        End Set
    End Property
    '32.78
    Public Property cPLYtdPurch() As Decimal Implements IMTANAMRecord.cPLYtdPurch
        Get
            ' Eight bytes at 3404–3411, directly before the currency code at 3412.
            cPLYtdPurch = _recordBuffer2.ReadDecimal(3404)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimal(Val, 3404)
        End Set
    End Property
    Public Property sLastUsedCurrency() As String Implements IMTANAMRecord.sLastUsedCurrency
        Get
            ' Takes 3412–3414. The 36-byte transaction id follows at 3415–3450, then the 4-byte
            ' card digits at 3451–3454.
            sLastUsedCurrency = _recordBuffer2.ReadStringRaw(3412, 3)
        End Get
        Set(ByVal Val As String)
            ' Writes 3412–3414.
            _recordBuffer2.WriteStringRaw(Val, 3412, 3)
        End Set
    End Property
    Public Property sLastProtxTrxId() As String Implements IMTANAMRecord.sLastProtxTrxId
        Get
            ' Thirty-six bytes at 3415–3450.
            sLastProtxTrxId = _recordBuffer2.ReadStringRaw(3415, 36)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 3415, 36)
        End Set
    End Property
    Public Property sLastProtxTrxCardNo() As String Implements IMTANAMRecord.sLastProtxTrxCardNo
        Get
            ' Four bytes at 3451–3454.
            sLastProtxTrxCardNo = _recordBuffer2.ReadStringRaw(3451, 4)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 3451, 4)
        End Set
    End Property
    Public Property sBACSBIC() As String Implements IMTANAMRecord.sBACSBIC
        Get
            ' Takes 3455–3466; the IBAN takes 44 bytes at 3467–3510.
            sBACSBIC = _recordBuffer2.ReadStringRaw(3455, 12)
        End Get
        Set(ByVal Val As String)
            ' Writes 3455–3466.
            _recordBuffer2.WriteStringRaw(Val, 3455, 12)
        End Set
    End Property
    Public Property sBACSIBAN() As String Implements IMTANAMRecord.sBACSIBAN
        Get
            ' Forty-four bytes at 3467–3510.
            sBACSIBAN = _recordBuffer2.ReadStringRaw(3467, 44)
        End Get
        Set(ByVal Val As String)
            ' Writes up to 3510. No setter in this class writes 3511 through 3724.
            _recordBuffer2.WriteStringRaw(Val, 3467, 44)
        End Set
    End Property

    Public Property sInactiveSL() As String Implements IMTANAMRecord.sInactiveSL
        Get
            ' No property of this class maps 3511–3724, and the fields resume here at 3725.
            sInactiveSL = _recordBuffer2.ReadStringRaw(3725, 1)
        End Get
        Set(ByVal Val As String)
            ' Writes byte 3725.
            _recordBuffer2.WriteStringRaw(Val, 3725, 1)
        End Set
    End Property
    Public Property sInactivePL() As String Implements IMTANAMRecord.sInactivePL
        Get
            ' Byte 3726.
            sInactivePL = _recordBuffer2.ReadStringRaw(3726, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 3726, 1)
        End Set
    End Property
    Public Property sChargeODueInterest() As String Implements IMTANAMRecord.sChargeODueInterest
        Get
            ' Byte 3727, the last of the three one-byte flags.
            sChargeODueInterest = _recordBuffer2.ReadStringRaw(3727, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 3727, 1)
        End Set
    End Property
    Public Property iCreditTerms() As Short Implements DalleNex.IMTANAMRecord.iCreditTerms
        Get
            ' An Int16 at 3728–3729, after the three single-byte flags at 3725–3727.
            iCreditTerms = _recordBuffer2.ReadInt16(3728)
        End Get
        Set(ByVal Val As Short)
            ' Writes 3728–3729 as a Short, so credit terms above 32767 cannot be passed in.
            _recordBuffer2.WriteInt16(Val, 3728)
        End Set
    End Property
    Public Property sSLDefaultDelCode() As String Implements IMTANAMRecord.sSLDefaultDelCode
        Get
            ' Ten bytes at 3730–3739.
            sSLDefaultDelCode = _recordBuffer2.ReadStringRaw(3730, 10)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 3730, 10)
        End Set
    End Property
    Public Property sSuppRefForUs() As String Implements IMTANAMRecord.sSuppRefForUs
        Get
            ' Twenty bytes at 3740–3759.
            sSuppRefForUs = _recordBuffer2.ReadStringRaw(3740, 20)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 3740, 20)
        End Set
    End Property
    Public Property iSLDefPmtMethod() As Short Implements DalleNex.IMTANAMRecord.iSLDefPmtMethod
        Get
            ' The two Int16 payment-method codes take 3760–3763.
            iSLDefPmtMethod = _recordBuffer2.ReadInt16(3760)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 3760)
        End Set
    End Property
    Public Property iPLDefPmtMethod() As Short Implements DalleNex.IMTANAMRecord.iPLDefPmtMethod
        Get
            ' An Int16 at 3762–3763, directly before the first mobile slot at 3764.
            iPLDefPmtMethod = _recordBuffer2.ReadInt16(3762)
        End Get
        Set(ByVal Val As Short)
            _recordBuffer2.WriteInt16(Val, 3762)
        End Set
    End Property
    Public Property sSLMobileNo(ByVal x As Integer) As String Implements DalleNex.IMTANAMRecord.sSLMobileNo
        Get
            ' Two-slot arrays again. Mobile numbers take 2 × 20 bytes at 3764–3803 and 3804–3843.
            ' Skype names take 2 × 30 bytes at 3844–3903 and 3904–3963.
            sSLMobileNo = _recordBuffer2.ReadStringField(3764, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            ' With 20-byte slots from 3764, x = 1 writes 3764–3783 and x = 2 writes 3784–3803.
            _recordBuffer2.WriteStringField(Val, 3764, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    Public Property sPLMobileNo(ByVal x As Integer) As String Implements DalleNex.IMTANAMRecord.sPLMobileNo
        Get
            ' 3804 is 3764 + 40, so the purchase pair follows the sales pair with no gap.
            sPLMobileNo = _recordBuffer2.ReadStringField(3804, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 3804, x, 20, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    Public Property sSLSkypeName(ByVal x As Integer) As String Implements DalleNex.IMTANAMRecord.sSLSkypeName
        Get
            ' x = 1 covers 3844–3873 and x = 2 covers 3874–3903.
            sSLSkypeName = _recordBuffer2.ReadStringField(3844, x, 30, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 3844, x, 30, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property

    Public Property sPLSkypeName(ByVal x As Integer) As String Implements DalleNex.IMTANAMRecord.sPLSkypeName
        Get
            ' x = 2 ends at 3963, the byte before the 24-byte span at 3964.
            sPLSkypeName = _recordBuffer2.ReadStringField(3904, x, 30, ResourceStrings.Lookup(1287122163), 1, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringField(Val, 3904, x, 30, ResourceStrings.Lookup(1287122163), 1, 2)
        End Set
    End Property
    Public Property sUnusedSpace() As String Implements IMTANAMRecord.sUnusedSpace
        Get
            ' Spans 24 bytes at 3964–3987, which places the Double at 3988.
            sUnusedSpace = _recordBuffer2.ReadStringRaw(3964, 24)
        End Get
        Set(ByVal Val As String)
            ' Writes the full 24 bytes at 3964–3987. A new field placed in this span would be
            ' overwritten by any write through this property, so the two cannot both stay in use.
            _recordBuffer2.WriteStringRaw(Val, 3964, 24)
        End Set
    End Property
    Public Property dtLastUpdated() As Double Implements IMTANAMRecord.dtLastUpdated
        Get
            ' Stored as an 8-byte Double at 3988–3995.
            dtLastUpdated = _recordBuffer2.ReadDouble(3988)
        End Get
        Set(ByVal Val As Double)
            ' Writes 3988–3995 as a Double. The value is stored as given, with no conversion in
            ' this class.
            _recordBuffer2.WriteDouble(Val, 3988)
        End Set
    End Property
    Public Property lUniqueID() As Integer Implements IMTANAMRecord.lUniqueID
        Get
            ' Takes the last 4 bytes of the buffer, 3996–3999.
            lUniqueID = _recordBuffer2.ReadInt32(3996)
        End Get
        Set(ByVal Val As Integer)
            ' Writes the last four bytes of the buffer, so the id overlaps no other field.
            _recordBuffer2.WriteInt32(Val, 3996)
        End Set
    End Property

    ''' <summary>
    ''' The copy is built through the constructor, so it gets its own newly created buffer. CopyFrom
    ''' then fills that buffer from this record.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTANAMRecord Implements DalleNex.IMTANAMRecord.Clone
        ' Creating C runs the constructor, which gives C a separate 4000-byte RecordBuffer
        ' instance.
        Dim C As New AccountRecord
        ' Access to C's private buffer field works because C is the same class. CopyFrom fills C's
        ' buffer from this one, so the clone does not take this record's buffer object.
        C._recordBuffer2.CopyFrom(_recordBuffer2)

        ' The caller receives C typed as the interface.
        Return C
    End Function

    ''' <summary>
    ''' Has no Implements clause, so it is available only on an AccountRecord reference, not through
    ''' IMTANAMRecord or the result of Clone without a cast.
    ''' </summary>
    Public Function GetRecordLength() As Integer

        GetRecordLength = _recordBuffer2.ComputeChecksum()

    End Function
End Class
''' <summary>
''' A 48-byte record with a unique id at 0–3, a type id at 4–7 and a 40-byte description at 8–47.
''' Together these fill the buffer exactly.
''' </summary>
Friend NotInheritable Class ListEntryRecord
    Inherits RecordBase
    Implements DalleNex.IMTALISTSRecord

    ''' <summary>
    ''' Assigns a fresh 48-byte buffer after the base constructor, so each list entry has its own
    ''' storage.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120772), 48)

    End Sub


    Public Property lUniqueID() As Integer Implements DalleNex.IMTALISTSRecord.lUniqueID
        Get
            ' An Int32 at 0–3.
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Val As Integer)
            ' Writes 0–3. AccountRecord keeps its unique id at 3996 instead, so the two record
            ' types do not share an id offset.
            _recordBuffer2.WriteInt32(Val, 0)
        End Set
    End Property
    Public Property lTypeID() As Integer Implements DalleNex.IMTALISTSRecord.lTypeID
        Get
            ' An Int32 at 4–7.
            lTypeID = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 4)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTALISTSRecord.sDesc
        Get
            ' Forty bytes at 8–47, the same width as AccountRecord.sName.
            sDesc = _recordBuffer2.ReadStringRaw(8, 40)
        End Get
        Set(ByVal Val As String)
            ' A width of 40 from 8 ends exactly at 47, the buffer's last byte, so the description
            ' cannot be widened without enlarging the buffer.
            _recordBuffer2.WriteStringRaw(Val, 8, 40)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same clone pattern as AccountRecord: a new instance with its own 48-byte buffer,
    ''' then CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTALISTSRecord Implements DalleNex.IMTALISTSRecord.Clone
        ' The constructor gives C its own 48-byte buffer.
        Dim C As New ListEntryRecord

        ' Fills C's buffer from this record's buffer.
        C._recordBuffer2.CopyFrom(_recordBuffer2)
        Return C
    End Function

    ''' <summary>
    ''' Not part of IMTALISTSRecord, so it is reachable only through a ListEntryRecord reference.
    ''' </summary>
    Public Function GetListEntryLength() As Integer
        GetListEntryLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
''' <summary>
''' A 75-byte bank batch line whose fields pack from offset 0. The one exception is that the
''' description ends at 56 while the amount starts at 60, so 57–59 belong to no property. The
''' reconciled flag at 74 is the last byte.
''' </summary>
Friend NotInheritable Class BatchRecord
    Inherits RecordBase
    Implements DalleNex.IMTW441Record
    ''' <summary>
    ''' Assigns a fresh 75-byte buffer after the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287112911), 75)

    End Sub


    Public Property lBatch() As Integer Implements DalleNex.IMTW441Record.lBatch
        Get
            ' An Int32 at 0–3.
            lBatch = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 0)
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements DalleNex.IMTW441Record.dBatchDate
        Get
            ' An Int32 at 4–7. The 10-byte code starts at 8.
            dBatchDate = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 4)
        End Set
    End Property
    Public Property sCode() As String Implements DalleNex.IMTW441Record.sCode
        Get
            ' Ten bytes at 8–17.
            sCode = _recordBuffer2.ReadStringRaw(8, 10)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 8, 10)
        End Set
    End Property
    Public Property sSource() As String Implements DalleNex.IMTW441Record.sSource
        Get
            ' Two bytes at 18–19.
            sSource = _recordBuffer2.ReadStringRaw(18, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 18, 2)
        End Set
    End Property
    Public Property sInvNum() As String Implements DalleNex.IMTW441Record.sInvNum
        Get
            ' Eight bytes at 20–27, directly before the description at 28.
            sInvNum = _recordBuffer2.ReadStringRaw(20, 8)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 20, 8)
        End Set
    End Property
    Public Property sDesc() As String Implements DalleNex.IMTW441Record.sDesc
        Get
            ' Takes 29 bytes at 28–56.
            sDesc = _recordBuffer2.ReadStringRaw(28, 29)
        End Get
        Set(ByVal Val As String)
            ' Writes 28–56. No setter here writes bytes 57–59, which lie between the description
            ' and the amount.
            _recordBuffer2.WriteStringRaw(Val, 28, 29)
        End Set
    End Property
    Public Property cAmt() As Decimal Implements DalleNex.IMTW441Record.cAmt
        Get
            ' An 8-byte decimal at 60–67; the 6-byte reference follows at 68–73.
            cAmt = _recordBuffer2.ReadDecimal(60)
        End Get
        Set(ByVal Val As Decimal)
            ' Writes eight bytes at 60, the same decimal width used in AccountRecord.
            _recordBuffer2.WriteDecimal(Val, 60)
        End Set
    End Property
    Public Property sReconRef() As String Implements DalleNex.IMTW441Record.sReconRef
        Get
            ' Six bytes at 68–73.
            sReconRef = _recordBuffer2.ReadStringRaw(68, 6)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 68, 6)
        End Set
    End Property
    Public Property sReconciled() As String Implements DalleNex.IMTW441Record.sReconciled
        Get
            ' Byte 74, the 75th and last.
            sReconciled = _recordBuffer2.ReadStringRaw(74, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 74, 1)
        End Set
    End Property
    Public Function Clone() As DalleNex.IMTW441Record Implements DalleNex.IMTW441Record.Clone
        ' The constructor gives C a separate 75-byte buffer.
        Dim C As New BatchRecord
        ' CopyFrom fills C's buffer from this record.
        C._recordBuffer2.CopyFrom(_recordBuffer2)
        Return C
    End Function
    ''' <summary>
    ''' Not part of IMTW441Record.
    ''' </summary>
    Public Function GetBatchRecordLength() As Integer
        GetBatchRecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class

''' <summary>
''' A 42-byte record with no spare bytes. It holds an 8-byte amount at 0, a 10-byte code, a 3-byte
''' country, a 20-byte VAT number and a 1-byte indicator ending at 41. Any wider field needs a
''' larger buffer.
''' </summary>
Friend NotInheritable Class VatEcSalesRecord
    Inherits RecordBase
    Implements DalleNex.IMTW036Record
    ''' <summary>
    ''' Assigns a fresh 42-byte buffer after the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114419), 42)

    End Sub
    Public Property cAmt() As Decimal Implements DalleNex.IMTW036Record.cAmt
        Get
            ' A decimal at 0–7, the same 8-byte width as the decimals in AccountRecord.
            cAmt = _recordBuffer2.ReadDecimal(0)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimal(Val, 0)
        End Set
    End Property
    Public Property sCode() As String Implements DalleNex.IMTW036Record.sCode
        Get
            ' Ten bytes at 8–17, the same width as AccountRecord.sSLCode.
            sCode = _recordBuffer2.ReadStringRaw(8, 10)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 8, 10)
        End Set
    End Property
    Public Property sCountry() As String Implements DalleNex.IMTW036Record.sCountry
        Get
            ' Only 3 bytes, the width of AccountRecord.sEECCntryCode rather than its 40-byte
            ' sCountry.
            sCountry = _recordBuffer2.ReadStringRaw(18, 3)
        End Get
        Set(ByVal Val As String)
            ' Writes 18–20. A country longer than three characters has no room here.
            _recordBuffer2.WriteStringRaw(Val, 18, 3)
        End Set
    End Property
    Public Property sVATNum() As String Implements DalleNex.IMTW036Record.sVATNum
        Get
            ' Twenty bytes at 21–40, the same width as AccountRecord.sVATNum.
            sVATNum = _recordBuffer2.ReadStringRaw(21, 20)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 21, 20)
        End Set
    End Property
    Public Property sIndicator() As String Implements DalleNex.IMTW036Record.sIndicator
        Get
            ' Byte 41, the last of the 42.
            sIndicator = _recordBuffer2.ReadStringRaw(41, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 41, 1)
        End Set
    End Property

    Public Function Clone() As DalleNex.IMTW036Record Implements DalleNex.IMTW036Record.Clone
        ' The constructor gives C a separate 42-byte buffer.
        Dim C As New VatEcSalesRecord
        ' CopyFrom fills that buffer from this record.
        C._recordBuffer2.CopyFrom(_recordBuffer2)
        Return C
    End Function
    ''' <summary>
    ''' Not part of IMTW036Record.
    ''' </summary>
    Public Function GetVatEcSalesLength() As Integer
        GetVatEcSalesLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class


''' <summary>
''' A 28-byte buffer, of which these two properties map only 0–7.
''' </summary>
Friend NotInheritable Class ArchiveCalendarRecord
    Inherits RecordBase
    Implements DalleNex.IMTARCALRecord
    ''' <summary>
    ''' Assigns a fresh 28-byte buffer. Only 0–7 are reached through properties, and no setter here
    ''' writes 8–27.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125252), 28)

    End Sub

    Public Property lUniqueID() As Integer Implements DalleNex.IMTARCALRecord.lUniqueID
        Get
            ' An Int32 at 0–3.
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 0)
        End Set
    End Property


    Public Property dPostDate() As Integer Implements DalleNex.IMTARCALRecord.dPostDate
        Get
            ' An Int32 at 4–7. These are the last mapped bytes in this record.
            dPostDate = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 4)
        End Set
    End Property


    Public Function Clone() As DalleNex.IMTARCALRecord Implements DalleNex.IMTARCALRecord.Clone
        ' The constructor gives C a separate 28-byte buffer.
        Dim C As New ArchiveCalendarRecord
        ' CopyFrom fills that buffer from this record.
        C._recordBuffer2.CopyFrom(_recordBuffer2)
        Return C
    End Function
    ''' <summary>
    ''' Not part of IMTARCALRecord.
    ''' </summary>
    Public Function GetArchiveCalendarLength() As Integer
        GetArchiveCalendarLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class

''' <summary>
''' A 72-byte buffer. The mapped ranges are 0–1, 2–9, 12–15, 16–19, 20 and 22–31. Bytes 10–11, 21
''' and 32–71 belong to no property here.
''' </summary>
Friend NotInheritable Class ArchiveLogRecord
    Inherits RecordBase
    Implements DalleNex.IMTARLOGRecord

    ''' <summary>
    ''' Assigns a fresh 72-byte buffer after the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125852), 72)

    End Sub

    Public Property sSource() As String Implements DalleNex.IMTARLOGRecord.sSource
        Get
            ' Two bytes at 0–1.
            sSource = _recordBuffer2.ReadStringRaw(0, 2)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 0, 2)
        End Set
    End Property
    Public Property sRefCode() As String Implements DalleNex.IMTARLOGRecord.sRefCode
        Get
            ' Eight bytes at 2–9.
            sRefCode = _recordBuffer2.ReadStringRaw(2, 8)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 2, 8)
        End Set
    End Property
    Public Property dDate() As Integer Implements DalleNex.IMTARLOGRecord.dDate
        Get
            ' The date starts at 12, not at 10 right after the 8-byte reference code.
            dDate = _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 12)
        End Set
    End Property
    Public Property lBatch() As Integer Implements DalleNex.IMTARLOGRecord.lBatch
        Get
            ' An Int32 at 16–19.
            lBatch = _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Val As Integer)
            _recordBuffer2.WriteInt32(Val, 16)
        End Set
    End Property
    Public Property sDone() As String Implements DalleNex.IMTARLOGRecord.sDone
        Get
            ' Byte 20. Byte 21 after it is not mapped, so the tag code starts at 22.
            sDone = _recordBuffer2.ReadStringRaw(20, 1)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 20, 1)
        End Set
    End Property
    Public Property sTagCode() As String Implements DalleNex.IMTARLOGRecord.sTagCode
        Get
            ' Ten bytes at 22–31. No property reaches offset 32 or beyond.
            sTagCode = _recordBuffer2.ReadStringRaw(22, 10)
        End Get
        Set(ByVal Val As String)
            _recordBuffer2.WriteStringRaw(Val, 22, 10)
        End Set
    End Property

    Public Function Clone() As DalleNex.IMTARLOGRecord Implements DalleNex.IMTARLOGRecord.Clone
        ' The constructor gives C a separate 72-byte buffer.
        Dim C As New ArchiveLogRecord
        ' CopyFrom fills that buffer from this record.
        C._recordBuffer2.CopyFrom(_recordBuffer2)
        Return C
    End Function
    ''' <summary>
    ''' Not part of IMTARLOGRecord.
    ''' </summary>
    Public Function GetArchiveLogLength() As Integer
        GetArchiveLogLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
