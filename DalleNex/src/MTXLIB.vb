''' <summary>
''' Maps fixed-length byte records onto typed fields and wraps keyed tables that read and write
''' them. Each record class allocates one RecordBuffer of a fixed size in its constructor, and every
''' accessor reads or writes one fixed offset and width of it, so the offsets below are the stored
''' layout. Each table class keeps one record in mrec and points the inherited RecordBuffer at that
''' record's buffer. Its key methods pick an index with SetIndex and write key fields into
''' KeyBuffer, and the Load variants copy those fields from the current record. The opening
''' constructors set _fileName, then call Initialise, then open the table, then load a key, in that
''' order.
''' </summary>
Friend NotInheritable Class BankAccountRecord
    Inherits RecordBase
    Implements DalleNex.IMTABANKRecord

    ''' <summary>
    ''' The size given here bounds every offset in the class, so all fields must end below 708.
    ''' Moving any offset changes how bytes already stored in this layout decode.
    ''' </summary>
    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122146), 708)
    End Sub

    Public Property iNum() As Short Implements DalleNex.IMTABANKRecord.iNum
        Get
            ' Int16 over bytes 0 and 1.
            iNum = _recordBuffer2.ReadInt16(0)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Byte 2, after the Int16 at offset 0. Like sAddress, it is not part of the interface.
    ''' </summary>
    Public Property sIsActive() As String
        Get
            sIsActive = _recordBuffer2.ReadStringRaw(2, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 2, 1)
        End Set
    End Property

    ''' <summary>
    ''' One byte at offset 3. The width of 1 is all the layout allows, because lNLAcct starts at 4.
    ''' </summary>
    Public Property sEBanking() As String Implements DalleNex.IMTABANKRecord.sEBanking
        Get
            sEBanking = _recordBuffer2.ReadStringRaw(3, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 3, 1)
        End Set
    End Property

    ''' <summary>
    ''' Int32 over bytes 4 to 7. It follows the two one-byte flags with no padding.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements DalleNex.IMTABANKRecord.lNLAcct
        Get
            lNLAcct = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Three bytes, 8 to 10. The 40-byte sDesc starts at 11, so this field cannot widen without
    ''' shifting every later offset.
    ''' </summary>
    Public Property sNLDept() As String Implements DalleNex.IMTABANKRecord.sNLDept
        Get
            sNLDept = _recordBuffer2.ReadStringRaw(8, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 3)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 11 to 50. 11 + 40 = 51, which is where sReconciled sits.
    ''' </summary>
    Public Property sDesc() As String Implements DalleNex.IMTABANKRecord.sDesc
        Get
            sDesc = _recordBuffer2.ReadStringRaw(11, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 11, 40)
        End Set
    End Property

    Public Property sReconciled() As String Implements DalleNex.IMTABANKRecord.sReconciled
        Get
            sReconciled = _recordBuffer2.ReadStringRaw(51, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 51, 1)
        End Set
    End Property

    ''' <summary>
    ''' A plain Int32 over bytes 52 to 55. The getter returns whatever integer the buffer holds, and
    ''' any date conversion is up to the caller.
    ''' </summary>
    Public Property dLastRecon() As Integer Implements DalleNex.IMTABANKRecord.dLastRecon
        Get
            dLastRecon = _recordBuffer2.ReadInt32(52)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 52)
        End Set
    End Property

    ''' <summary>
    ''' Int16 over bytes 56 and 57. sSortCode starts right after it at 58.
    ''' </summary>
    Public Property iBankAcctType() As Short Implements DalleNex.IMTABANKRecord.iBankAcctType
        Get
            iBankAcctType = _recordBuffer2.ReadInt16(56)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 56)
        End Set
    End Property

    ''' <summary>
    ''' 58 + 8 = 66, the first byte of sAcctNumber.
    ''' </summary>
    Public Property sSortCode() As String Implements DalleNex.IMTABANKRecord.sSortCode
        Get
            sSortCode = _recordBuffer2.ReadStringRaw(58, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 58, 8)
        End Set
    End Property

    ''' <summary>
    ''' 22 bytes, 66 to 87, ending just before lLastChq at 88.
    ''' </summary>
    Public Property sAcctNumber() As String Implements DalleNex.IMTABANKRecord.sAcctNumber
        Get
            sAcctNumber = _recordBuffer2.ReadStringRaw(66, 22)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 66, 22)
        End Set
    End Property

    ''' <summary>
    ''' Int32 over bytes 88 to 91.
    ''' </summary>
    Public Property lLastChq() As Integer Implements DalleNex.IMTABANKRecord.lLastChq
        Get
            lLastChq = _recordBuffer2.ReadInt32(88)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 88)
        End Set
    End Property

    ''' <summary>
    ''' Four bytes, 92 to 95.
    ''' </summary>
    Public Property sBACSNum() As String Implements DalleNex.IMTABANKRecord.sBACSNum
        Get
            sBACSNum = _recordBuffer2.ReadStringRaw(92, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 92, 4)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 96 to 135. sBankName follows at 136 and runs to 175.
    ''' </summary>
    Public Property sAccountName() As String Implements DalleNex.IMTABANKRecord.sAccountName
        Get
            sAccountName = _recordBuffer2.ReadStringRaw(96, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 96, 40)
        End Set
    End Property

    Public Property sBankName() As String Implements DalleNex.IMTABANKRecord.sBankName
        Get
            sBankName = _recordBuffer2.ReadStringRaw(136, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 136, 40)
        End Set
    End Property

    ''' <summary>
    ''' Indexed field. ReadStringField and WriteStringField receive base 176, index x, element width
    ''' 40, a looked-up string and the bounds 1 and 4. From 176 to sPostCode at 336 is 160 bytes,
    ''' exactly four 40-byte entries, which matches those bounds.
    ''' </summary>
    Public Property sAddress(ByVal x As Integer) As String
        Get
            sAddress = _recordBuffer2.ReadStringField(176, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 176, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property

    ''' <summary>
    ''' 336 + 8 = 344, where sContact starts.
    ''' </summary>
    Public Property sPostCode() As String Implements DalleNex.IMTABANKRecord.sPostCode
        Get
            sPostCode = _recordBuffer2.ReadStringRaw(336, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 336, 8)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 344 to 383. sTelNo follows over 384 to 403.
    ''' </summary>
    Public Property sContact() As String Implements DalleNex.IMTABANKRecord.sContact
        Get
            sContact = _recordBuffer2.ReadStringRaw(344, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 344, 40)
        End Set
    End Property

    Public Property sTelNo() As String Implements DalleNex.IMTABANKRecord.sTelNo
        Get
            sTelNo = _recordBuffer2.ReadStringRaw(384, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 384, 20)
        End Set
    End Property

    ''' <summary>
    ''' 64 bytes, 404 to 467.
    ''' </summary>
    Public Property sEBankingModule() As String Implements DalleNex.IMTABANKRecord.sEBankingModule
        Get
            sEBankingModule = _recordBuffer2.ReadStringRaw(404, 64)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 404, 64)
        End Set
    End Property

    ''' <summary>
    ''' 140 bytes, 468 to 607. The next byte, 608, begins the decimal.
    ''' </summary>
    Public Property sNotes() As String Implements DalleNex.IMTABANKRecord.sNotes
        Get
            sNotes = _recordBuffer2.ReadStringRaw(468, 140)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 468, 140)
        End Set
    End Property

    ''' <summary>
    ''' Only 8 bytes, 608 to 615, are reserved, because sIBAN starts at 616. ReadDecimal and
    ''' WriteDecimal must therefore fit the value into that span.
    ''' </summary>
    Public Property cStmtBalance() As Decimal Implements DalleNex.IMTABANKRecord.cStmtBalance
        Get
            cStmtBalance = _recordBuffer2.ReadDecimal(608)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 608)
        End Set
    End Property

    ''' <summary>
    ''' 616 + 44 = 660, the first byte of sBIC.
    ''' </summary>
    Public Property sIBAN() As String Implements DalleNex.IMTABANKRecord.sIBAN
        Get
            sIBAN = _recordBuffer2.ReadStringRaw(616, 44)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 616, 44)
        End Set
    End Property

    ''' <summary>
    ''' Ends at byte 671.
    ''' </summary>
    Public Property sBIC() As String Implements DalleNex.IMTABANKRecord.sBIC
        Get
            sBIC = _recordBuffer2.ReadStringRaw(660, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 660, 12)
        End Set
    End Property

    ''' <summary>
    ''' Byte 672, the first after sBIC. Bytes 673 to 707 of the 708-byte buffer are not mapped by
    ''' any property. Like sAddress, it is not part of the interface.
    ''' </summary>
    Public Property sSepaIbanGenerated() As String
        Get
            sSepaIbanGenerated = _recordBuffer2.ReadStringRaw(672, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 672, 1)
        End Set
    End Property

    ''' <summary>
    ''' Creates a new record, whose constructor allocates its own 708-byte buffer, and fills that
    ''' buffer from this one with CopyFrom. The caller receives a separate record object with a
    ''' separate buffer, typed as the interface.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTABANKRecord Implements DalleNex.IMTABANKRecord.Clone
        Dim LocalRec As New BankAccountRecord
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = LocalRec
    End Function

    ''' <summary>
    ''' The result is whatever ComputeChecksum returns for this buffer. The 708 passed to the
    ''' constructor is not read here.
    ''' </summary>
    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class

Friend NotInheritable Class W2PaymentRecord
    Inherits RecordBase
    Implements DalleNex.IMTW2PMTRecord

    Public Sub New()
        ' 33 bytes. The last field, sIRBal, is the single byte at 32.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114683), 33)
    End Sub

    ''' <summary>
    ''' Int32 at 0 to 3. It is the key of index 0 in W2PaymentTable, and LoadPayBatch reads it from
    ''' here.
    ''' </summary>
    Public Property lPayBatch() As Integer Implements DalleNex.IMTW2PMTRecord.lPayBatch
        Get
            lPayBatch = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property dPayDate() As Integer Implements DalleNex.IMTW2PMTRecord.dPayDate
        Get
            dPayDate = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property

    ''' <summary>
    ''' One byte at 8. Bytes 9 to 11 are not mapped, and lInvBatch starts at 12, a multiple of 4.
    ''' </summary>
    Public Property sReconYN() As String Implements DalleNex.IMTW2PMTRecord.sReconYN
        Get
            sReconYN = _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 1)
        End Set
    End Property

    ''' <summary>
    ''' Int32 over 12 to 15. It is the key of index 1 in W2PaymentTable, set by LoadInvBatch.
    ''' </summary>
    Public Property lInvBatch() As Integer Implements DalleNex.IMTW2PMTRecord.lInvBatch
        Get
            lInvBatch = _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property

    ''' <summary>
    ''' The first of two 8-byte decimals laid end to end: this one covers 16 to 23 and cRemBal
    ''' covers 24 to 31.
    ''' </summary>
    Public Property cAllocAmt() As Decimal Implements DalleNex.IMTW2PMTRecord.cAllocAmt
        Get
            cAllocAmt = _recordBuffer2.ReadDecimal(16)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 16)
        End Set
    End Property

    Public Property cRemBal() As Decimal Implements DalleNex.IMTW2PMTRecord.cRemBal
        Get
            cRemBal = _recordBuffer2.ReadDecimal(24)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 24)
        End Set
    End Property

    Public Property sIRBal() As String Implements DalleNex.IMTW2PMTRecord.sIRBal
        Get
            sIRBal = _recordBuffer2.ReadStringRaw(32, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 32, 1)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the other Clone methods: a new record gets its own 33-byte buffer, which
    ''' CopyFrom then fills from this one.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTW2PMTRecord Implements DalleNex.IMTW2PMTRecord.Clone
        Dim LocalRec As New W2PaymentRecord
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = LocalRec
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum's result for the buffer.
    ''' </summary>
    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' Has no interface, so each field is an overloaded Function and Sub pair rather than a property.
''' Calling Code() reads the field and Code(value) writes it.
''' </summary>
Friend NotInheritable Class ControlRecord2
    Inherits RecordBase

    Public Sub New()
        ' 516 bytes. Fields reach only byte 315, so 316 to 515 are not mapped by this class.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114095), 516)
    End Sub

    ''' <summary>
    ''' Bytes 0 to 15. ControlTable.SetEntry writes the same value into key bytes 0 to 15.
    ''' </summary>
    Public Function Code() As String
        Code = _recordBuffer2.ReadStringRaw(0, 16)
    End Function

    Public Sub Code(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 0, 16)
    End Sub

    ''' <summary>
    ''' Double over 16 to 23. It appears in both ControlTable indexes: at key offset 16 in index 0
    ''' and at key offset 0 in index 1.
    ''' </summary>
    Public Function Amount() As Double
        Amount = _recordBuffer2.ReadDouble(16)
    End Function

    Public Sub Amount(ByVal Value As Double)
        _recordBuffer2.WriteDouble(Value, 16)
    End Sub

    ''' <summary>
    ''' 32 bytes, 24 to 55.
    ''' </summary>
    Public Function Title() As String
        Title = _recordBuffer2.ReadStringRaw(24, 32)
    End Function

    Public Sub Title(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 24, 32)
    End Sub

    ''' <summary>
    ''' 128 bytes, 56 to 183. Remarks follows at 184 and runs to 311.
    ''' </summary>
    Public Function Notes() As String
        Notes = _recordBuffer2.ReadStringRaw(56, 128)
    End Function

    Public Sub Notes(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 56, 128)
    End Sub

    Public Function Remarks() As String
        Remarks = _recordBuffer2.ReadStringRaw(184, 128)
    End Function

    Public Sub Remarks(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 184, 128)
    End Sub

    ''' <summary>
    ''' Byte 312 of the record. In index 0 of ControlTable the same value goes to key byte 24, not
    ''' 312.
    ''' </summary>
    Public Function Flag() As String
        Flag = _recordBuffer2.ReadStringRaw(312, 1)
    End Function

    Public Sub Flag(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 312, 1)
    End Sub

    ''' <summary>
    ''' Three bytes, 313 to 315, the last mapped bytes of the record.
    ''' </summary>
    Public Function Marker() As String
        Marker = _recordBuffer2.ReadStringRaw(313, 3)
    End Function

    Public Sub Marker(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 313, 3)
    End Sub

    ''' <summary>
    ''' Returns the concrete type, because there is no interface Clone to satisfy. The new record's
    ''' 516-byte buffer is filled by CopyFrom.
    ''' </summary>
    Public Function Copy() As ControlRecord2
        Dim LocalRec As New ControlRecord2
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Copy = LocalRec
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum's result for the buffer.
    ''' </summary>
    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class

Friend NotInheritable Class Air35SummaryRecord
    Inherits RecordBase
    Implements DalleNex.IMTAIR35SRecord

    Public Sub New()
        ' 744 bytes. sngAllowPerc ends at 679, so 680 to 743 are not mapped.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120488), 744)
    End Sub

    ''' <summary>
    ''' Int32 at 0. It is the only key field of Air35Table, which reads it in LoadTaxYear.
    ''' </summary>
    Public Property lTaxYear() As Integer Implements DalleNex.IMTAIR35SRecord.lTaxYear
        Get
            lTaxYear = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Array of decimals with bounds 1 to 14 and base 4. The array bases are 112 bytes apart (4,
    ''' 116, 228, 340, 452, 564), and 14 entries of 8 bytes take 112 bytes. The bounds passed here
    ''' and the spacing of the bases must change together. This array has no Implements clause, so
    ''' only code holding the concrete class can reach it.
    ''' </summary>
    Public Property cQualIncVAT(ByVal x As Integer) As Decimal
        Get
            cQualIncVAT = _recordBuffer2.ReadDecimalField(4, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 4, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Set
    End Property

    ''' <summary>
    ''' Base 116 = 4 + 112, directly after cQualIncVAT's 14 entries.
    ''' </summary>
    Public Property cQualIncNet(ByVal x As Integer) As Decimal Implements DalleNex.IMTAIR35SRecord.cQualIncNet
        Get
            cQualIncNet = _recordBuffer2.ReadDecimalField(116, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 116, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Set
    End Property

    ''' <summary>
    ''' Base 228 = 116 + 112.
    ''' </summary>
    Public Property cQualIncPaid(ByVal x As Integer) As Decimal Implements DalleNex.IMTAIR35SRecord.cQualIncPaid
        Get
            cQualIncPaid = _recordBuffer2.ReadDecimalField(228, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 228, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Set
    End Property

    ''' <summary>
    ''' Base 340 = 228 + 112.
    ''' </summary>
    Public Property cAllowExpNet(ByVal x As Integer) As Decimal Implements DalleNex.IMTAIR35SRecord.cAllowExpNet
        Get
            cAllowExpNet = _recordBuffer2.ReadDecimalField(340, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 340, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Set
    End Property

    ''' <summary>
    ''' Base 452 = 340 + 112.
    ''' </summary>
    Public Property cAllowExpVAT(ByVal x As Integer) As Decimal Implements DalleNex.IMTAIR35SRecord.cAllowExpVAT
        Get
            cAllowExpVAT = _recordBuffer2.ReadDecimalField(452, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 452, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Set
    End Property

    ''' <summary>
    ''' Base 564 = 452 + 112. The last entry ends at 675.
    ''' </summary>
    Public Property cAllowExpPaid(ByVal x As Integer) As Decimal Implements DalleNex.IMTAIR35SRecord.cAllowExpPaid
        Get
            cAllowExpPaid = _recordBuffer2.ReadDecimalField(564, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 564, x, ResourceStrings.Lookup(1287122163), 1, 14)
        End Set
    End Property

    ''' <summary>
    ''' Single over 676 to 679, the bytes right after 564 + 112 = 676.
    ''' </summary>
    Public Property sngAllowPerc() As Single Implements DalleNex.IMTAIR35SRecord.sngAllowPerc
        Get
            sngAllowPerc = _recordBuffer2.ReadSingle(676)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 676)
        End Set
    End Property

    ''' <summary>
    ''' A new record gets its own 744-byte buffer, which CopyFrom then fills from this one. It is
    ''' returned as the interface type.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAIR35SRecord Implements DalleNex.IMTAIR35SRecord.Clone
        Dim LocalRec As New Air35SummaryRecord
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = LocalRec
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum's result for the buffer.
    ''' </summary>
    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class

Friend NotInheritable Class MrpOrderRecord
    Inherits RecordBase
    Implements DalleNex.IMTAMRPRecord

    Public Sub New()
        ' 64 bytes, all mapped, because sUnused runs from 17 through 63.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119004), 64)
    End Sub

    ''' <summary>
    ''' Int32 over 0 to 3. It is the second field of index 0 and the whole key of index 1 in
    ''' MrpOrderTable.
    ''' </summary>
    Public Property OrderNumber() As Integer Implements DalleNex.IMTAMRPRecord.OrderNumber
        Get
            OrderNumber = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Status byte at 4. Index 0 and index 2 of MrpOrderTable both begin with it, at key offset 0.
    ''' </summary>
    Public Property sStatus() As String Implements DalleNex.IMTAMRPRecord.sStatus
        Get
            sStatus = _recordBuffer2.ReadStringRaw(4, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 1)
        End Set
    End Property

    ''' <summary>
    ''' Single-byte flags at 5, 6 and 7, this one and the next two.
    ''' </summary>
    Public Property sPrintDocket() As String Implements DalleNex.IMTAMRPRecord.sPrintDocket
        Get
            sPrintDocket = _recordBuffer2.ReadStringRaw(5, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 5, 1)
        End Set
    End Property

    Public Property sPrintInvoice() As String Implements DalleNex.IMTAMRPRecord.sPrintInvoice
        Get
            sPrintInvoice = _recordBuffer2.ReadStringRaw(6, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 6, 1)
        End Set
    End Property

    Public Property sPostInvoice() As String Implements DalleNex.IMTAMRPRecord.sPostInvoice
        Get
            sPostInvoice = _recordBuffer2.ReadStringRaw(7, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 7, 1)
        End Set
    End Property

    ''' <summary>
    ''' Double over 8 to 15. Index 2 of MrpOrderTable places it at key offset 4.
    ''' </summary>
    Public Property dtDateTime() As Double Implements DalleNex.IMTAMRPRecord.dtDateTime
        Get
            dtDateTime = _recordBuffer2.ReadDouble(8)
        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 8)
        End Set
    End Property

    ''' <summary>
    ''' One byte at 16, immediately before sUnused.
    ''' </summary>
    Public Property sPostPaymentOnly() As String Implements DalleNex.IMTAMRPRecord.sPostPaymentOnly
        Get
            sPostPaymentOnly = _recordBuffer2.ReadStringRaw(16, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 1)
        End Set
    End Property

    ''' <summary>
    ''' 47 bytes, 17 to 63. 17 + 47 = 64 fills the buffer exactly.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTAMRPRecord.sUnused
        Get
            sUnused = _recordBuffer2.ReadStringRaw(17, 47)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 17, 47)
        End Set
    End Property

    ''' <summary>
    ''' A new record gets its own 64-byte buffer, which CopyFrom then fills from this one.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAMRPRecord Implements DalleNex.IMTAMRPRecord.Clone
        Dim LocalRec As New MrpOrderRecord
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = LocalRec
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum's result for the buffer.
    ''' </summary>
    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class

Friend NotInheritable Class Air35Table
    Inherits TableBase

    ''' <summary>
    ''' The single record this table works through. Initialise creates it, and SetRecord replaces
    ''' it; both also point RecordBuffer at its buffer.
    ''' </summary>
    Private mrec As Air35SummaryRecord

    ''' <summary>
    ''' Sets the standard name and the buffers with an empty folder path and Normal mode. It neither
    ''' opens the table nor loads a key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120454)
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Initialise runs before OpenTable, so the folder, mode and buffers are set when the open
    ''' happens. LoadTaxYear then copies the fresh record's lTaxYear into the key.
    ''' </summary>
    Public Sub New(ByVal datapath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120454)
        Initialise(datapath, DalleNex.btrOpen.Normal)
        OpenTable()
        LoadTaxYear()
    End Sub

    Public Sub New(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120454)
        Initialise(datapath, prmMode)
        OpenTable()
        LoadTaxYear()
    End Sub

    ''' <summary>
    ''' An empty altdefault keeps the standard name. A Nothing altdefault throws
    ''' NullReferenceException on .Length before anything is initialised.
    ''' </summary>
    Public Sub New(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287120454)
        End If
        Initialise(datapath, prmMode)
        OpenTable()
        LoadTaxYear()
    End Sub

    ''' <summary>
    ''' Always gives the standard looked-up name, even when _fileName came from altdefault.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287120454)
        End Get
    End Property

    ''' <summary>
    ''' If _fileName starts with a looked-up prefix, Zap runs first. CreateFile then makes a file
    ''' under a second looked-up name. A new Air35Table is opened on that name in the same folder
    ''' and mode, and CompactInto from this table into that one gives the Boolean result.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287120471))
        ReIndex = CompactInto(Me, New Air35Table(GetFolderPath(), ResourceStrings.Lookup(1287120471), _openMode), ResourceStrings.Lookup(1287120471))
    End Function

    ''' <summary>
    ''' Replaces mrec with a new record and builds a 4-byte key buffer, one Int32, named from the
    ''' key prefix plus "0". A record obtained earlier from GetRecord is no longer the buffer the
    ''' table uses after this runs.
    ''' </summary>
    Private Sub Initialise(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287120418)
        mrec = New Air35SummaryRecord
        RecordBuffer = mrec._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(datapath)
        _openMode = prmMode
    End Sub

    ''' <summary>
    ''' The suffix is appended only when missing, so a datapath given with or without it ends up the
    ''' same. LoadTaxYear runs whether OpenWithModeAndTransaction returned True or False, and that
    ''' Boolean is the result.
    ''' </summary>
    Friend Function OpenTransaction(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not datapath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            datapath &= ResourceStrings.Lookup(1287122108)
        End If
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287120454)
        End If
        Initialise(datapath, prmMode)
        OpenTransaction = OpenWithModeAndTransaction(prmMode, trxId)
        LoadTaxYear()
    End Function

    ''' <summary>
    ''' Selects index 0 with a 4-byte key and writes the year at key offset 0. Only KeyBuffer
    ''' changes; the record is untouched.
    ''' </summary>
    Public Sub SetTaxYear(ByVal lTaxYear As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lTaxYear, 0)
    End Sub

    ''' <summary>
    ''' Forwards unchanged to SetTaxYear.
    ''' </summary>
    Public Sub AssignTaxYear(ByVal lTaxYear As Integer)
        SetTaxYear(lTaxYear)
    End Sub

    Public Sub LoadTaxYear()
        ' Sets the key to the year held in the current record. Right after Initialise, that is
        ' whatever the new record's buffer holds at offset 0.
        SetTaxYear(Me.GetRecord().lTaxYear)
    End Sub

    ''' <summary>
    ''' Returns the live record rather than a copy, so setting its properties changes the bytes
    ''' RecordBuffer points at.
    ''' </summary>
    Public Function GetRecord() As DalleNex.IMTAIR35SRecord
        GetRecord = mrec
    End Function

    Public Sub SetRecord(ByVal NewRec As DalleNex.IMTAIR35SRecord)
        ' CType throws InvalidCastException for any IMTAIR35SRecord that is not an
        ' Air35SummaryRecord. On success, RecordBuffer is re-pointed so the table uses the new
        ' record's buffer.
        mrec = CType(NewRec, Air35SummaryRecord)
        RecordBuffer = mrec._recordBuffer2
    End Sub

End Class

Friend NotInheritable Class W2PaymentTable
    Inherits TableBase

    Private mrec As W2PaymentRecord

    ''' <summary>
    ''' Like the other parameterless constructors, this leaves the table unopened and writes no key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114632)
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal datapath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114632)
        Initialise(datapath, DalleNex.btrOpen.Normal)
        OpenTable()
        ' Loads the pay batch key, index 0, not the invoice batch key.
        LoadPayBatch()
    End Sub

    Public Sub New(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114632)
        Initialise(datapath, prmMode)
        OpenTable()
        LoadPayBatch()
    End Sub

    Public Sub New(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287114632)
        End If
        Initialise(datapath, prmMode)
        OpenTable()
        LoadPayBatch()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287114632)
        End Get
    End Property

    ''' <summary>
    ''' Same sequence as Air35Table.ReIndex: an optional Zap, then CreateFile under a second name.
    ''' CompactInto then runs into a W2PaymentTable opened on that name.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287114648))
        ReIndex = CompactInto(Me, New W2PaymentTable(GetFolderPath(), ResourceStrings.Lookup(1287114648), _openMode), ResourceStrings.Lookup(1287114648))
    End Function

    Private Sub Initialise(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287114614)
        mrec = New W2PaymentRecord
        RecordBuffer = mrec._recordBuffer2
        ' Four bytes are enough for both indexes, because each key is a single Int32 at key offset
        ' 0.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(datapath)
        _openMode = prmMode
    End Sub

    ''' <summary>
    ''' The Boolean from OpenWithModeAndTransaction is the result, and LoadPayBatch runs regardless
    ''' of it.
    ''' </summary>
    Friend Function OpenTransaction(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not datapath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            datapath &= ResourceStrings.Lookup(1287122108)
        End If
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287114632)
        End If
        Initialise(datapath, prmMode)
        OpenTransaction = OpenWithModeAndTransaction(prmMode, trxId)
        LoadPayBatch()
    End Function

    ''' <summary>
    ''' Index 0 with a 4-byte key holding lPayBatch.
    ''' </summary>
    Public Sub SetPayBatch(ByVal lPayBatch As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lPayBatch, 0)
    End Sub

    Public Sub AssignPayBatch(ByVal lPayBatch As Integer)
        SetPayBatch(lPayBatch)
    End Sub

    Public Sub LoadPayBatch()
        SetPayBatch(Me.GetRecord().lPayBatch)
    End Sub

    ''' <summary>
    ''' Index 1 with a 4-byte key holding lInvBatch. It overwrites the same key bytes 0 to 3 that
    ''' SetPayBatch uses.
    ''' </summary>
    Public Sub SetInvBatch(ByVal lInvBatch As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(lInvBatch, 0)
    End Sub

    Public Sub AssignInvBatch(ByVal lInvBatch As Integer)
        SetInvBatch(lInvBatch)
    End Sub

    Public Sub LoadInvBatch()
        ' Keys on the invoice batch currently in the record.
        SetInvBatch(Me.GetRecord().lInvBatch)
    End Sub

    ''' <summary>
    ''' Returns the live record, so edits through it reach the buffer the table uses.
    ''' </summary>
    Public Function GetRecord() As DalleNex.IMTW2PMTRecord
        GetRecord = mrec
    End Function

    Public Sub SetRecord(ByVal NewRec As DalleNex.IMTW2PMTRecord)
        ' Throws InvalidCastException when NewRec is not a W2PaymentRecord. On success,
        ' RecordBuffer follows the new record.
        mrec = CType(NewRec, W2PaymentRecord)
        RecordBuffer = mrec._recordBuffer2
    End Sub

End Class

Friend NotInheritable Class ControlTable
    Inherits TableBase

    Private mrec As ControlRecord2

    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114108)
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal datapath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114108)
        Initialise(datapath, DalleNex.btrOpen.Normal)
        OpenTable()
        LoadEntry()
    End Sub

    Public Sub New(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287114108)
        Initialise(datapath, prmMode)
        OpenTable()
        LoadEntry()
    End Sub

    Public Sub New(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287114108)
        End If
        Initialise(datapath, prmMode)
        OpenTable()
        ' LoadEntry builds the three-part index 0 key from the fresh record.
        LoadEntry()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287114108)
        End Get
    End Property

    ''' <summary>
    ''' Same sequence as the other ReIndex methods, with CompactInto into a ControlTable opened on
    ''' the second looked-up name.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287114060))
        ReIndex = CompactInto(Me, New ControlTable(GetFolderPath(), ResourceStrings.Lookup(1287114060), _openMode), ResourceStrings.Lookup(1287114060))
    End Function

    Private Sub Initialise(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287114074)
        mrec = New ControlRecord2
        RecordBuffer = mrec._recordBuffer2
        ' 25 bytes, the size of index 0's key: 16 for the code, 8 for the amount and 1 for the
        ' flag.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 25)
        SetFolderPath(datapath)
        _openMode = prmMode
    End Sub

    ''' <summary>
    ''' The Boolean from OpenWithModeAndTransaction is the result, and LoadEntry runs regardless of
    ''' it.
    ''' </summary>
    Friend Function OpenTransaction(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not datapath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            datapath &= ResourceStrings.Lookup(1287122108)
        End If
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287114108)
        End If
        Initialise(datapath, prmMode)
        OpenTransaction = OpenWithModeAndTransaction(prmMode, trxId)
        LoadEntry()
    End Function

    ''' <summary>
    ''' Index 0 is a 25-byte composite key: code at 0 to 15, amount at 16 to 23, flag at 24. Code
    ''' and amount keep their record offsets, but the flag moves from record byte 312 to key byte
    ''' 24.
    ''' </summary>
    Public Sub SetEntry(ByVal sCode As String, ByVal dAmount As Double, ByVal sFlag As String)
        SetIndex(0, 25)
        KeyBuffer.WriteStringRaw(sCode, 0, 16)
        KeyBuffer.WriteDouble(dAmount, 16)
        KeyBuffer.WriteStringRaw(sFlag, 24, 1)
    End Sub

    Public Sub AssignEntry(ByVal sCode As String, ByVal dAmount As Double, ByVal sFlag As String)
        SetEntry(sCode, dAmount, sFlag)
    End Sub

    Public Sub LoadEntry()
        ' Each of the three GetRecord calls returns the same mrec, so the parts come from one
        ' record.
        SetEntry(Me.GetRecord().Code(), Me.GetRecord().Amount(), Me.GetRecord().Flag())
    End Sub

    ''' <summary>
    ''' Index 1 is the 8-byte Double alone at key offset 0. Key bytes 8 to 24 are not written here.
    ''' </summary>
    Public Sub SetAmount(ByVal dAmount As Double)
        SetIndex(1, 8)
        KeyBuffer.WriteDouble(dAmount, 0)
    End Sub

    Public Sub AssignAmount(ByVal dAmount As Double)
        SetAmount(dAmount)
    End Sub

    Public Sub LoadAmount()
        SetAmount(Me.GetRecord().Amount())
    End Sub

    ''' <summary>
    ''' Returns the concrete type, because ControlRecord2 implements no interface. Edits through it
    ''' reach the table's buffer.
    ''' </summary>
    Public Function GetRecord() As ControlRecord2
        GetRecord = mrec
    End Function

    Public Sub SetRecord(ByVal NewRec As ControlRecord2)
        ' No cast is needed. A Nothing NewRec replaces mrec and then throws NullReferenceException
        ' on the next line, before RecordBuffer changes.
        mrec = NewRec
        RecordBuffer = mrec._recordBuffer2
    End Sub

End Class

Friend NotInheritable Class MrpOrderTable
    Inherits TableBase

    Private mrec As MrpOrderRecord

    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287118956)
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal datapath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287118956)
        Initialise(datapath, DalleNex.btrOpen.Normal)
        OpenTable()
        LoadStatusOrder()
    End Sub

    Public Sub New(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287118956)
        Initialise(datapath, prmMode)
        OpenTable()
        LoadStatusOrder()
    End Sub

    Public Sub New(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen)
        MyBase.New()
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287118956)
        End If
        Initialise(datapath, prmMode)
        OpenTable()
        ' LoadStatusOrder builds index 0's status and order key from the fresh record.
        LoadStatusOrder()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287118956)
        End Get
    End Property

    ''' <summary>
    ''' Same sequence as the other ReIndex methods, with CompactInto into an MrpOrderTable opened on
    ''' the second looked-up name.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287118975))
        ReIndex = CompactInto(Me, New MrpOrderTable(GetFolderPath(), ResourceStrings.Lookup(1287118975), _openMode), ResourceStrings.Lookup(1287118975))
    End Function

    Private Sub Initialise(ByVal datapath As String, ByVal prmMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287118924)
        mrec = New MrpOrderRecord
        RecordBuffer = mrec._recordBuffer2
        ' Five bytes, the size of index 0's key (1 + 4).
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 5)
        SetFolderPath(datapath)
        _openMode = prmMode
    End Sub

    ''' <summary>
    ''' The Boolean from OpenWithModeAndTransaction is the result, and LoadStatusOrder runs
    ''' regardless of it.
    ''' </summary>
    Friend Function OpenTransaction(ByVal datapath As String, ByVal altdefault As String, ByVal prmMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not datapath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            datapath &= ResourceStrings.Lookup(1287122108)
        End If
        If (altdefault.Length > 0) Then
            _fileName = altdefault
        Else
            _fileName = ResourceStrings.Lookup(1287118956)
        End If
        Initialise(datapath, prmMode)
        OpenTransaction = OpenWithModeAndTransaction(prmMode, trxId)
        LoadStatusOrder()
    End Function

    ''' <summary>
    ''' Index 0 puts the status byte at key offset 0 and the order number directly after it at 1 to
    ''' 4, with no padding. This is the reverse of the record, which holds the order number at 0 and
    ''' the status at 4.
    ''' </summary>
    Public Sub SetStatusOrder(ByVal sStatus As String, ByVal lOrdNo As Integer)
        SetIndex(0, 5)
        KeyBuffer.WriteStringRaw(sStatus, 0, 1)
        KeyBuffer.WriteInt32(lOrdNo, 1)
    End Sub

    Public Sub AssignStatusOrder(ByVal sStatus As String, ByVal lOrdNo As Integer)
        SetStatusOrder(sStatus, lOrdNo)
    End Sub

    Public Sub LoadStatusOrder()
        SetStatusOrder(Me.GetRecord().sStatus, Me.GetRecord().OrderNumber)
    End Sub

    ''' <summary>
    ''' Index 1 is the order number alone, 4 bytes at key offset 0.
    ''' </summary>
    Public Sub SetOrderNo(ByVal lOrdNo As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(lOrdNo, 0)
    End Sub

    Public Sub AssignOrderNo(ByVal lOrdNo As Integer)
        SetOrderNo(lOrdNo)
    End Sub

    Public Sub LoadOrderNo()
        SetOrderNo(Me.GetRecord().OrderNumber)
    End Sub

    ''' <summary>
    ''' Index 2 declares 12 bytes: status at 0 and the Double at 4 to 11. Key bytes 1 to 3 are not
    ''' written here, so they keep whatever an earlier key left in them.
    ''' </summary>
    Public Sub SetStatusDate(ByVal sStatus As String, ByVal dtDateTime As Double)
        SetIndex(2, 12)
        KeyBuffer.WriteStringRaw(sStatus, 0, 1)
        KeyBuffer.WriteDouble(dtDateTime, 4)
    End Sub

    Public Sub AssignStatusDate(ByVal sStatus As String, ByVal dtDateTime As Double)
        SetStatusDate(sStatus, dtDateTime)
    End Sub

    Public Sub LoadStatusDate()
        SetStatusDate(Me.GetRecord().sStatus, Me.GetRecord().dtDateTime)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAMRPRecord
        ' Returns the live record, so edits through it reach the table's buffer.
        GetRecord = mrec
    End Function

    Public Sub SetRecord(ByVal NewRec As DalleNex.IMTAMRPRecord)
        ' Throws InvalidCastException when NewRec is not an MrpOrderRecord. On success,
        ' RecordBuffer follows the new record.
        mrec = CType(NewRec, MrpOrderRecord)
        RecordBuffer = mrec._recordBuffer2
    End Sub

End Class

Friend NotInheritable Class ReferenceRecord
    Inherits RecordBase

    Public Sub New()
        ' 28 bytes, every one mapped: Key 0 to 3, Sequence 4 to 7, Code 8 to 17, Name 18 to 27.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114567), 28)
    End Sub

    Public Function Key() As Integer
        Key = _recordBuffer2.ReadInt32(0)
    End Function

    Public Sub Key(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 0)
    End Sub

    Public Function Sequence() As Integer
        Sequence = _recordBuffer2.ReadInt32(4)
    End Function

    Public Sub Sequence(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 4)
    End Sub

    ''' <summary>
    ''' Ten bytes, 8 to 17. Name follows immediately at 18, also 10 bytes wide.
    ''' </summary>
    Public Function Code() As String
        Code = _recordBuffer2.ReadStringRaw(8, 10)
    End Function

    Public Sub Code(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 8, 10)
    End Sub

    Public Function Name() As String
        Name = _recordBuffer2.ReadStringRaw(18, 10)
    End Function

    Public Sub Name(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 18, 10)
    End Sub

    ''' <summary>
    ''' Returns the concrete type. The new record's 28-byte buffer is filled from this one by
    ''' CopyFrom.
    ''' </summary>
    Public Function Copy() As ReferenceRecord
        Dim LocalRec As New ReferenceRecord
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Copy = LocalRec
    End Function

    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class

Friend NotInheritable Class MonthlySummaryRecord
    Inherits RecordBase
    Implements DalleNex.IMTAMSUMRecord

    Public Sub New()
        ' 1738 bytes. lGroups ends at 1551, so 1552 to 1737 are not mapped.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287118940), 1738)
    End Sub

    ''' <summary>
    ''' Ten bytes, 0 to 9. sDesc follows over 10 to 51.
    ''' </summary>
    Public Property sSummary() As String Implements DalleNex.IMTAMSUMRecord.sSummary
        Get
            sSummary = _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTAMSUMRecord.sDesc
        Get
            sDesc = _recordBuffer2.ReadStringRaw(10, 42)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 42)
        End Set
    End Property

    ''' <summary>
    ''' Int32 over 52 to 55.
    ''' </summary>
    Public Property lOrders() As Integer Implements DalleNex.IMTAMSUMRecord.lOrders
        Get
            lOrders = _recordBuffer2.ReadInt32(52)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 52)
        End Set
    End Property

    ''' <summary>
    ''' The first of three 8-byte decimals at 56, 64 and 72. The last ends at 79.
    ''' </summary>
    Public Property cNetSales() As Decimal Implements DalleNex.IMTAMSUMRecord.cNetSales
        Get
            cNetSales = _recordBuffer2.ReadDecimal(56)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 56)
        End Set
    End Property

    Public Property cNetCosts() As Decimal Implements DalleNex.IMTAMSUMRecord.cNetCosts
        Get
            cNetCosts = _recordBuffer2.ReadDecimal(64)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 64)
        End Set
    End Property

    Public Property cFixCosts() As Decimal Implements DalleNex.IMTAMSUMRecord.cFixCosts
        Get
            cFixCosts = _recordBuffer2.ReadDecimal(72)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 72)
        End Set
    End Property

    ''' <summary>
    ''' Single-byte fields at 80 through 84, this one and the next four.
    ''' </summary>
    Public Property sClosed() As String Implements DalleNex.IMTAMSUMRecord.sClosed
        Get
            sClosed = _recordBuffer2.ReadStringRaw(80, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 80, 1)
        End Set
    End Property

    Public Property sReport() As String Implements DalleNex.IMTAMSUMRecord.sReport
        Get
            sReport = _recordBuffer2.ReadStringRaw(81, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 81, 1)
        End Set
    End Property

    Public Property sIncBBF() As String Implements DalleNex.IMTAMSUMRecord.sIncBBF
        Get
            sIncBBF = _recordBuffer2.ReadStringRaw(82, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 82, 1)
        End Set
    End Property

    Public Property sRunBal() As String Implements DalleNex.IMTAMSUMRecord.sRunBal
        Get
            sRunBal = _recordBuffer2.ReadStringRaw(83, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 83, 1)
        End Set
    End Property

    Public Property sUnused() As String Implements DalleNex.IMTAMSUMRecord.sUnused
        Get
            sUnused = _recordBuffer2.ReadStringRaw(84, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 84, 1)
        End Set
    End Property

    ''' <summary>
    ''' 255 bytes, 85 to 339. 85 + 255 = 340, the base of lFinOrders.
    ''' </summary>
    Public Property sNotes() As String Implements DalleNex.IMTAMSUMRecord.sNotes
        Get
            sNotes = _recordBuffer2.ReadStringRaw(85, 255)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 85, 255)
        End Set
    End Property

    ''' <summary>
    ''' A two-dimensional Int32 table read through ReadIntAt with base 340, indices x and y, the
    ''' value 3, and bounds 0 to 2 and 0 to 13. Those bounds give 3 × 14 = 42 entries, and 42 × 4 =
    ''' 168 bytes, so 340 + 168 = 508, the base of cFinSales. This table has no Implements clause.
    ''' </summary>
    Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer
        Get
            lFinOrders = _recordBuffer2.ReadIntAt(340, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteIntAt(Value, 340, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    ''' <summary>
    ''' Same 0 to 2 by 0 to 13 shape, holding decimals. 42 × 8 = 336 bytes, so 508 + 336 = 844, the
    ''' base of cFinCosts.
    ''' </summary>
    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMSUMRecord.cFinSales
        Get
            cFinSales = _recordBuffer2.ReadDecimalAt(508, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 508, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    ''' <summary>
    ''' 844 + 336 = 1180, the base of cFinFixed.
    ''' </summary>
    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMSUMRecord.cFinCosts
        Get
            cFinCosts = _recordBuffer2.ReadDecimalAt(844, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 844, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    ''' <summary>
    ''' 1180 + 336 = 1516, the byte that holds sRecalc.
    ''' </summary>
    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMSUMRecord.cFinFixed
        Get
            cFinFixed = _recordBuffer2.ReadDecimalAt(1180, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 1180, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    ''' <summary>
    ''' One byte at 1516. Bytes 1517 to 1519 are skipped, so lYTDFinOrders starts at 1520.
    ''' </summary>
    Public Property sRecalc() As String Implements DalleNex.IMTAMSUMRecord.sRecalc
        Get
            sRecalc = _recordBuffer2.ReadStringRaw(1516, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1516, 1)
        End Set
    End Property

    ''' <summary>
    ''' Int32 over 1520 to 1523. The three decimals that follow start at 1524, 1532 and 1540, 8
    ''' bytes apart.
    ''' </summary>
    Public Property lYTDFinOrders() As Integer Implements DalleNex.IMTAMSUMRecord.lYTDFinOrders
        Get
            lYTDFinOrders = _recordBuffer2.ReadInt32(1520)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1520)
        End Set
    End Property

    Public Property cYTDFinSales() As Decimal Implements DalleNex.IMTAMSUMRecord.cYTDFinSales
        Get
            cYTDFinSales = _recordBuffer2.ReadDecimal(1524)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1524)
        End Set
    End Property

    Public Property cYTDFinCosts() As Decimal Implements DalleNex.IMTAMSUMRecord.cYTDFinCosts
        Get
            cYTDFinCosts = _recordBuffer2.ReadDecimal(1532)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1532)
        End Set
    End Property

    Public Property cYTDFinFixed() As Decimal Implements DalleNex.IMTAMSUMRecord.cYTDFinFixed
        Get
            cYTDFinFixed = _recordBuffer2.ReadDecimal(1540)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 1540)
        End Set
    End Property

    ''' <summary>
    ''' Int32 over 1548 to 1551, the last mapped bytes.
    ''' </summary>
    Public Property lGroups() As Integer Implements DalleNex.IMTAMSUMRecord.lGroups
        Get
            lGroups = _recordBuffer2.ReadInt32(1548)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1548)
        End Set
    End Property

    ''' <summary>
    ''' A new record gets its own 1738-byte buffer, which CopyFrom then fills from this one.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAMSUMRecord Implements DalleNex.IMTAMSUMRecord.Clone
        Dim LocalRec As New MonthlySummaryRecord
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = LocalRec
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum's result for the buffer.
    ''' </summary>
    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class

Friend NotInheritable Class Air35TransactionRecord
    Inherits RecordBase
    Implements DalleNex.IMTAIR35TRecord

    Public Sub New()
        ' 48 bytes. lBatch ends at 15, so 16 to 47 are not mapped.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120432), 48)
    End Sub

    ''' <summary>
    ''' Int32 at 0, the same field and offset as lTaxYear in Air35SummaryRecord.
    ''' </summary>
    Public Property lTaxYear() As Integer Implements DalleNex.IMTAIR35TRecord.lTaxYear
        Get
            lTaxYear = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Int16 over 4 and 5.
    ''' </summary>
    Public Property iPeriod() As Short Implements DalleNex.IMTAIR35TRecord.iPeriod
        Get
            iPeriod = _recordBuffer2.ReadInt16(4)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Two bytes, 6 and 7, fitting between iPeriod and dDate.
    ''' </summary>
    Public Property sType() As String Implements DalleNex.IMTAIR35TRecord.sType
        Get
            sType = _recordBuffer2.ReadStringRaw(6, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 6, 2)
        End Set
    End Property

    ''' <summary>
    ''' A plain Int32 over 8 to 11, not a Date value.
    ''' </summary>
    Public Property dDate() As Integer Implements DalleNex.IMTAIR35TRecord.dDate
        Get
            dDate = _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property

    ''' <summary>
    ''' Int32 over 12 to 15.
    ''' </summary>
    Public Property lBatch() As Integer Implements DalleNex.IMTAIR35TRecord.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property

    ''' <summary>
    ''' A new record gets its own 48-byte buffer, which CopyFrom then fills from this one.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAIR35TRecord Implements DalleNex.IMTAIR35TRecord.Clone
        Dim LocalRec As New Air35TransactionRecord
        LocalRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = LocalRec
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum's result for the buffer.
    ''' </summary>
    Public Function GetRecordSize() As Integer
        GetRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
End Class
