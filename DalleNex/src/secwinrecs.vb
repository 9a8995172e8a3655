' Maps fixed-size byte records onto typed properties and wraps the record files in table classes
' that build search keys. Each record class allocates one RecordBuffer of fixed length in its
' constructor. Scalar properties read and write a hard-coded offset and width in that buffer, and
' indexed properties pick a slot inside a fixed span, so the offsets are the stored layout. Each
' table class owns one record, keeps RecordBuffer paired with that record's buffer, and builds a
' key in KeyBuffer by choosing an index number and key length with SetIndex and then writing key
' parts at fixed key offsets. Constructors and OpenForTransaction run Initialise before opening
' and before seeding a key from the current record, because Initialise creates the record and key
' buffers those steps use.
Option Strict Off
Option Explicit On

''' <summary>
''' Fixed 563-byte record whose properties sit at hard-coded offsets; changing any offset or width
''' changes the layout that stored files and VatTable2's keys depend on. Bytes 507, 510 to 514 and
''' 540 to 562 have no property in this class.
''' </summary>
Friend NotInheritable Class VatRecord2
    Inherits RecordBase
    Implements IMTACVATRecord

    Public Sub New()
        MyBase.New()
        ' The size given here bounds every offset below: the last mapped field,
        ' cCISOtherTaxableAmt, starts at 532 and spans 8 bytes, ending at 539, well inside the 563
        ' bytes.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121348), 563)
    End Sub

    ''' <summary>
    ''' One character at offset 0; VatTable2's index-4 key places this value at key offset 0 and
    ''' lBatch at key offset 4, the same positions the two fields have in this record.
    ''' </summary>
    Public Property sCurrent() As String Implements IMTACVATRecord.sCurrent
        Get
            Return _recordBuffer2.ReadStringRaw(0, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 1)
        End Set
    End Property
    Public Property sIndicator() As String Implements IMTACVATRecord.sIndicator
        Get
            Return _recordBuffer2.ReadStringRaw(1, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1, 1)
        End Set
    End Property
    ''' <summary>
    ''' Two-byte integer at 2 to 3, right after the one-character strings at 0 and 1, which brings
    ''' the next field, lBatch, to offset 4.
    ''' </summary>
    Public Property bSysCalced() As Short Implements IMTACVATRecord.bSysCalced
        Get
            Return _recordBuffer2.ReadInt16(2)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 2)
        End Set
    End Property
    ''' <summary>
    ''' Four-byte batch number at 4 to 7; VatTable2 writes it into its index-0 key, and the table
    ''' constructors read it from the freshly created record to seed that key after opening.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTACVATRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    ''' <summary>
    ''' Eight characters at 8 to 15; together with the Int32 dBatchDate it makes up VatTable2's
    ''' 12-byte index-3 key (8 + 4 = 12).
    ''' </summary>
    Public Property sRetDate() As String Implements IMTACVATRecord.sRetDate
        Get
            Return _recordBuffer2.ReadStringRaw(8, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 8)
        End Set
    End Property
    ''' <summary>
    ''' Eight characters at 16 to 23, directly followed by the four-byte dBatchDate at 24;
    ''' VatTable2's index-5 key is this field alone.
    ''' </summary>
    Public Property sECSLDate() As String Implements IMTACVATRecord.sECSLDate
        Get
            Return _recordBuffer2.ReadStringRaw(16, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 8)
        End Set
    End Property
    ''' <summary>
    ''' Int32 at 24 to 27; it is the whole index-1 key and the second part of the index-3 key.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTACVATRecord.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 24)
        End Set
    End Property
    ''' <summary>
    ''' The fields from 28 to 51 are packed with no gaps: InOutFlag at 28, sCode at 29 to 38, sRef
    ''' at 39 to 47, sSource at 48 to 49 and sType at 50 to 51.
    ''' </summary>
    Public Property InOutFlag() As String Implements IMTACVATRecord.InOutFlag
        Get
            Return _recordBuffer2.ReadStringRaw(28, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 28, 1)
        End Set
    End Property
    Public Property sCode() As String Implements IMTACVATRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(29, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 29, 10)
        End Set
    End Property
    Public Property sRef() As String Implements IMTACVATRecord.sRef
        Get
            Return _recordBuffer2.ReadStringRaw(39, 9)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 39, 9)
        End Set
    End Property
    Public Property sSource() As String Implements IMTACVATRecord.sSource
        Get
            Return _recordBuffer2.ReadStringRaw(48, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 48, 2)
        End Set
    End Property
    Public Property sType() As String Implements IMTACVATRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(50, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 50, 2)
        End Set
    End Property
    ''' <summary>
    ''' Decimal values take 8 bytes in this layout: cCost at 52 is followed by CurrencyFlag at 60,
    ''' and cServiceAmt at 92 by the cNetAmt array at 100.
    ''' </summary>
    Public Property cCost() As Decimal Implements IMTACVATRecord.cCost
        Get
            Return _recordBuffer2.ReadDecimal(52)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 52)
        End Set
    End Property
    ''' <summary>
    ''' One character at 60; VatTable2's SetVatKeyFromCurrent and SetYenRetDateKeyFromCurrent both
    ''' pass this field as the first key part.
    ''' </summary>
    Public Property CurrencyFlag() As String Implements IMTACVATRecord.CurrencyFlag
        Get
            Return _recordBuffer2.ReadStringRaw(60, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 60, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three characters at 61 to 63, the same width SetVatKey writes at key offsets 1 to 3.
    ''' </summary>
    Public Property sCountry() As String Implements IMTACVATRecord.sCountry
        Get
            Return _recordBuffer2.ReadStringRaw(61, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 61, 3)
        End Set
    End Property
    ''' <summary>
    ''' Twenty characters at 64 to 83; with sCountry and CurrencyFlag it supplies the three parts of
    ''' the 24-byte index-2 key.
    ''' </summary>
    Public Property sVATNum() As String Implements IMTACVATRecord.sVATNum
        Get
            Return _recordBuffer2.ReadStringRaw(64, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 64, 20)
        End Set
    End Property
    ''' <summary>
    ''' From 84 to 91 the layout is GoodsServicesFlag at 84, ChangedBy at 85 to 87 and the Int32
    ''' dChgDate at 88 to 91, with no gaps.
    ''' </summary>
    Public Property GoodsServicesFlag() As String Implements IMTACVATRecord.GoodsServicesFlag
        Get
            Return _recordBuffer2.ReadStringRaw(84, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 84, 1)
        End Set
    End Property
    Public Property ChangedBy() As String Implements IMTACVATRecord.ChangedBy
        Get
            Return _recordBuffer2.ReadStringRaw(85, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 85, 3)
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTACVATRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(88)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 88)
        End Set
    End Property
    Public Property cServiceAmt() As Decimal Implements IMTACVATRecord.cServiceAmt
        Get
            Return _recordBuffer2.ReadDecimal(92)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 92)
        End Set
    End Property
    ''' <summary>
    ''' Indexed from 1 to 20, the bounds passed to ReadDecimalField and WriteDecimalField. The 160
    ''' bytes from 100 up to cVATAmt at 260 hold twenty 8-byte values, so with slots laid end to end
    ''' slot 3 starts at 100 + 2 × 8 = 116.
    ''' </summary>
    Public Property cNetAmt(ByVal x As Integer) As Decimal Implements IMTACVATRecord.cNetAmt
        Get
            Return _recordBuffer2.ReadDecimalField(100, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 100, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
    ''' <summary>
    ''' Second 20-slot decimal array at 260 to 419, sized like cNetAmt: 20 × 8 = 160 bytes, ending
    ''' where sngVatRate begins at 420.
    ''' </summary>
    Public Property cVATAmt(ByVal x As Integer) As Decimal Implements IMTACVATRecord.cVATAmt
        Get
            Return _recordBuffer2.ReadDecimalField(260, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 260, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
    ''' <summary>
    ''' Twenty Single slots of 4 bytes fill 420 to 499 (20 × 4 = 80), which puts lBankAcc at 500.
    ''' </summary>
    Public Property sngVatRate(ByVal x As Integer) As Single Implements IMTACVATRecord.sngVatRate
        Get
            Return _recordBuffer2.ReadSingleField(420, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingleField(Value, 420, x, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
    Public Property lBankAcc() As Integer Implements IMTACVATRecord.lBankAcc
        Get
            Return _recordBuffer2.ReadInt32(500)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 500)
        End Set
    End Property
    ''' <summary>
    ''' Three characters at 504 to 506; byte 507 has no property, and iUnAllocRate follows at 508.
    ''' </summary>
    Public Property sBankDep() As String Implements IMTACVATRecord.sBankDep
        Get
            Return _recordBuffer2.ReadStringRaw(504, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 504, 3)
        End Set
    End Property
    ''' <summary>
    ''' Two bytes at 508 to 509; the next property starts at 515, leaving 510 to 514 with no
    ''' property in this class.
    ''' </summary>
    Public Property iUnAllocRate() As Short Implements IMTACVATRecord.iUnAllocRate
        Get
            Return _recordBuffer2.ReadInt16(508)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 508)
        End Set
    End Property

    Public Property sIsCISTransaction() As String Implements IMTACVATRecord.sIsCISTransaction
        Get
            Return _recordBuffer2.ReadStringRaw(515, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 515, 1)
        End Set
    End Property

    ''' <summary>
    ''' The three trailing decimals sit at 516, 524 and 532, 8 bytes apart, after the one-character
    ''' value at 515.
    ''' </summary>
    Public Property cCISLabourAmt() As Decimal Implements IMTACVATRecord.cCISLabourAmt
        Get
            Return _recordBuffer2.ReadDecimal(516)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 516)
        End Set
    End Property

    Public Property cCISMaterialAmt() As Decimal Implements IMTACVATRecord.cCISMaterialAmt
        Get
            Return _recordBuffer2.ReadDecimal(524)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 524)
        End Set
    End Property

    Public Property cCISOtherTaxableAmt() As Decimal Implements IMTACVATRecord.cCISOtherTaxableAmt
        Get
            Return _recordBuffer2.ReadDecimal(532)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 532)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new VatRecord2, whose constructor allocates its own 563-byte buffer, then fills
    ''' that buffer from this one with CopyFrom. The result is typed as the interface, so it can be
    ''' handed to VatTable2.UseRecord.
    ''' </summary>
    Public Function Clone() As IMTACVATRecord Implements IMTACVATRecord.Clone

        Dim result As New VatRecord2

        result._recordBuffer2.CopyFrom(_recordBuffer2)
        Return result

    End Function

    Public Function RecordLength() As Integer Implements IMTACVATRecord.RecSize
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class

''' <summary>
''' 86-byte record. sSLCode (0 to 9) and sPCode (10 to 29) lie end to end and match the 30-byte key
''' DiscountTable builds, and sngDiscPer sits at 32, so bytes 30, 31 and 36 onward have no property
''' here.
''' </summary>
Friend NotInheritable Class DiscountRecord
    Inherits RecordBase
    Implements IMTADDFRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121280), 86)
    End Sub

    Public Property sSLCode() As String Implements IMTADDFRecord.sSLCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
    Public Property sPCode() As String Implements IMTADDFRecord.sPCode
        Get
            Return _recordBuffer2.ReadStringRaw(10, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 20)
        End Set
    End Property
    ''' <summary>
    ''' Four-byte Single at 32 to 35, two bytes past the end of sPCode.
    ''' </summary>
    Public Property sngDiscPer() As Single Implements IMTADDFRecord.sngDiscPer
        Get
            Return _recordBuffer2.ReadSingle(32)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 32)
        End Set
    End Property
    ''' <summary>
    ''' A fresh DiscountRecord with its own buffer, filled from this one through CopyFrom and
    ''' returned as IMTADDFRecord for DiscountTable.UseRecord or other callers.
    ''' </summary>
    Public Function Clone() As IMTADDFRecord Implements IMTADDFRecord.Clone
        Dim result As New DiscountRecord
        result._recordBuffer2.CopyFrom(_recordBuffer2)
        Return result
    End Function
    Public Function RecordLength() As Integer Implements IMTADDFRecord.RecSize
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' Table over VatRecord2 rows. It holds one record, exposes it through CurrentRecord, and builds
''' keys for seven indexes numbered 0 to 6, each written as a fixed-length image into KeyBuffer.
''' </summary>
Friend NotInheritable Class VatTable2
    Inherits TableBase

    ''' <summary>
    ''' The record that RecordBuffer is paired with; only Initialise and UseRecord assign it, and
    ''' both reassign RecordBuffer at the same time so the two never drift apart.
    ''' </summary>
    Private moRecord As VatRecord2

    ''' <summary>
    ''' Builds the table without opening anything: the folder path is empty, and neither OpenTable
    ''' nor a key setter runs, so opening is left to a later call such as OpenForTransaction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121365)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens in btrOpen.Normal mode and then seeds the index-0 key from the current record.
    ''' Initialise must come first, because it creates the record and key buffer that
    ''' SetBatchNumberKeyFromCurrent reads and writes.
    ''' </summary>
    Public Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121365)
        Initialise(sPath, btrOpen.Normal)
        OpenTable()
        SetBatchNumberKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' Same sequence as the one-argument form, but with the caller's open mode, which Initialise
    ''' stores in _openMode; ReIndex later reuses that mode.
    ''' </summary>
    Public Sub New(ByVal sPath As String, ByVal iOpen As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121365)
        Initialise(sPath, iOpen)
        OpenTable()
        SetBatchNumberKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' A non-empty sFilePath replaces the default file name, and an empty string keeps the default.
    ''' A Nothing value throws on .Length. _fileName is settled before Initialise and OpenTable run.
    ''' </summary>
    Public Sub New(ByVal sPath As String, _
                   ByVal sFilePath As String, _
                   ByVal iOpen As btrOpen)
        ' file path override
        MyBase.New()
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287121365)
        End If
        Initialise(sPath, iOpen)
        OpenTable()
        SetBatchNumberKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' Returns the default looked-up name even when _fileName was overridden from sFilePath, so it
    ''' names the table kind rather than the file actually open.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287121365)
        End Get
    End Property

    ''' <summary>
    ''' Runs in three steps. Zap runs when _fileName begins with the looked-up prefix. A new file is
    ''' then created under the alternate name. Finally, CompactInto copies from this table into a
    ''' second VatTable2 opened on that file in the same folder and open mode. CreateFile has to
    ''' come before the second table is built, because that constructor calls OpenTable. The Boolean
    ''' result comes straight from CompactInto.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        ' Ensure current file is empty
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

        CreateFile(ResourceStrings.Lookup(1287121317))

        ' clone current file
        Return CompactInto(Me, _
          New VatTable2(GetFolderPath(), _
                        ResourceStrings.Lookup(1287121317), _
                        _openMode), _
          ResourceStrings.Lookup(1287121317))

    End Function

    ''' <summary>
    ''' Shared setup for the constructors and OpenForTransaction. _keyPrefix is set first, because
    ''' the key buffer's name is that prefix followed by "0". A new VatRecord2 is then paired with
    ''' RecordBuffer, and KeyBuffer is sized at 4 bytes to match the index-0 batch key. Calling it
    ''' again replaces the earlier record and key buffer.
    ''' </summary>
    Private Sub Initialise(ByVal path As String, _
                           ByVal iOpen As btrOpen)

        _keyPrefix = ResourceStrings.Lookup(1287121331)
        moRecord = New VatRecord2
        RecordBuffer = moRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

        ' The folder path and mode are only stored here; the open itself happens in the caller
        ' after this returns.
        SetFolderPath(path)
        _openMode = iOpen

    End Sub

    ''' <summary>
    ''' Reinitialises this instance and opens it under a transaction. It appends the looked-up
    ''' separator to sPath if missing, chooses _fileName the same way as the four-argument
    ''' constructor, runs Initialise and then OpenWithModeAndTransaction. That call's result becomes
    ''' the return value. The index-0 key is seeded from the current record whether or not the open
    ''' succeeded.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal sPath As String, _
                                       ByVal sFilePath As String, _
                                       ByVal iOpen As btrOpen, _
                                       ByVal transactionId As TransactionIds) As Boolean
        ' The EndsWith test keeps a path that already ends in the separator from getting a second
        ' one.
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287121365)
        End If
        Initialise(sPath, iOpen)
        OpenForTransaction = OpenWithModeAndTransaction(iOpen, transactionId)
        SetBatchNumberKeyFromCurrent()
    End Function

    ''' <summary>
    ''' Index 0 uses a 4-byte key, the batch number at key offset 0, the same width as lBatch in the
    ''' record.
    ''' </summary>
    Public Sub SetBatchNumberKey(ByVal lBatch As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lBatch, 0)
    End Sub
    ''' <summary>
    ''' Only prepares the key through SetBatchNumberKey; no read takes place in this method. The
    ''' other Find methods of this class follow the same pattern.
    ''' </summary>
    Public Sub FindBatch(ByVal lBatch As Integer)
        SetBatchNumberKey(lBatch)
    End Sub
    ''' <summary>
    ''' Reads lBatch from whatever record moRecord holds at call time, so after UseRecord it takes
    ''' the supplied record's value.
    ''' </summary>
    Public Sub SetBatchNumberKeyFromCurrent()
        SetBatchNumberKey(CurrentRecord().lBatch)
    End Sub
    ''' <summary>
    ''' Index 1 keys on the 4-byte batch date alone, written at key offset 0.
    ''' </summary>
    Public Sub SetBatchDateKey(ByVal lBatchDate As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(lBatchDate, 0)
    End Sub
    Public Sub FindBatchDate(ByVal lBatchDate As Integer)
        SetBatchDateKey(lBatchDate)
    End Sub
    Public Sub SetBatchDateKeyFromCurrent()
        SetBatchDateKey(CurrentRecord().dBatchDate)
    End Sub
    ''' <summary>
    ''' Index 2 is 24 bytes: one character at 0, three at 1 to 3 and twenty at 4 to 23. Since 1 + 3
    ''' + 20 = 24, the parts follow each other with no padding.
    ''' </summary>
    Public Sub SetVatKey(ByVal sYEN As String, _
                         ByVal sCountry As String, _
                         ByVal sVATNum As String)
        SetIndex(2, 24)
        KeyBuffer.WriteStringRaw(sYEN, 0, 1)
        KeyBuffer.WriteStringRaw(sCountry, 1, 3)
        KeyBuffer.WriteStringRaw(sVATNum, 4, 20)
    End Sub
    Public Sub FindVat(ByVal sYEN As String, _
                       ByVal sCountry As String, _
                       ByVal sVATNum As String)
        SetVatKey(sYEN, sCountry, sVATNum)
    End Sub
    ''' <summary>
    ''' The first key part is taken from CurrencyFlag, followed by sCountry and sVATNum, all read
    ''' from moRecord when the call is made.
    ''' </summary>
    Public Sub SetVatKeyFromCurrent()
        SetVatKey(CurrentRecord().CurrencyFlag, CurrentRecord().sCountry, CurrentRecord().sVATNum)
    End Sub
    ''' <summary>
    ''' Index 3 is 12 bytes: the 8-character date string at 0 to 7 and the Int32 at 8 to 11, the
    ''' same order and widths as sRetDate and dBatchDate.
    ''' </summary>
    Public Sub SetRetDateBatchKey(ByVal sRetDate As String, _
                                  ByVal dBatchDate As Integer)
        SetIndex(3, 12)
        KeyBuffer.WriteStringRaw(sRetDate, 0, 8)
        KeyBuffer.WriteInt32(dBatchDate, 8)
    End Sub
    Public Sub FindRetDateBatch(ByVal sRetDate As String, _
                                ByVal dBatchDate As Integer)
        SetRetDateBatchKey(sRetDate, dBatchDate)
    End Sub
    Public Sub SetRetDateBatchKeyFromCurrent()
        SetRetDateBatchKey(CurrentRecord().sRetDate, CurrentRecord().dBatchDate)
    End Sub

    ''' <summary>
    ''' Index 4 is 8 bytes: the one-character value at 0 and lBatch at 4. Key bytes 1 to 3 are not
    ''' written here, which mirrors the record, where sCurrent is at 0 and lBatch at 4.
    ''' </summary>
    Public Sub SetCurrentBatchKey(ByVal sCurrentRec As String, _
                                  ByVal lBatch As Integer)
        SetIndex(4, 8)
        KeyBuffer.WriteStringRaw(sCurrentRec, 0, 1)
        KeyBuffer.WriteInt32(lBatch, 4)
    End Sub
    Public Sub FindCurrentBatch(ByVal sCurrentRec As String, _
                                ByVal lBatch As Integer)
        SetCurrentBatchKey(sCurrentRec, lBatch)
    End Sub
    Public Sub SetCurrentBatchKeyFromCurrent()
        SetCurrentBatchKey(CurrentRecord().sCurrent, CurrentRecord().lBatch)
    End Sub

    ''' <summary>
    ''' Index 5 keys on the 8-character sECSLDate, written at key offset 0.
    ''' </summary>
    Public Sub SetEcslDateKey(ByVal sECSLDate As String)
        SetIndex(5, 8)
        KeyBuffer.WriteStringRaw(sECSLDate, 0, 8)
    End Sub
    Public Sub FindEcslDate(ByVal sECSLDate As String)
        SetEcslDateKey(sECSLDate)
    End Sub
    Public Sub SetEcslDateKeyFromCurrent()
        SetEcslDateKey(CurrentRecord().sECSLDate)
    End Sub

    ''' <summary>
    ''' Index 6 is 21 bytes: one character at 0 and a 20-character field from 1 to 20 (1 + 20 = 21).
    ''' </summary>
    Public Sub SetYenRetDateKey(ByVal sYEN As String, ByVal sRetDate As String)
        SetIndex(6, 21)
        KeyBuffer.WriteStringRaw(sYEN, 0, 1)
        KeyBuffer.WriteStringRaw(sRetDate, 1, 20)
    End Sub
    Public Sub FindYenRetDate(ByVal sYEN As String, ByVal sRetDate As String)
        SetYenRetDateKey(sYEN, sRetDate)
    End Sub
    Public Sub SetYenRetDateKeyFromCurrent()
        SetYenRetDateKey(CurrentRecord().CurrencyFlag, CurrentRecord().sRetDate)
    End Sub

    ''' <summary>
    ''' Returns the moRecord instance itself, so property writes through the result go into the same
    ''' record object that the table holds.
    ''' </summary>
    Public Function CurrentRecord() As IMTACVATRecord
        Return moRecord
    End Function
    ''' <summary>
    ''' Replaces moRecord and repoints RecordBuffer, so later table operations use the supplied
    ''' record. DirectCast throws InvalidCastException for any other IMTACVATRecord implementation,
    ''' and a Nothing argument fails when its buffer is read on the next line.
    ''' </summary>
    Public Sub UseRecord(ByVal Value As IMTACVATRecord)
        moRecord = DirectCast(Value, VatRecord2)
        RecordBuffer = moRecord._recordBuffer2
    End Sub
End Class

''' <summary>
''' Table over DiscountRecord rows with a single index, number 0, keyed on the 30-byte pair sSLCode
''' and sPCode.
''' </summary>
Friend NotInheritable Class DiscountTable
    Inherits TableBase

    ''' <summary>
    ''' The record paired with RecordBuffer; it is reassigned only in Initialise and UseRecord, and
    ''' both keep RecordBuffer in step with it.
    ''' </summary>
    Private moRecord As DiscountRecord

    ''' <summary>
    ''' Builds the table without opening a file or setting a key; opening is left to a later call
    ''' such as OpenForTransaction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121296)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Initialise runs before OpenTable and SetProductKeyFromCurrent, because it creates the record
    ''' and the 30-byte key buffer they use.
    ''' </summary>
    Public Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121296)
        Initialise(sPath, btrOpen.Normal)
        OpenTable()
        SetProductKeyFromCurrent()
    End Sub

    Public Sub New(ByVal sPath As String, ByVal iOpen As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121296)
        Initialise(sPath, iOpen)
        OpenTable()
        SetProductKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' A non-empty sFilePath replaces the default name, and an empty one keeps it. Nothing throws
    ''' on .Length.
    ''' </summary>
    Public Sub New(ByVal sPath As String, _
                   ByVal sFilePath As String, _
                   ByVal iOpen As btrOpen)
        ' file path override
        MyBase.New()
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287121296)
        End If
        Initialise(sPath, iOpen)
        OpenTable()
        SetProductKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' Always the default looked-up name, regardless of any sFilePath override held in _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287121296)
        End Get
    End Property

    ''' <summary>
    ''' Same rebuild sequence as the other tables: an optional Zap, then CreateFile on the alternate
    ''' name, and only then the second DiscountTable is constructed, since its constructor opens
    ''' that file. CompactInto copies into it and supplies the result.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        ' Ensure current file is empty
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

        CreateFile(ResourceStrings.Lookup(1287121251))
        Return CompactInto(Me, _
          New DiscountTable(GetFolderPath(), _
                            ResourceStrings.Lookup(1287121251), _
                            _openMode), _
          ResourceStrings.Lookup(1287121251))

    End Function

    ''' <summary>
    ''' KeyBuffer is sized at 30 bytes, which is 10 + 20 and matches the only index this table sets.
    ''' _keyPrefix must be assigned before the key buffer's name is built from it.
    ''' </summary>
    Private Sub Initialise(ByVal path As String, _
                           ByVal iOpen As btrOpen)

        _keyPrefix = ResourceStrings.Lookup(1287121264)
        moRecord = New DiscountRecord
        RecordBuffer = moRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 30)

        SetFolderPath(path)
        _openMode = iOpen

    End Sub

    ''' <summary>
    ''' Appends the separator if missing, picks the file name, reinitialises and opens with the
    ''' transaction id, then seeds the product key even if the open returned False.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal sPath As String, _
                                       ByVal sFilePath As String, _
                                       ByVal iOpen As btrOpen, _
                                       ByVal transactionId As TransactionIds) As Boolean
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287121296)
        End If
        Initialise(sPath, iOpen)
        OpenForTransaction = OpenWithModeAndTransaction(iOpen, transactionId)
        SetProductKeyFromCurrent()
    End Function

    ''' <summary>
    ''' Index 0 is 30 bytes: ten characters at 0 to 9 and twenty at 10 to 29, the same offsets the
    ''' two fields have in DiscountRecord.
    ''' </summary>
    Public Sub SetProductKey(ByVal sSLCode As String, ByVal sPCode As String)
        SetIndex(0, 30)
        KeyBuffer.WriteStringRaw(sSLCode, 0, 10)
        KeyBuffer.WriteStringRaw(sPCode, 10, 20)
    End Sub
    ''' <summary>
    ''' Only builds the key; no lookup takes place in this method.
    ''' </summary>
    Public Sub FindProduct(ByVal sSLCode As String, ByVal sPCode As String)
        SetProductKey(sSLCode, sPCode)
    End Sub
    ''' <summary>
    ''' Both key parts are read from moRecord at call time.
    ''' </summary>
    Public Sub SetProductKeyFromCurrent()
        SetProductKey(CurrentRecord().sSLCode, CurrentRecord().sPCode)
    End Sub

    ''' <summary>
    ''' Returns the held record instance, so writes through the result land in the table's current
    ''' record.
    ''' </summary>
    Public Function CurrentRecord() As IMTADDFRecord
        Return moRecord
    End Function
    ''' <summary>
    ''' Swaps in the caller's record and repoints RecordBuffer. A different IMTADDFRecord
    ''' implementation makes DirectCast throw, and Nothing fails on the buffer read.
    ''' </summary>
    Public Sub UseRecord(ByVal Value As IMTADDFRecord)
        moRecord = DirectCast(Value, DiscountRecord)
        RecordBuffer = moRecord._recordBuffer2
    End Sub
End Class

''' <summary>
''' 660-byte record. Properties cover 0 to 424 and 656 to 659, and no property here maps 410 to 411
''' or 425 to 655.
''' </summary>
Friend NotInheritable Class AddressRecord
    Inherits RecordBase
    Implements IMTADELRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121216), 660)
    End Sub

    Public Property sSLCode() As String Implements IMTADELRecord.sSLCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
    Public Property sDCode() As String Implements IMTADELRecord.sDCode
        Get
            Return _recordBuffer2.ReadStringRaw(10, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 10)
        End Set
    End Property
    Public Property sName() As String Implements IMTADELRecord.sName
        Get
            Return _recordBuffer2.ReadStringRaw(20, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 40)
        End Set
    End Property
    ''' <summary>
    ''' Four 40-character lines indexed 1 to 4 occupy 60 to 219: 4 × 40 = 160 bytes, ending where
    ''' sPostCode starts at 220. The slot width 40 is passed explicitly here, unlike the numeric
    ''' arrays, whose calls carry no width.
    ''' </summary>
    Public Property sAddr(ByVal x As Integer) As String Implements IMTADELRecord.sAddr
        Get
            Return _recordBuffer2.ReadStringField(60, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 60, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
    Public Property sPostCode() As String Implements IMTADELRecord.sPostCode
        Get
            Return _recordBuffer2.ReadStringRaw(220, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 220, 8)
        End Set
    End Property
    ''' <summary>
    ''' Forty characters at 228 to 267, right after the 8-character sPostCode at 220 to 227; the
    ''' string fields continue without gaps through Fax, which ends at 407.
    ''' </summary>
    Public Property sCountry() As String Implements IMTADELRecord.sCountry
        Get
            Return _recordBuffer2.ReadStringRaw(228, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 228, 40)
        End Set
    End Property
    Public Property sContact() As String Implements IMTADELRecord.sContact
        Get
            Return _recordBuffer2.ReadStringRaw(268, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 268, 40)
        End Set
    End Property
    Public Property sEMail() As String Implements IMTADELRecord.sEMail
        Get
            Return _recordBuffer2.ReadStringRaw(308, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 308, 60)
        End Set
    End Property
    Public Property Telephone() As String Implements IMTADELRecord.Telephone
        Get
            Return _recordBuffer2.ReadStringRaw(368, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 368, 20)
        End Set
    End Property
    Public Property Fax() As String Implements IMTADELRecord.Fax
        Get
            Return _recordBuffer2.ReadStringRaw(388, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 388, 20)
        End Set
    End Property
    ''' <summary>
    ''' Two characters at 408 to 409; dFirstUsed begins at 412, so bytes 410 and 411 carry no
    ''' property.
    ''' </summary>
    Public Property sECCode() As String Implements IMTADELRecord.sECCode
        Get
            Return _recordBuffer2.ReadStringRaw(408, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 408, 2)
        End Set
    End Property
    ''' <summary>
    ''' Three Int32 fields at 412, 416 and 420, each 4 bytes after the last, followed by the
    ''' one-character sType at 424.
    ''' </summary>
    Public Property dFirstUsed() As Integer Implements IMTADELRecord.dFirstUsed
        Get
            Return _recordBuffer2.ReadInt32(412)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 412)
        End Set
    End Property
    Public Property dLastUsed() As Integer Implements IMTADELRecord.dLastUsed
        Get
            Return _recordBuffer2.ReadInt32(416)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 416)
        End Set
    End Property
    Public Property lTimesUsed() As Integer Implements IMTADELRecord.lTimesUsed
        Get
            Return _recordBuffer2.ReadInt32(420)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 420)
        End Set
    End Property
    Public Property sType() As String Implements IMTADELRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(424, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 424, 1)
        End Set
    End Property
    ''' <summary>
    ''' Placed at 656, the final 4 bytes of the 660-byte record (656 + 4 = 660).
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTADELRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(656)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 656)
        End Set
    End Property
    ''' <summary>
    ''' A new AddressRecord with its own 660-byte buffer, filled from this one through CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTADELRecord Implements IMTADELRecord.Clone
        Dim Result As New AddressRecord
        Result._recordBuffer2.CopyFrom(_recordBuffer2)
        Return Result
    End Function
    Public Function RecordLength() As Integer Implements IMTADELRecord.RecSize
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class

''' <summary>
''' 280-byte record. Properties cover 0 to 236, and bytes 237 to 279 have no property here.
''' SalesLineTable builds its keys from sCode, ProductCategory, sPCode, cNetAmt, PmsCode,
''' sMarketCode, dBatchDate and lInvNum.
''' </summary>
Friend NotInheritable Class SalesLineRecord
    Inherits RecordBase
    Implements IMTWSLINRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113711), 280)
    End Sub

    ''' <summary>
    ''' Ten characters at 0 to 9; it appears in the index-1, index-2, index-3 and index-4 keys of
    ''' SalesLineTable.
    ''' </summary>
    Public Property sCode() As String Implements IMTWSLINRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
    Public Property SalespersonCode() As String Implements IMTWSLINRecord.SalespersonCode
        Get
            Return _recordBuffer2.ReadStringRaw(10, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 4)
        End Set
    End Property
    Public Property sType() As String Implements IMTWSLINRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(14, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 14, 1)
        End Set
    End Property
    Public Property InOutFlag() As String Implements IMTWSLINRecord.InOutFlag
        Get
            Return _recordBuffer2.ReadStringRaw(15, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 15, 1)
        End Set
    End Property
    ''' <summary>
    ''' Int32 at 16 to 19, directly after the two one-character flags at 14 and 15; it is the third
    ''' part of the index-4 key.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTWSLINRecord.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property
    Public Property lInvNum() As Integer Implements IMTWSLINRecord.lInvNum
        Get
            Return _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 20)
        End Set
    End Property
    ''' <summary>
    ''' Two-byte line number at 24 to 25, after lInvNum at 20 to 23; ProductCategory then starts at
    ''' 26 with no gap.
    ''' </summary>
    Public Property iInvLine() As Short Implements IMTWSLINRecord.iInvLine
        Get
            Return _recordBuffer2.ReadInt16(24)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 24)
        End Set
    End Property
    ''' <summary>
    ''' Twenty characters at 26 to 45, directly followed by sPCode at 46 to 65; both appear in that
    ''' order in the index-0 and index-1 keys.
    ''' </summary>
    Public Property ProductCategory() As String Implements IMTWSLINRecord.ProductCategory
        Get
            Return _recordBuffer2.ReadStringRaw(26, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 26, 20)
        End Set
    End Property
    Public Property sPCode() As String Implements IMTWSLINRecord.sPCode
        Get
            Return _recordBuffer2.ReadStringRaw(46, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 46, 20)
        End Set
    End Property
    ''' <summary>
    ''' Fifty characters at 66 to 115, which brings the first decimal, cUnitPrice, to offset 116.
    ''' </summary>
    Public Property sDesc() As String Implements IMTWSLINRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(66, 50)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 66, 50)
        End Set
    End Property
    ''' <summary>
    ''' Decimals here use the same 8-byte width as elsewhere: 116, 124 and 132, then the Single at
    ''' 140.
    ''' </summary>
    Public Property cUnitPrice() As Decimal Implements IMTWSLINRecord.cUnitPrice
        Get
            Return _recordBuffer2.ReadDecimal(116)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 116)
        End Set
    End Property
    Public Property cUnitCost() As Decimal Implements IMTWSLINRecord.cUnitCost
        Get
            Return _recordBuffer2.ReadDecimal(124)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 124)
        End Set
    End Property
    Public Property cLineDiscAmt() As Decimal Implements IMTWSLINRecord.cLineDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(132)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 132)
        End Set
    End Property
    ''' <summary>
    ''' Singles are 4 bytes each: 140, 144, 148, 152 and 156, then the next decimal at 160.
    ''' </summary>
    Public Property sngLineDiscPerc() As Single Implements IMTWSLINRecord.sngLineDiscPerc
        Get
            Return _recordBuffer2.ReadSingle(140)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 140)
        End Set
    End Property
    Public Property sngOrdQty() As Single Implements IMTWSLINRecord.sngOrdQty
        Get
            Return _recordBuffer2.ReadSingle(144)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 144)
        End Set
    End Property
    Public Property DeliveredQuantity() As Single Implements IMTWSLINRecord.DeliveredQuantity
        Get
            Return _recordBuffer2.ReadSingle(148)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 148)
        End Set
    End Property
    Public Property sngNowQty() As Single Implements IMTWSLINRecord.sngNowQty
        Get
            Return _recordBuffer2.ReadSingle(152)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 152)
        End Set
    End Property
    Public Property sngBOQty() As Single Implements IMTWSLINRecord.sngBOQty
        Get
            Return _recordBuffer2.ReadSingle(156)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 156)
        End Set
    End Property
    Public Property cCostAmt() As Decimal Implements IMTWSLINRecord.cCostAmt
        Get
            Return _recordBuffer2.ReadDecimal(160)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 160)
        End Set
    End Property
    ''' <summary>
    ''' Eight bytes at 168 to 175; SetNetAmtKeyFromCurrent copies it into the first 8 bytes of the
    ''' index-2 key.
    ''' </summary>
    Public Property cNetAmt() As Decimal Implements IMTWSLINRecord.cNetAmt
        Get
            Return _recordBuffer2.ReadDecimal(168)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 168)
        End Set
    End Property
    Public Property VatAmount() As Decimal Implements IMTWSLINRecord.VatAmount
        Get
            Return _recordBuffer2.ReadDecimal(176)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 176)
        End Set
    End Property
    Public Property sngVatRate() As Single Implements IMTWSLINRecord.sngVatRate
        Get
            Return _recordBuffer2.ReadSingle(184)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 184)
        End Set
    End Property
    ''' <summary>
    ''' Int32 at 188 and Int16 at 192 to 193; bytes 194 and 195 carry no property before lOrdNum at
    ''' 196.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTWSLINRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(188)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 188)
        End Set
    End Property
    Public Property iBatchLine() As Short Implements IMTWSLINRecord.iBatchLine
        Get
            Return _recordBuffer2.ReadInt16(192)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 192)
        End Set
    End Property
    Public Property lOrdNum() As Integer Implements IMTWSLINRecord.lOrdNum
        Get
            Return _recordBuffer2.ReadInt32(196)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 196)
        End Set
    End Property
    Public Property iOrdLine() As Short Implements IMTWSLINRecord.iOrdLine
        Get
            Return _recordBuffer2.ReadInt16(200)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 200)
        End Set
    End Property
    ''' <summary>
    ''' Int16 at 202 to 203, after iOrdLine at 200 to 201; the string fields then run on without
    ''' gaps from 204 to 231.
    ''' </summary>
    Public Property iVATRate() As Short Implements IMTWSLINRecord.iVATRate
        Get
            Return _recordBuffer2.ReadInt16(202)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 202)
        End Set
    End Property
    ''' <summary>
    ''' Four characters at 204 to 207; the index-2 and index-3 keys take it as their last part.
    ''' </summary>
    Public Property PmsCode() As String Implements IMTWSLINRecord.PmsCode
        Get
            Return _recordBuffer2.ReadStringRaw(204, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 204, 4)
        End Set
    End Property
    Public Property sCommission() As String Implements IMTWSLINRecord.sCommission
        Get
            Return _recordBuffer2.ReadStringRaw(208, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 208, 1)
        End Set
    End Property
    Public Property GoodsMovementCode() As String Implements IMTWSLINRecord.GoodsMovementCode
        Get
            Return _recordBuffer2.ReadStringRaw(209, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 209, 8)
        End Set
    End Property
    Public Property ChangedBy() As String Implements IMTWSLINRecord.ChangedBy
        Get
            Return _recordBuffer2.ReadStringRaw(217, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 217, 3)
        End Set
    End Property
    ''' <summary>
    ''' Ten characters at 220 to 229; they form the first part of the 28-byte index-4 key.
    ''' </summary>
    Public Property sMarketCode() As String Implements IMTWSLINRecord.sMarketCode
        Get
            Return _recordBuffer2.ReadStringRaw(220, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 220, 10)
        End Set
    End Property
    Public Property sUserComplete() As String Implements IMTWSLINRecord.sUserComplete
        Get
            Return _recordBuffer2.ReadStringRaw(230, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 230, 1)
        End Set
    End Property
    Public Property sUpdatedStock() As String Implements IMTWSLINRecord.sUpdatedStock
        Get
            Return _recordBuffer2.ReadStringRaw(231, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 231, 1)
        End Set
    End Property
    ''' <summary>
    ''' Int32 at 232 to 235, after the one-character flags at 230 and 231.
    ''' </summary>
    Public Property dInvDate() As Integer Implements IMTWSLINRecord.dInvDate
        Get
            Return _recordBuffer2.ReadInt32(232)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 232)
        End Set
    End Property
    Public Property sGSType() As String Implements IMTWSLINRecord.sGSType
        Get
            Return _recordBuffer2.ReadStringRaw(236, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 236, 1)
        End Set
    End Property
    ''' <summary>
    ''' A new SalesLineRecord with its own 280-byte buffer, filled from this one through CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTWSLINRecord Implements IMTWSLINRecord.Clone
        Dim result As New SalesLineRecord
        result._recordBuffer2.CopyFrom(_recordBuffer2)
        Return result
    End Function

    Public Function RecordLength() As Integer Implements IMTWSLINRecord.RecSize
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class

''' <summary>
''' 1536-byte record whose mapped layout runs to the last byte: header fields at 0 to 291, a decimal
''' grid at 292 to 811, a Single grid at 812 to 1071, and sUnused at 1072 to 1535.
''' </summary>
Friend NotInheritable Class ResourceRecord
    Inherits RecordBase
    Implements IMTAPCRESRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126180), 1536)

    End Sub

    ''' <summary>
    ''' Int32 at 0 to 3; ResourceTable keys index 0 on it, and its constructors read it from the new
    ''' record to seed that key.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAPCRESRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    ''' <summary>
    ''' Twelve characters at 4 to 15, the same width ResourceTable writes for its index-1 key and
    ''' for the second part of the index-2 key.
    ''' </summary>
    Public Property sCode() As String Implements IMTAPCRESRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(4, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 12)
        End Set
    End Property
    Public Property sName() As String Implements IMTAPCRESRecord.sName
        Get
            Return _recordBuffer2.ReadStringRaw(16, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 40)
        End Set
    End Property
    Public Property sUnitOfMeasure() As String Implements IMTAPCRESRecord.sUnitOfMeasure
        Get
            Return _recordBuffer2.ReadStringRaw(56, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 56, 20)
        End Set
    End Property
    ''' <summary>
    ''' Decimal at 76 to 83, followed by the two Int32 identifiers at 84 and 88 that ResourceTable
    ''' uses for its index-2 and index-3 keys.
    ''' </summary>
    Public Property cRate() As Decimal Implements IMTAPCRESRecord.cRate
        Get
            Return _recordBuffer2.ReadDecimal(76)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 76)
        End Set
    End Property
    Public Property lResourceTypeID() As Integer Implements IMTAPCRESRecord.lResourceTypeID
        Get
            Return _recordBuffer2.ReadInt32(84)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 84)
        End Set
    End Property
    Public Property lCostCodeID() As Integer Implements IMTAPCRESRecord.lCostCodeID
        Get
            Return _recordBuffer2.ReadInt32(88)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 88)
        End Set
    End Property
    ''' <summary>
    ''' Two hundred characters from 92 to 291, ending exactly where the cAmt grid begins.
    ''' </summary>
    Public Property sNotes() As String Implements IMTAPCRESRecord.sNotes
        Get
            Return _recordBuffer2.ReadStringRaw(92, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 92, 200)
        End Set
    End Property
    ''' <summary>
    ''' Two-dimensional grid. x is passed with the bounds 0 and 4 and y with 1 and 13, giving 5 × 13
    ''' = 65 decimal slots of 8 bytes, or 520 bytes from 292 to 811. The argument 5 equals the
    ''' number of x values from 0 to 4. Both enum arguments are turned into integers with CInt
    ''' before being handed over.
    ''' </summary>
    Public Property cAmt(ByVal x As dranovanAccountingYear, ByVal y As dranovanAccountingPeriod) As Decimal Implements IMTAPCRESRecord.cAmt
        Get
            Return _recordBuffer2.ReadDecimalAt(292, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, _
                ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 292, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, _
                ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    ''' <summary>
    ''' Same 5 × 13 grid shape as cAmt but with 4-byte Singles: 65 × 4 = 260 bytes, from 812 to
    ''' 1071, where sUnused begins.
    ''' </summary>
    Public Property sngQty(ByVal x As dranovanAccountingYear, ByVal y As dranovanAccountingPeriod) As Single Implements IMTAPCRESRecord.sngQty
        Get
            Return _recordBuffer2.ReadSingleAt(812, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, _
               ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingleAt(Value, 812, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, _
                ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    ''' <summary>
    ''' Covers the remaining 464 bytes, so the mapped layout reaches the full record size (1072 +
    ''' 464 = 1536).
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPCRESRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(1072, 464)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1072, 464)
        End Set
    End Property

    ''' <summary>
    ''' A new ResourceRecord with its own 1536-byte buffer, filled from this one through CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTAPCRESRecord Implements IMTAPCRESRecord.Clone
        Dim result As New ResourceRecord
        result._recordBuffer2.CopyFrom(_recordBuffer2)
        Return result
    End Function

    Public Function RecordLength() As Integer Implements IMTAPCRESRecord.RecSize
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class

''' <summary>
''' Table over ResourceRecord rows with four indexes: unique id, code, resource type with code, and
''' cost code.
''' </summary>
Friend NotInheritable Class ResourceTable
    Inherits TableBase

    ''' <summary>
    ''' The record paired with RecordBuffer; only Initialise and UseRecord assign it, and both
    ''' reassign RecordBuffer alongside.
    ''' </summary>
    Private moRecord As ResourceRecord

    ''' <summary>
    ''' Builds the table without opening a file or setting a key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287126194)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Initialise creates the record and the 4-byte key buffer before OpenTable and
    ''' SetUniqueIdKeyFromCurrent run.
    ''' </summary>
    Public Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287126194)
        Initialise(sPath, btrOpen.Normal)
        OpenTable()
        SetUniqueIdKeyFromCurrent()
    End Sub

    Public Sub New(ByVal sPath As String, ByVal iOpen As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287126194)
        Initialise(sPath, iOpen)
        OpenTable()
        SetUniqueIdKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' A non-empty sFilePath replaces the default name, and an empty one keeps it. Nothing throws
    ''' on .Length.
    ''' </summary>
    Public Sub New(ByVal sPath As String, _
                   ByVal sFilePath As String, _
                   ByVal iOpen As btrOpen)
        ' file path override
        MyBase.New()
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287126194)
        End If
        Initialise(sPath, iOpen)
        OpenTable()
        SetUniqueIdKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' Returns the default looked-up name even when _fileName holds an override.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126194)
        End Get
    End Property

    ''' <summary>
    ''' The file is created before the second ResourceTable is constructed, because that constructor
    ''' opens it; CompactInto then copies into it, and its result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        ' Ensure current file is empty
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

        'Recreate
        CreateFile(ResourceStrings.Lookup(1287126147))

        'Copy
        Return CompactInto(Me, _
          New ResourceTable(GetFolderPath(), _
                            ResourceStrings.Lookup(1287126147), _
                            _openMode), _
          ResourceStrings.Lookup(1287126147))

    End Function

    ''' <summary>
    ''' KeyBuffer starts at 4 bytes, matching the index-0 unique id key. _keyPrefix is assigned
    ''' first, since the key buffer name is built from it.
    ''' </summary>
    Private Sub Initialise(ByVal path As String, _
                           ByVal iOpen As btrOpen)

        _keyPrefix = ResourceStrings.Lookup(1287126174)
        moRecord = New ResourceRecord
        RecordBuffer = moRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

        SetFolderPath(path)

        _openMode = iOpen

    End Sub

    ''' <summary>
    ''' Appends the separator if absent, picks the file name, reinitialises, opens with the
    ''' transaction id, and then seeds the index-0 key even if the open failed.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal sPath As String, _
                                       ByVal sFilePath As String, _
                                       ByVal iOpen As btrOpen, _
                                       ByVal transactionId As TransactionIds) As Boolean
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287126194)
        End If
        Initialise(sPath, iOpen)
        OpenForTransaction = OpenWithModeAndTransaction(iOpen, transactionId)
        SetUniqueIdKeyFromCurrent()
    End Function

    ''' <summary>
    ''' Index 0 is 4 bytes: the Int32 id at key offset 0.
    ''' </summary>
    Public Sub SetUniqueIdKey(ByVal iUniqueID As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(iUniqueID, 0)
    End Sub
    Public Sub FindUniqueId(ByVal iUniqueID As Integer)
        SetUniqueIdKey(iUniqueID)
    End Sub
    Public Sub SetUniqueIdKeyFromCurrent()
        SetUniqueIdKey(CurrentRecord().lUniqueID)
    End Sub
    ''' <summary>
    ''' Index 1 is 12 bytes: the code at the same 12-character width as sCode in the record.
    ''' </summary>
    Public Sub SetCodeKey(ByVal scode As String)
        SetIndex(1, 12)
        KeyBuffer.WriteStringRaw(scode, 0, 12)
    End Sub
    Public Sub FindCode(ByVal scode As String)
        SetCodeKey(scode)
    End Sub
    Public Sub SetCodeKeyFromCurrent()
        SetCodeKey(CurrentRecord().sCode)
    End Sub
    ''' <summary>
    ''' Index 2 is 16 bytes: the Int32 type id at 0 to 3, then the 12-character code at 4 to 15 (4 +
    ''' 12 = 16).
    ''' </summary>
    Public Sub SetResourceTypeCodeKey(ByVal lresourcetypeID As Integer, ByVal sCode As String)
        SetIndex(2, 16)
        KeyBuffer.WriteInt32(lresourcetypeID, 0)
        KeyBuffer.WriteStringRaw(sCode, 4, 12)
    End Sub
    Public Sub FindResourceTypeCode(ByVal lresourcetypeID As Integer, ByVal sCode As String)
        SetResourceTypeCodeKey(lresourcetypeID, sCode)
    End Sub
    Public Sub SetResourceTypeCodeKeyFromCurrent()
        SetResourceTypeCodeKey(CurrentRecord().lResourceTypeID, CurrentRecord().sCode)
    End Sub
    ''' <summary>
    ''' Index 3 keys on the 4-byte cost code id alone.
    ''' </summary>
    Public Sub SetCostCodeKey(ByVal lCostCodeID As Integer)
        SetIndex(3, 4)
        KeyBuffer.WriteInt32(lCostCodeID, 0)
    End Sub
    Public Sub FindCostCode(ByVal lCostCodeID As Integer)
        SetCostCodeKey(lCostCodeID)
    End Sub
    Public Sub SetCostCodeKeyFromCurrent()
        SetCostCodeKey(CurrentRecord().lCostCodeID)
    End Sub

    ''' <summary>
    ''' Returns the held record instance, so writes through the result change the table's current
    ''' record.
    ''' </summary>
    Public Function CurrentRecord() As IMTAPCRESRecord
        Return moRecord
    End Function
    ''' <summary>
    ''' Swaps in the caller's record and repoints RecordBuffer. Another IMTAPCRESRecord
    ''' implementation makes DirectCast throw, and Nothing fails on the buffer read.
    ''' </summary>
    Public Sub UseRecord(ByVal Value As IMTAPCRESRecord)
        moRecord = DirectCast(Value, ResourceRecord)
        RecordBuffer = moRecord._recordBuffer2
    End Sub
End Class

''' <summary>
''' Table over SalesLineRecord rows with five indexes, numbered 0 to 4, built from product,
''' customer, amount and market fields.
''' </summary>
Friend NotInheritable Class SalesLineTable
    Inherits TableBase

    ''' <summary>
    ''' The record paired with RecordBuffer; only Initialise and UseRecord reassign it, each
    ''' together with RecordBuffer.
    ''' </summary>
    Private moRecord As SalesLineRecord

    ''' <summary>
    ''' Builds the table without opening a file or setting a key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113724)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Initialise must precede OpenTable and SetPcatKeyFromCurrent, because it creates the record
    ''' and the 40-byte key buffer.
    ''' </summary>
    Public Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113724)
        Initialise(sPath, btrOpen.Normal)
        OpenTable()
        SetPcatKeyFromCurrent()
    End Sub
    Public Sub New(ByVal sPath As String, ByVal iOpen As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113724)
        Initialise(sPath, iOpen)
        OpenTable()
        SetPcatKeyFromCurrent()
    End Sub
    ''' <summary>
    ''' A non-empty sFilePath replaces the default name, and an empty one keeps it. Nothing throws
    ''' on .Length.
    ''' </summary>
    Public Sub New(ByVal sPath As String, _
                   ByVal sFilePath As String, _
                   ByVal iOpen As btrOpen)
        ' file path override
        MyBase.New()
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287113724)
        End If
        Initialise(sPath, iOpen)
        OpenTable()
        SetPcatKeyFromCurrent()
    End Sub

    ''' <summary>
    ''' Returns the default looked-up name whatever _fileName holds.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287113724)
        End Get
    End Property

    ''' <summary>
    ''' The new file must exist before the second SalesLineTable is built, because that constructor
    ''' opens it; CompactInto copies into it and gives the result.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        ' Ensure current file is empty
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

        CreateFile(ResourceStrings.Lookup(1287113676))

        Return CompactInto(Me, _
          New SalesLineTable(GetFolderPath(), _
                             ResourceStrings.Lookup(1287113676), _
                             _openMode), _
          ResourceStrings.Lookup(1287113676))

    End Function
    ''' <summary>
    ''' KeyBuffer starts at 40 bytes, matching the index-0 key of two 20-character parts. _keyPrefix
    ''' is set first, because the buffer name uses it.
    ''' </summary>
    Private Sub Initialise(ByVal path As String, _
                           ByVal iOpen As btrOpen)

        _keyPrefix = ResourceStrings.Lookup(1287113690)
        moRecord = New SalesLineRecord
        RecordBuffer = moRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 40)

        SetFolderPath(path)

        _openMode = iOpen

    End Sub

    ''' <summary>
    ''' Adds the separator if missing, chooses the file name, reinitialises, opens under the
    ''' transaction id, and seeds the index-0 key whatever the open returned.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal sPath As String, _
                                       ByVal sFilePath As String, _
                                       ByVal iOpen As btrOpen, _
                                       ByVal transactionId As TransactionIds) As Boolean
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sFilePath.Length > 0 Then
            _fileName = sFilePath
        Else
            _fileName = ResourceStrings.Lookup(1287113724)
        End If
        Initialise(sPath, iOpen)
        OpenForTransaction = OpenWithModeAndTransaction(iOpen, transactionId)
        SetPcatKeyFromCurrent()
    End Function

    ''' <summary>
    ''' Index 0 is 40 bytes: the category at 0 to 19 and the product code at 20 to 39, the same
    ''' order as ProductCategory and sPCode in the record.
    ''' </summary>
    Public Sub SetPcatKey(ByVal sPCat As String, _
                          ByVal sPCode As String)
        SetIndex(0, 40)
        KeyBuffer.WriteStringRaw(sPCat, 0, 20)
        KeyBuffer.WriteStringRaw(sPCode, 20, 20)
    End Sub
    Public Sub FindPcat(ByVal sPCat As String, _
                        ByVal sPCode As String)
        SetPcatKey(sPCat, sPCode)
    End Sub
    Public Sub SetPcatKeyFromCurrent()
        SetPcatKey(CurrentRecord().ProductCategory, CurrentRecord().sPCode)
    End Sub
    ''' <summary>
    ''' Index 1 is 50 bytes: ten characters at 0 to 9, twenty at 10 to 29 and twenty at 30 to 49 (10
    ''' + 20 + 20 = 50).
    ''' </summary>
    Public Sub SetCodePcatKey(ByVal sCode As String, _
                              ByVal sPCat As String, _
                              ByVal sPCode As String)
        SetIndex(1, 50)
        KeyBuffer.WriteStringRaw(sCode, 0, 10)
        KeyBuffer.WriteStringRaw(sPCat, 10, 20)
        KeyBuffer.WriteStringRaw(sPCode, 30, 20)
    End Sub
    Public Sub FindCodePcat(ByVal sCode As String, _
                            ByVal sPCat As String, _
                            ByVal sPCode As String)
        SetCodePcatKey(sCode, sPCat, sPCode)
    End Sub
    Public Sub SetCodePcatKeyFromCurrent()
        SetCodePcatKey(CurrentRecord().sCode, CurrentRecord().ProductCategory, CurrentRecord().sPCode)
    End Sub
    ''' <summary>
    ''' Index 2 is 22 bytes: the decimal in 8 bytes at 0 to 7, ten characters at 8 to 17 and four at
    ''' 18 to 21 (8 + 10 + 4 = 22).
    ''' </summary>
    Public Sub SetNetAmtKey(ByVal cNetAmt As Decimal, _
                            ByVal sCode As String, _
                            ByVal sPMS As String)
        SetIndex(2, 22)
        KeyBuffer.WriteDecimal(cNetAmt, 0)
        KeyBuffer.WriteStringRaw(sCode, 8, 10)
        KeyBuffer.WriteStringRaw(sPMS, 18, 4)
    End Sub
    Public Sub FindNetAmt(ByVal cNetAmt As Decimal, _
                          ByVal sCode As String, _
                          ByVal sPMS As String)
        SetNetAmtKey(cNetAmt, sCode, sPMS)
    End Sub
    ''' <summary>
    ''' The three parts are cNetAmt, sCode and PmsCode, read from moRecord at the time of the call.
    ''' </summary>
    Public Sub SetNetAmtKeyFromCurrent()
        SetNetAmtKey(CurrentRecord().cNetAmt, CurrentRecord().sCode, CurrentRecord().PmsCode)
    End Sub
    ''' <summary>
    ''' Index 3 is 14 bytes: ten characters at 0 to 9 and four at 10 to 13.
    ''' </summary>
    Public Sub SetCodePmsKey(ByVal sCode As String, _
                             ByVal sSlsp As String)
        SetIndex(3, 14)
        KeyBuffer.WriteStringRaw(sCode, 0, 10)
        KeyBuffer.WriteStringRaw(sSlsp, 10, 4)
    End Sub
    Public Sub FindCodePms(ByVal sCode As String, _
                           ByVal sSlsp As String)
        SetCodePmsKey(sCode, sSlsp)
    End Sub
    ''' <summary>
    ''' Here the four-character part is filled from PmsCode.
    ''' </summary>
    Public Sub SetCodePmsKeyFromCurrent()
        SetCodePmsKey(CurrentRecord().sCode, CurrentRecord().PmsCode)
    End Sub
    ''' <summary>
    ''' Index 4 is 28 bytes: two ten-character strings at 0 and 10, then Int32 values at 20 and 24
    ''' (10 + 10 + 4 + 4 = 28).
    ''' </summary>
    Public Sub SetMarketKey(ByVal sMarketCode As String, _
                            ByVal sCode As String, _
                            ByVal dBatchDate As Integer, _
                            ByVal lInvNum As Integer)
        SetIndex(4, 28)
        KeyBuffer.WriteStringRaw(sMarketCode, 0, 10)
        KeyBuffer.WriteStringRaw(sCode, 10, 10)
        KeyBuffer.WriteInt32(dBatchDate, 20)
        KeyBuffer.WriteInt32(lInvNum, 24)
    End Sub
    Public Sub FindMarket(ByVal sMarketCode As String, _
                          ByVal sCode As String, _
                          ByVal dBatchDate As Integer, _
                          ByVal lInvNum As Integer)
        SetMarketKey(sMarketCode, sCode, dBatchDate, lInvNum)
    End Sub
    Public Sub SetMarketKeyFromCurrent()
        SetMarketKey(CurrentRecord().sMarketCode, CurrentRecord().sCode, CurrentRecord().dBatchDate, CurrentRecord().lInvNum)
    End Sub

    ''' <summary>
    ''' Returns the held record instance, so writes through the result go into the table's current
    ''' record.
    ''' </summary>
    Public Function CurrentRecord() As IMTWSLINRecord
        Return moRecord
    End Function
    ''' <summary>
    ''' Swaps in the caller's record and repoints RecordBuffer. Another IMTWSLINRecord
    ''' implementation makes DirectCast throw, and Nothing fails on the buffer read.
    ''' </summary>
    Public Sub UseRecord(ByVal Value As IMTWSLINRecord)
        moRecord = DirectCast(Value, SalesLineRecord)
        RecordBuffer = moRecord._recordBuffer2
    End Sub
End Class
