' Wraps a set of fixed-layout tables, each made of a table class derived from TableBase and a
' record class derived from RecordBase whose properties read and write fixed byte offsets in one
' RecordBuffer. A table's Initialize creates its record, points the inherited RecordBuffer at that
' record's bytes, creates the key buffer and stores the folder and open mode. Constructors that
' take a folder then open the table and load the key for index 0 from the fresh record. Key
' writers pick an index with SetIndex and pack values into KeyBuffer at fixed offsets, and each
' comes in three forms: explicit values, a forwarding Value variant, and a FromRecord variant that
' reads the bound record. BindRecord swaps in another record instance and remounts its buffer, and
' ReIndex rebuilds a table by creating a new file and handing this instance and a second instance
' opened on that file to CompactInto.
#Region "Imports..."

#End Region

#Region "IMTANAM Control Class"
''' <summary>
''' Table over AccountRecord with ten indexes, numbered 0 to 9; all key writers share the one
''' KeyBuffer, so the writer called last decides both the active index and the key bytes.
''' </summary>
Friend NotInheritable Class LedgerCodeTable : Inherits TableBase

#Region "IMTANAM Data members"

    ' The Table Schema interface
    Private mobjRecord As AccountRecord

#End Region

#Region "IMTANAM Constructors and Initializer"

    ''' <summary>
    ''' Prepares the object without opening anything: Initialize gets an empty folder and normal
    ''' mode, and opening is left to the caller, for example through the OpenTable overload that
    ''' takes a folder and a transaction.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The same looked-up string is used for the default file name and for TableName, so an
        ' unnamed instance works on the table's standard file.
        Me._fileName = ResourceStrings.Lookup(1287119284)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Creates and opens the table in dataFolder with normal mode; the folder is passed on as
    ''' given, without the suffix that the OpenTable overload appends.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119284)

        Initialize(dataFolder, btrOpen.Normal)

        ' Initialize runs first so the folder, open mode, RecordBuffer and KeyBuffer are all set
        ' before the table is opened.
        OpenTable()
        ' Seeds the index 0 key from the freshly created record, so a new instance starts with
        ' index 0 active.
        WriteSlCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Like the folder-only constructor, but the caller's mode is stored in _openMode, which
    ''' ReIndex later reuses for the rebuilt copy.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119284)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteSlCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Opens a file under a caller-chosen name; an empty name falls back to the default name, and a
    ''' name of Nothing throws NullReferenceException at name.Length.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287119284)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteSlCodeFromRecord()
    End Sub

    ''' <summary>
    '''     A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287119284)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the table: a file is created under a second looked-up name, a new LedgerCodeTable
    ''' is opened on it in the same folder and mode, and CompactInto receives this instance as
    ''' source, the new one as target, and that name; its Boolean result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTANAM Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            ' Zap is called only when the current file name begins with the looked-up prefix;
            ' other names go straight to creating the target file.
            Me.Zap()
        End If

        ' CreateFile runs before the target is constructed, since that constructor calls OpenTable
        ' at once on the named file.
        CreateFile(ResourceStrings.Lookup(1287119239))
        ' GetFolderPath and _openMode come from this instance, so the target sits in the same
        ' folder and opens in the same mode.
        Return CompactInto(Me, New LedgerCodeTable(GetFolderPath(), ResourceStrings.Lookup(1287119239), _openMode), ResourceStrings.Lookup(1287119239))
    End Function

    ''' <summary>
    ''' Resets the per-table state: key prefix, a fresh record, the shared RecordBuffer, a KeyBuffer
    ''' named from the prefix plus "0", the folder and the open mode. A record installed earlier
    ''' through BindRecord is dropped whenever this runs, including when it is called from the
    ''' OpenTable overload.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287119252)

        ' A new AccountRecord replaces any previous one, so CurrentRecord returns this instance
        ' from now on.
        mobjRecord = New AccountRecord

        ' RecordBuffer and the record now refer to the same buffer object, so bytes written
        ' through the record's properties are the bytes RecordBuffer holds, and the other way
        ' round.
        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Reopens this instance on a given folder, file name, mode and transaction, and returns what
    ''' OpenWithModeAndTransaction returns.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' Appends a looked-up suffix to the folder unless it already ends with it, so a folder
        ' passed in twice is not extended twice; a folder of Nothing throws NullReferenceException
        ' here.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287119284)
        End If

        ' Initialize runs after the name is chosen and before opening; it also installs a fresh
        ' AccountRecord, so a record bound before this call is no longer used.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' The index 0 key is seeded from the fresh record whether or not the open succeeded; the
        ' open result is already held in the return value.
        WriteSlCodeFromRecord()
    End Function

#End Region

#Region "IMTANAM Indexes"

    ''' <summary>
    ''' Selects index 0, 10 bytes long, and writes the code into key bytes 0 to 9; WriteStringRaw
    ''' decides how a shorter or longer value fills those ten bytes.
    ''' </summary>
    Public Sub WriteSlCode(ByVal slCode As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(slCode, 0, 10)
    End Sub

    ''' <summary>
    ''' Forwards unchanged to WriteSlCode, so both forms give the same key.
    ''' </summary>
    Public Sub WriteSlCodeValue(ByVal slCode As String)
        WriteSlCode(slCode)
    End Sub

    ''' <summary>
    ''' Builds the index 0 key from whatever record is bound, the fresh one from Initialize or one
    ''' installed by BindRecord.
    ''' </summary>
    Public Sub WriteSlCodeFromRecord()
        WriteSlCode(CurrentRecord().sSLCode)
    End Sub

    ''' <summary>
    ''' Index 1 uses the same 10-byte layout as index 0, filled with the purchase code instead.
    ''' </summary>
    Public Sub WritePlCode(ByVal plCode As String)
        SetIndex(1, 10)
        KeyBuffer.WriteStringRaw(plCode, 0, 10)
    End Sub

    Public Sub WritePlCodeValue(ByVal plCode As String)
        WritePlCode(plCode)
    End Sub

    Public Sub WritePlCodeFromRecord()
        ' Reads sPLCode from the bound record.
        WritePlCode(CurrentRecord().sPLCode)
    End Sub

    ''' <summary>
    ''' Index 2 holds a single 10-byte string at offset 0.
    ''' </summary>
    Public Sub WriteSlPostCode(ByVal slPostCode As String)
        SetIndex(2, 10)
        KeyBuffer.WriteStringRaw(slPostCode, 0, 10)
    End Sub

    Public Sub WriteSlPostCodeValue(ByVal slPostCode As String)
        WriteSlPostCode(slPostCode)
    End Sub

    Public Sub WriteSlPostCodeFromRecord()
        ' Reads sSLPostCode from the bound record.
        WriteSlPostCode(CurrentRecord().sSLPostCode)
    End Sub

    ''' <summary>
    ''' Index 3 mirrors index 2 for the purchase-side value.
    ''' </summary>
    Public Sub WritePlPostCode(ByVal plPostCode As String)
        SetIndex(3, 10)
        KeyBuffer.WriteStringRaw(plPostCode, 0, 10)
    End Sub

    Public Sub WritePlPostCodeValue(ByVal plPostCode As String)
        WritePlPostCode(plPostCode)
    End Sub

    Public Sub WritePlPostCodeFromRecord()
        ' Reads sPLPostCode from the bound record.
        WritePlPostCode(CurrentRecord().sPLPostCode)
    End Sub

    ''' <summary>
    ''' Composite key for index 4, 20 bytes long: the category fills bytes 0 to 9 and the code bytes
    ''' 10 to 19. For example, ("RETAIL", "C001") puts RETAIL in the first slot and C001 from offset
    ''' 10.
    ''' </summary>
    Public Sub WriteSlCatAndCode(ByVal slCat As String, ByVal slCode As String)
        SetIndex(4, 20)
        KeyBuffer.WriteStringRaw(slCat, 0, 10)
        KeyBuffer.WriteStringRaw(slCode, 10, 10)
    End Sub

    Public Sub WriteSlCatAndCodeValue(ByVal slCat As String, ByVal slCode As String)
        WriteSlCatAndCode(slCat, slCode)
    End Sub

    Public Sub WriteSlCatAndCodeFromRecord()
        ' Both parts come from the bound record: SalesCategory for the first slot and sSLCode for
        ' the second.
        WriteSlCatAndCode(CurrentRecord().SalesCategory, CurrentRecord().sSLCode)
    End Sub

    ''' <summary>
    ''' Index 5 is 13 bytes: a 3-byte sales person slot at 0 and a 10-byte code at 3, so the code
    ''' starts right after the shorter first part. For example, ("AB", "C001") puts AB in bytes 0 to
    ''' 2 and C001 from byte 3.
    ''' </summary>
    Public Sub WriteSalesPersonAndCode(ByVal salesPerson As String, ByVal slCode As String)
        SetIndex(5, 13)
        KeyBuffer.WriteStringRaw(salesPerson, 0, 3)
        KeyBuffer.WriteStringRaw(slCode, 3, 10)
    End Sub

    Public Sub WriteSalesPersonAndCodeValue(ByVal salesPerson As String, ByVal slCode As String)
        WriteSalesPersonAndCode(salesPerson, slCode)
    End Sub

    Public Sub WriteSalesPersonAndCodeFromRecord()
        ' Takes sSalesPerson and sSLCode from the bound record.
        WriteSalesPersonAndCode(CurrentRecord().sSalesPerson, CurrentRecord().sSLCode)
    End Sub

    ''' <summary>
    ''' Index 6 is 20 bytes: market code in bytes 0 to 9, then the code in bytes 10 to 19.
    ''' </summary>
    Public Sub WriteMarketAndCode(ByVal marketCode As String, ByVal slCode As String)
        SetIndex(6, 20)
        KeyBuffer.WriteStringRaw(marketCode, 0, 10)
        KeyBuffer.WriteStringRaw(slCode, 10, 10)
    End Sub

    Public Sub WriteMarketAndCodeValue(ByVal marketCode As String, ByVal slCode As String)
        WriteMarketAndCode(marketCode, slCode)
    End Sub

    Public Sub WriteMarketAndCodeFromRecord()
        ' Takes sMarketCode and sSLCode from the bound record.
        WriteMarketAndCode(CurrentRecord().sMarketCode, CurrentRecord().sSLCode)
    End Sub

    ''' <summary>
    ''' Index 7 is 20 bytes: purchase category in bytes 0 to 9, purchase code in bytes 10 to 19.
    ''' </summary>
    Public Sub WritePlCatAndCode(ByVal plCat As String, ByVal plCode As String)
        SetIndex(7, 20)
        KeyBuffer.WriteStringRaw(plCat, 0, 10)
        KeyBuffer.WriteStringRaw(plCode, 10, 10)
    End Sub

    Public Sub WritePlCatAndCodeValue(ByVal plCat As String, ByVal plCode As String)
        WritePlCatAndCode(plCat, plCode)
    End Sub

    Public Sub WritePlCatAndCodeFromRecord()
        ' Takes PurchaseCategory and sPLCode from the bound record.
        WritePlCatAndCode(CurrentRecord().PurchaseCategory, CurrentRecord().sPLCode)
    End Sub

    ''' <summary>
    ''' Index 8 is a single 40-byte string, the longest key in this class.
    ''' </summary>
    Public Sub WriteName(ByVal name As String)
        SetIndex(8, 40)
        KeyBuffer.WriteStringRaw(name, 0, 40)
    End Sub

    Public Sub WriteNameValue(ByVal name As String)
        WriteName(name)
    End Sub

    Public Sub WriteNameFromRecord()
        WriteName(CurrentRecord().sName)
    End Sub

    ''' <summary>
    ''' Index 9 is a 4-byte integer key written with WriteInt32 at offset 0, unlike the string keys
    ''' of the other indexes.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal uniqueId As Integer)
        SetIndex(9, 4)
        KeyBuffer.WriteInt32(uniqueId, 0)
    End Sub

    Public Sub WriteUniqueIdValue(ByVal uniqueId As Integer)
        WriteUniqueId(uniqueId)
    End Sub

    Public Sub WriteUniqueIdFromRecord()
        ' Uses lUniqueID from the bound record.
        WriteUniqueId(CurrentRecord().lUniqueID)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound record itself, not a copy, typed as its interface; setting fields on it
    ''' changes the bytes in RecordBuffer, and a FromRecord writer can then build a key from those
    ''' values.
    ''' </summary>
    Public Function CurrentRecord() As IMTANAMRecord
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ''' <summary>
    ''' Installs another record; at run time it must be an AccountRecord, or CType throws
    ''' InvalidCastException, and Nothing fails once its buffer is read.
    ''' </summary>
    Public Sub BindRecord(ByVal value As IMTANAMRecord)
        ' Remounting RecordBuffer after the swap matters: otherwise the table would keep the
        ' previous record's buffer while CurrentRecord returned the new record.
        mobjRecord = CType(value, AccountRecord)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTW4PMT Record Class"
''' <summary>
''' 8-byte record of two Int32 values, pay batch at offset 0 and invoice batch at offset 4;
''' PaymentAllocationTable's only key uses the same pair in the same order.
''' </summary>
Friend NotInheritable Class PaymentAllocationRecord
    Inherits RecordBase
    Implements IMTW4PMTRecord

    Public Sub New()
        ' The buffer gets a looked-up name and a length of 8; both properties read and write
        ' inside those bytes.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287112847), 8)
    End Sub

    ''' <summary>
    ''' Bytes 0 to 3.
    ''' </summary>
    Public Property lPayBatch() As Integer Implements IMTW4PMTRecord.lPayBatch
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 4 to 7, directly after lPayBatch.
    ''' </summary>
    Public Property lInvBatch() As Integer Implements IMTW4PMTRecord.lInvBatch
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' The copy gets its own buffer from its constructor, and CopyFrom fills it from this one, so
    ''' later changes to the clone act on a separate buffer object.
    ''' </summary>
    Public Function Clone() As IMTW4PMTRecord Implements IMTW4PMTRecord.Clone
        Dim copy As New PaymentAllocationRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = copy
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "IMTALOOK Record Class"
''' <summary>
''' 152-byte record whose properties map a header of two Int16 values, two blocks of Int16 slots,
''' and a 3-character user code.
''' </summary>
Friend NotInheritable Class LookupRecord
    Inherits RecordBase
    Implements IMTALOOKPRecord

    Public Sub New()
        ' The length 152 covers every offset used below; bytes from 112 to 151 are not mapped by
        ' any property in this class.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120716), 152)
    End Sub

    ''' <summary>
    ''' Int16 at offset 0; it also forms the first part of LookupTable's key.
    ''' </summary>
    Public Property iIndex() As Short Implements IMTALOOKPRecord.iIndex
        Get
            Return _recordBuffer2.ReadInt16(0)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at offset 2, directly after iIndex.
    ''' </summary>
    Public Property iKey() As Short Implements IMTALOOKPRecord.iKey
        Get
            Return _recordBuffer2.ReadInt16(2)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 2)
        End Set
    End Property

    ''' <summary>
    ''' Indexed Int16 values starting at offset 4. The span from 4 to sUserCode at 56 is 52 bytes,
    ''' room for 26 two-byte values, which matches the 26 passed with the lower value 1. This
    ''' property implements no interface member, so it is reachable only through LookupRecord
    ''' itself.
    ''' </summary>
    Public Property iField(ByVal index As Integer) As Short
        Get
            Return _recordBuffer2.ReadShortField(4, index, ResourceStrings.Lookup(1287122163), 1, 26)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteShortField(value, 4, index, ResourceStrings.Lookup(1287122163), 1, 26)
        End Set
    End Property

    ''' <summary>
    ''' Three characters at offset 56; byte 59 lies between this field and iWidth at 60.
    ''' </summary>
    Public Property sUserCode() As String Implements IMTALOOKPRecord.sUserCode
        Get
            Return _recordBuffer2.ReadStringRaw(56, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 56, 3)
        End Set
    End Property

    ''' <summary>
    ''' A second indexed Int16 block with the same arguments as iField, starting at 60; 26 values
    ''' take it up to byte 111.
    ''' </summary>
    Public Property iWidth(ByVal index As Integer) As Short Implements IMTALOOKPRecord.iWidth
        Get
            Return _recordBuffer2.ReadShortField(60, index, ResourceStrings.Lookup(1287122163), 1, 26)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteShortField(value, 60, index, ResourceStrings.Lookup(1287122163), 1, 26)
        End Set
    End Property

    ''' <summary>
    ''' The clone has a separate buffer, filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTALOOKPRecord Implements IMTALOOKPRecord.Clone
        Dim copy As New LookupRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = copy
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "IMTANCAT Record Class"
''' <summary>
''' 874-byte record holding a parent code, report order, category code, description, a grid of
''' Decimal amounts and an Int32 count.
''' </summary>
Friend NotInheritable Class CategoryRecord
    Inherits RecordBase
    Implements IMTANCATRecord

    Public Sub New()
        ' The length 874 extends well past the last mapped field, lNLAccounts at 624 to 627.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119204), 874)
    End Sub

    ''' <summary>
    ''' Ten characters at offset 0; CategoryTable's index 1 puts this value first, ahead of the
    ''' category code.
    ''' </summary>
    Public Property sParent() As String Implements IMTANCATRecord.sParent
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 10)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at offset 10; bytes 12 and 13 are not mapped, and CategoryCode starts at 14.
    ''' </summary>
    Public Property iReportOrder() As Short Implements IMTANCATRecord.iReportOrder
        Get
            Return _recordBuffer2.ReadInt16(10)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 10)
        End Set
    End Property

    ''' <summary>
    ''' Ten characters at offset 14; it is the main key of CategoryTable and the second part of both
    ''' of its composite keys.
    ''' </summary>
    Public Property CategoryCode() As String Implements IMTANCATRecord.CategoryCode
        Get
            Return _recordBuffer2.ReadStringRaw(14, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 14, 10)
        End Set
    End Property

    ''' <summary>
    ''' Forty characters at offset 24, ending at 64 where the amount grid begins.
    ''' </summary>
    Public Property sDesc() As String Implements IMTANCATRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(24, 40)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 24, 40)
        End Set
    End Property

    ''' <summary>
    ''' Grid of Decimal values starting at offset 64, addressed by row and column. The arguments 0
    ''' and 4 go with the row and 1 and 14 with the column, and the block from 64 to lNLAccounts at
    ''' 624 spans 560 bytes, which is 5 × 14 cells of 8 bytes. That is the same width PaymentRecord
    ''' leaves between its two Decimal fields. This property implements no interface member.
    ''' </summary>
    Public Property cAmt(ByVal row As Integer, ByVal column As Integer) As Decimal
        Get
            Return _recordBuffer2.ReadDecimalAt(64, row, column, 5, ResourceStrings.Lookup(1287122163), 0, 4, ResourceStrings.Lookup(1287121948), 1, 14)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 64, row, column, 5, ResourceStrings.Lookup(1287122163), 0, 4, ResourceStrings.Lookup(1287121948), 1, 14)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at offset 624, right after the amount grid.
    ''' </summary>
    Public Property lNLAccounts() As Integer Implements IMTANCATRecord.lNLAccounts
        Get
            Return _recordBuffer2.ReadInt32(624)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 624)
        End Set
    End Property

    ''' <summary>
    ''' The clone has a separate buffer, filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTANCATRecord Implements IMTANCATRecord.Clone
        Dim copy As New CategoryRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = copy
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "IMTW1PMT Record Class"
''' <summary>
''' 33-byte record: two batch numbers, a date value, two one-character flags and two Decimal
''' amounts.
''' </summary>
Friend NotInheritable Class PaymentRecord
    Inherits RecordBase
    Implements IMTW1PMTRecord

    Public Sub New()
        ' The length 33 ends exactly after IrBalanceFlag at offset 32.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114355), 33)
    End Sub

    ''' <summary>
    ''' Int32 at offset 0; W1PaymentTable's index 0 key.
    ''' </summary>
    Public Property lPayBatch() As Integer Implements IMTW1PMTRecord.lPayBatch
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at offset 4; the date is stored as a plain integer, and its format is left to callers.
    ''' </summary>
    Public Property dPayDate() As Integer Implements IMTW1PMTRecord.dPayDate
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' One character at offset 8; bytes 9 to 11 are not mapped, and lInvBatch starts at 12.
    ''' </summary>
    Public Property sReconYN() As String Implements IMTW1PMTRecord.sReconYN
        Get
            Return _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 8, 1)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at offset 12; W1PaymentTable's index 1 key.
    ''' </summary>
    Public Property lInvBatch() As Integer Implements IMTW1PMTRecord.lInvBatch
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 12)
        End Set
    End Property

    ''' <summary>
    ''' Decimal read at offset 16; the next field starts at 24, so this value takes 8 bytes in the
    ''' buffer.
    ''' </summary>
    Public Property cAllocAmt() As Decimal Implements IMTW1PMTRecord.cAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(16)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Decimal at offset 24, occupying bytes 24 to 31.
    ''' </summary>
    Public Property cRemBal() As Decimal Implements IMTW1PMTRecord.cRemBal
        Get
            Return _recordBuffer2.ReadDecimal(24)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 24)
        End Set
    End Property

    ''' <summary>
    ''' One character at offset 32, the last byte of the record.
    ''' </summary>
    Public Property IrBalanceFlag() As String Implements IMTW1PMTRecord.IrBalanceFlag
        Get
            Return _recordBuffer2.ReadStringRaw(32, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 32, 1)
        End Set
    End Property

    ''' <summary>
    ''' The clone has a separate buffer, filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTW1PMTRecord Implements IMTW1PMTRecord.Clone
        Dim copy As New PaymentRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = copy
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "IMTALOOK Control Class"
''' <summary>
''' Table over LookupRecord with one 7-byte index made from two Int16 values and a 3-character user
''' code.
''' </summary>
Friend NotInheritable Class LookupTable : Inherits TableBase

#Region "IMTALOOK Data members"

    ' The Table Schema interface
    Private mobjRecord As LookupRecord

#End Region

#Region "IMTALOOK Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers with an empty folder and normal mode but opens nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120730)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens in dataFolder with normal mode, then seeds the index 0 key from the fresh record.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120730)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Loads the key from the new record's iIndex, iKey and sUserCode.
        WriteKeyAndUserCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Same as the folder-only constructor, with a caller-chosen mode kept in _openMode.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120730)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteKeyAndUserCodeFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name falls back to the default file name, and Nothing throws NullReferenceException
    ''' at name.Length.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287120730)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteKeyAndUserCodeFromRecord()
    End Sub

    ''' <summary>
    '''     A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287120730)
        End Get
    End Property

    ''' <summary>
    ''' Same rebuild sequence as the other tables, with LookupTable's own looked-up target name.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTALOOK Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            ' Zap is called only for file names starting with the looked-up prefix.
            Me.Zap()
        End If

        ' The file is created before the target instance below, whose constructor opens it at
        ' once.
        CreateFile(ResourceStrings.Lookup(1287120683))
        ' The target reuses this instance's folder and _openMode.
        Return CompactInto(Me, New LookupTable(GetFolderPath(), ResourceStrings.Lookup(1287120683), _openMode), ResourceStrings.Lookup(1287120683))
    End Function

    ''' <summary>
    ''' Installs a fresh LookupRecord and mounts its buffer, then creates a 7-byte KeyBuffer,
    ''' matching the single index's length.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287120646)

        mobjRecord = New LookupRecord

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 7)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder suffix, picks the file name, reinitializes and opens with the given
    ''' transaction; the open result is returned.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is appended only when missing.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287120730)
        End If

        ' Reinitializing here discards any record installed earlier with BindRecord.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' Seeds the key from the fresh record after the open attempt, whatever its result.
        WriteKeyAndUserCodeFromRecord()
    End Function

#End Region

#Region "IMTALOOK Indexes"

    ''' <summary>
    ''' Index 0 is 7 bytes: iIndex as Int16 at 0, iKey as Int16 at 2, and the user code in bytes 4
    ''' to 6. The key packs these tightly even though sUserCode sits at offset 56 in the record. For
    ''' example, (1, 5, "ABC") puts 1 in bytes 0 and 1, 5 in bytes 2 and 3, and ABC from byte 4.
    ''' </summary>
    Public Sub WriteKeyAndUserCode(ByVal index As Short, ByVal key As Short, ByVal userCode As String)
        SetIndex(0, 7)
        KeyBuffer.WriteInt16(index, 0)
        KeyBuffer.WriteInt16(key, 2)
        KeyBuffer.WriteStringRaw(userCode, 4, 3)
    End Sub

    ''' <summary>
    ''' Forwards unchanged to WriteKeyAndUserCode.
    ''' </summary>
    Public Sub WriteKeyAndUserCodeValue(ByVal index As Short, ByVal key As Short, ByVal userCode As String)
        WriteKeyAndUserCode(index, key, userCode)
    End Sub

    ''' <summary>
    ''' Reads all three key parts from the bound record.
    ''' </summary>
    Public Sub WriteKeyAndUserCodeFromRecord()
        WriteKeyAndUserCode(CurrentRecord().iIndex, CurrentRecord().iKey, CurrentRecord().sUserCode)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound LookupRecord itself, so field changes through it reach RecordBuffer.
    ''' </summary>
    Public Function CurrentRecord() As IMTALOOKPRecord
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ''' <summary>
    ''' The value must be a LookupRecord at run time, or CType throws InvalidCastException.
    ''' </summary>
    Public Sub BindRecord(ByVal value As IMTALOOKPRecord)
        ' After the swap, the following line points RecordBuffer at the new record's buffer so
        ' both refer to the same bytes.
        mobjRecord = CType(value, LookupRecord)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTW1PMT Control Class"
''' <summary>
''' Table over PaymentRecord with two 4-byte integer indexes; both keys are written at offset 0, so
''' switching index overwrites the same four key bytes.
''' </summary>
Friend NotInheritable Class W1PaymentTable : Inherits TableBase

#Region "IMTW1PMT Data members"

    ' The Table Schema interface
    Private mobjRecord As PaymentRecord

#End Region

#Region "IMTW1PMT Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers without opening the table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287114304)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens with normal mode in the given folder and seeds the pay batch key.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287114304)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Seeds index 0 from lPayBatch of the fresh record.
        WritePayBatchFromRecord()
    End Sub

    ''' <summary>
    ''' Opens with the caller's mode, which ReIndex later reuses.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287114304)

        Initialize(dataFolder, mode)

        OpenTable()
        WritePayBatchFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name uses the default file name, and Nothing throws NullReferenceException at
    ''' name.Length.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287114304)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WritePayBatchFromRecord()
    End Sub

    ''' <summary>
    ''' A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287114304)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds through CreateFile and CompactInto into a second W1PaymentTable; Zap runs first
    ''' only for names with the looked-up prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTW1PMT Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        ' Creating the file comes before the target constructor, which opens it immediately.
        CreateFile(ResourceStrings.Lookup(1287114320))
        Return CompactInto(Me, New W1PaymentTable(GetFolderPath(), ResourceStrings.Lookup(1287114320), _openMode), ResourceStrings.Lookup(1287114320))
    End Function

    ''' <summary>
    ''' Installs a fresh PaymentRecord, mounts its buffer and creates a 4-byte KeyBuffer, the length
    ''' both indexes use.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287114286)

        mobjRecord = New PaymentRecord

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder, chooses the file name, reinitializes and opens under the given
    ''' transaction, returning the open result.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is added only if the folder does not already end with it.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287114304)
        End If

        ' A record bound earlier is replaced here by a fresh PaymentRecord.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' The key is seeded after the open attempt, regardless of its result.
        WritePayBatchFromRecord()
    End Function

#End Region

#Region "IMTW1PMT Indexes"

    ''' <summary>
    ''' Index 0: the pay batch as an Int32 in key bytes 0 to 3.
    ''' </summary>
    Public Sub WritePayBatch(ByVal payBatch As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(payBatch, 0)
    End Sub

    Public Sub WritePayBatchValue(ByVal payBatch As Integer)
        WritePayBatch(payBatch)
    End Sub

    Public Sub WritePayBatchFromRecord()
        ' Reads lPayBatch, record offset 0.
        WritePayBatch(CurrentRecord().lPayBatch)
    End Sub

    ''' <summary>
    ''' Index 1 uses the same four key bytes, filled with the invoice batch.
    ''' </summary>
    Public Sub WriteInvBatch(ByVal invBatch As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(invBatch, 0)
    End Sub

    Public Sub WriteInvBatchValue(ByVal invBatch As Integer)
        WriteInvBatch(invBatch)
    End Sub

    Public Sub WriteInvBatchFromRecord()
        ' Reads lInvBatch, record offset 12.
        WriteInvBatch(CurrentRecord().lInvBatch)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound PaymentRecord itself, not a copy.
    ''' </summary>
    Public Function CurrentRecord() As IMTW1PMTRecord
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ''' <summary>
    ''' The value must be a PaymentRecord at run time, or CType throws InvalidCastException; the
    ''' buffer is then remounted so RecordBuffer follows the new record.
    ''' </summary>
    Public Sub BindRecord(ByVal value As IMTW1PMTRecord)
        mobjRecord = CType(value, PaymentRecord)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTW4PMT Control Class"
''' <summary>
''' Table over PaymentAllocationRecord with one 8-byte index of two Int32 values.
''' </summary>
Friend NotInheritable Class PaymentAllocationTable : Inherits TableBase

#Region "IMTW4PMT Data members"

    ' The Table Schema interface
    Private mobjRecord As PaymentAllocationRecord

#End Region

#Region "IMTW4PMT Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers without opening the table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287112860)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens with normal mode and seeds the batch pair key.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287112860)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Seeds the key from both batch fields of the fresh record.
        WriteBatchPairFromRecord()
    End Sub

    ''' <summary>
    ''' Opens with the caller's mode, which is stored for ReIndex.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287112860)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteBatchPairFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name falls back to the default file name.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287112860)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteBatchPairFromRecord()
    End Sub

    ''' <summary>
    ''' A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287112860)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds into a new file through CompactInto, with Zap first only for names starting with
    ''' the looked-up prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTW4PMT Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        ' The file exists before the target constructor opens it.
        CreateFile(ResourceStrings.Lookup(1287112812))
        Return CompactInto(Me, New PaymentAllocationTable(GetFolderPath(), ResourceStrings.Lookup(1287112812), _openMode), ResourceStrings.Lookup(1287112812))
    End Function

    ''' <summary>
    ''' Installs a fresh PaymentAllocationRecord, mounts its buffer and creates an 8-byte KeyBuffer.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287112826)

        mobjRecord = New PaymentAllocationRecord

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 8)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder, chooses the file name, reinitializes and opens under the transaction,
    ''' returning the result.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is appended only when missing.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287112860)
        End If

        ' Replaces any bound record with a fresh one before opening.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' Seeds the key after opening, whatever the open returned.
        WriteBatchPairFromRecord()
    End Function

#End Region

#Region "IMTW4PMT Indexes"

    ''' <summary>
    ''' Index 0 is 8 bytes: pay batch at 0 and invoice batch at 4, the same offsets as in the
    ''' record. For example, (100, 7) puts 100 in bytes 0 to 3 and 7 in bytes 4 to 7.
    ''' </summary>
    Public Sub WriteBatchPair(ByVal payBatch As Integer, ByVal invBatch As Integer)
        SetIndex(0, 8)
        KeyBuffer.WriteInt32(payBatch, 0)
        KeyBuffer.WriteInt32(invBatch, 4)
    End Sub

    ''' <summary>
    ''' Forwards unchanged to WriteBatchPair.
    ''' </summary>
    Public Sub WriteBatchPairValue(ByVal payBatch As Integer, ByVal invBatch As Integer)
        WriteBatchPair(payBatch, invBatch)
    End Sub

    Public Sub WriteBatchPairFromRecord()
        ' Reads both batch numbers from the bound record.
        WriteBatchPair(CurrentRecord().lPayBatch, CurrentRecord().lInvBatch)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound PaymentAllocationRecord itself.
    ''' </summary>
    Public Function CurrentRecord() As IMTW4PMTRecord
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ''' <summary>
    ''' The value must be a PaymentAllocationRecord at run time, or CType throws
    ''' InvalidCastException; the buffer is remounted next.
    ''' </summary>
    Public Sub BindRecord(ByVal value As IMTW4PMTRecord)
        mobjRecord = CType(value, PaymentAllocationRecord)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTANCAT Control Class"
''' <summary>
''' Table over CategoryRecord with three indexes: the category code alone, parent plus category, and
''' report order plus category.
''' </summary>
Friend NotInheritable Class CategoryTable : Inherits TableBase

#Region "IMTANCAT Data members"

    ' The Table Schema interface
    Private mobjRecord As CategoryRecord

#End Region

#Region "IMTANCAT Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers without opening the table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119221)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens with normal mode and seeds the category code key.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119221)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Seeds index 0 from CategoryCode of the fresh record.
        WriteCategoryCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Opens with the caller's mode, kept for ReIndex.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119221)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteCategoryCodeFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name falls back to the default file name, and Nothing throws NullReferenceException
    ''' at name.Length.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287119221)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteCategoryCodeFromRecord()
    End Sub

    ''' <summary>
    '''     A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287119221)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds into a new CategoryTable file through CompactInto, with Zap first only for names
    ''' starting with the looked-up prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTANCAT Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        ' The target file is created before its table object, whose constructor opens it.
        CreateFile(ResourceStrings.Lookup(1287119173))
        Return CompactInto(Me, New CategoryTable(GetFolderPath(), ResourceStrings.Lookup(1287119173), _openMode), ResourceStrings.Lookup(1287119173))
    End Function

    ''' <summary>
    ''' Installs a fresh CategoryRecord, mounts its buffer and creates a KeyBuffer with length 10.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287119187)

        mobjRecord = New CategoryRecord

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder, chooses the file name, reinitializes and opens under the transaction,
    ''' returning the result.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is added only when the folder lacks it.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287119221)
        End If

        ' Replaces any bound record with a fresh CategoryRecord.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' Seeds the category code key after the open attempt.
        WriteCategoryCodeFromRecord()
    End Function

#End Region

#Region "IMTANCAT Indexes"

    ''' <summary>
    ''' Index 0: the category code in key bytes 0 to 9.
    ''' </summary>
    Public Sub WriteCategoryCode(ByVal category As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(category, 0, 10)
    End Sub

    Public Sub WriteCategoryCodeValue(ByVal category As String)
        WriteCategoryCode(category)
    End Sub

    Public Sub WriteCategoryCodeFromRecord()
        WriteCategoryCode(CurrentRecord().CategoryCode)
    End Sub

    ''' <summary>
    ''' Index 1 is 20 bytes: the parent code in bytes 0 to 9 and the category in bytes 10 to 19. For
    ''' example, ("TOP", "SUB1") puts TOP first and SUB1 from offset 10.
    ''' </summary>
    Public Sub WriteParentAndCategory(ByVal parent As String, ByVal category As String)
        SetIndex(1, 20)
        KeyBuffer.WriteStringRaw(parent, 0, 10)
        KeyBuffer.WriteStringRaw(category, 10, 10)
    End Sub

    Public Sub WriteParentAndCategoryValue(ByVal parent As String, ByVal category As String)
        WriteParentAndCategory(parent, category)
    End Sub

    Public Sub WriteParentAndCategoryFromRecord()
        ' Takes sParent and CategoryCode from the bound record.
        WriteParentAndCategory(CurrentRecord().sParent, CurrentRecord().CategoryCode)
    End Sub

    ''' <summary>
    ''' Index 2 is 14 bytes: report order as Int16 at 0 and the category from byte 4. This follows
    ''' the record, where iReportOrder sits at 10 and CategoryCode at 14, also four bytes apart.
    ''' </summary>
    Public Sub WriteReportOrderAndCategory(ByVal reportOrder As Short, ByVal category As String)
        SetIndex(2, 14)
        KeyBuffer.WriteInt16(reportOrder, 0)
        KeyBuffer.WriteStringRaw(category, 4, 10)
    End Sub

    Public Sub WriteReportOrderAndCategoryValue(ByVal reportOrder As Short, ByVal category As String)
        WriteReportOrderAndCategory(reportOrder, category)
    End Sub

    Public Sub WriteReportOrderAndCategoryFromRecord()
        ' Takes iReportOrder and CategoryCode from the bound record.
        WriteReportOrderAndCategory(CurrentRecord().iReportOrder, CurrentRecord().CategoryCode)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound CategoryRecord itself, so changes through it reach RecordBuffer.
    ''' </summary>
    Public Function CurrentRecord() As IMTANCATRecord
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ''' <summary>
    ''' The value must be a CategoryRecord at run time, or CType throws InvalidCastException; the
    ''' buffer is remounted after the swap.
    ''' </summary>
    Public Sub BindRecord(ByVal value As IMTANCATRecord)
        mobjRecord = CType(value, CategoryRecord)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTANLDEP Control Class"
''' <summary>
''' Table over AnalysisDepartmentRecord with a single 3-character index.
''' </summary>
Friend NotInheritable Class DepartmentTable : Inherits TableBase

#Region "IMTANLDEP Data members"

    ' The Table Schema interface
    Private mobjRecord As AnalysisDepartmentRecord

#End Region

#Region "IMTANLDEP Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers without opening the table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119166)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens with normal mode and seeds the department key.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119166)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Seeds index 0 from sNLDept of the fresh record.
        WriteDeptCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Opens with the caller's mode, kept for ReIndex.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119166)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteDeptCodeFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name falls back to the default file name.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287119166)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteDeptCodeFromRecord()
    End Sub

    ''' <summary>
    ''' A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287119166)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds into a new DepartmentTable file via CompactInto; Zap runs first only for names with
    ''' the looked-up prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTANLDEP Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        ' The file is created before the target's constructor opens it.
        CreateFile(ResourceStrings.Lookup(1287119119))
        Return CompactInto(Me, New DepartmentTable(GetFolderPath(), ResourceStrings.Lookup(1287119119), _openMode), ResourceStrings.Lookup(1287119119))
    End Function

    ''' <summary>
    ''' Installs a fresh AnalysisDepartmentRecord, mounts its buffer and creates a 3-byte KeyBuffer.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287119130)

        mobjRecord = New AnalysisDepartmentRecord

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 3)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder, chooses the file name, reinitializes and opens under the transaction,
    ''' returning the result.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is appended only when missing.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287119166)
        End If

        ' Any earlier bound record is dropped here.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' Seeds the department key after the open attempt.
        WriteDeptCodeFromRecord()
    End Function

#End Region

#Region "IMTANLDEP Indexes"

    ''' <summary>
    ''' Index 0: the department code in key bytes 0 to 2.
    ''' </summary>
    Public Sub WriteDeptCode(ByVal nlDept As String)
        SetIndex(0, 3)
        KeyBuffer.WriteStringRaw(nlDept, 0, 3)
    End Sub

    Public Sub WriteDeptCodeValue(ByVal nlDept As String)
        WriteDeptCode(nlDept)
    End Sub

    Public Sub WriteDeptCodeFromRecord()
        ' Reads sNLDept from the bound record.
        WriteDeptCode(CurrentRecord().sNLDept)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound AnalysisDepartmentRecord itself.
    ''' </summary>
    Public Function CurrentRecord() As IMTANLDEPRecord
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ''' <summary>
    ''' The value must be an AnalysisDepartmentRecord at run time, or CType throws
    ''' InvalidCastException; the buffer is remounted next.
    ''' </summary>
    Public Sub BindRecord(ByVal value As IMTANLDEPRecord)
        mobjRecord = CType(value, AnalysisDepartmentRecord)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTW541 Control Class"
''' <summary>
''' Table over SalesOrderRecord2 with four indexes, all built around the order number; the KeyBuffer
''' is created with 24 bytes, the length of index 1, the longest.
''' </summary>
Friend NotInheritable Class OrderTable : Inherits TableBase

#Region "IMTW541 Data members"

    ' The Table Schema interface
    Private mobjRecord As SalesOrderRecord2

#End Region

#Region "IMTW541 Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers without opening the table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287112795)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens with normal mode and seeds the customer and order number key.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287112795)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Seeds index 0 from sCCode and lSONum of the fresh record.
        WriteCustomerCodeAndOrderNumberFromRecord()
    End Sub

    ''' <summary>
    ''' Opens with the caller's mode, kept for ReIndex.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287112795)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteCustomerCodeAndOrderNumberFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name falls back to the default file name.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287112795)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteCustomerCodeAndOrderNumberFromRecord()
    End Sub

    ''' <summary>
    ''' A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287112795)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds into a new OrderTable file via CompactInto; Zap runs first only for names starting
    ''' with the looked-up prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTW541 Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        ' The file is created before the target's constructor opens it.
        CreateFile(ResourceStrings.Lookup(1287112746))
        Return CompactInto(Me, New OrderTable(GetFolderPath(), ResourceStrings.Lookup(1287112746), _openMode), ResourceStrings.Lookup(1287112746))
    End Function

    ''' <summary>
    ''' Installs a fresh SalesOrderRecord2, mounts its buffer and creates the 24-byte KeyBuffer.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287112763)

        mobjRecord = New SalesOrderRecord2

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 24)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder, chooses the file name, reinitializes and opens under the transaction,
    ''' returning the result.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is added only when the folder lacks it.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287112795)
        End If

        ' Replaces any bound record with a fresh SalesOrderRecord2.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' Seeds index 0 after the open attempt.
        WriteCustomerCodeAndOrderNumberFromRecord()
    End Function

#End Region

#Region "IMTW541 Indexes"

    ''' <summary>
    ''' Index 0 is 16 bytes: a 12-byte customer code, then the order number as Int32 at 12. For
    ''' example, ("CUST1", 42) puts CUST1 in the first slot and 42 in bytes 12 to 15.
    ''' </summary>
    Public Sub WriteCustomerCodeAndOrderNumber(ByVal customerCode As String, ByVal orderNumber As Integer)
        SetIndex(0, 16)
        KeyBuffer.WriteStringRaw(customerCode, 0, 12)
        KeyBuffer.WriteInt32(orderNumber, 12)
    End Sub

    Public Sub WriteCustomerCodeAndOrderNumberValue(ByVal customerCode As String, ByVal orderNumber As Integer)
        WriteCustomerCodeAndOrderNumber(customerCode, orderNumber)
    End Sub

    Public Sub WriteCustomerCodeAndOrderNumberFromRecord()
        ' Takes sCCode and lSONum from the bound record.
        WriteCustomerCodeAndOrderNumber(CurrentRecord().sCCode, CurrentRecord().lSONum)
    End Sub

    ''' <summary>
    ''' Index 1 is 24 bytes: a 20-byte product code, then the order number as Int32 at 20.
    ''' </summary>
    Public Sub WriteProductCodeAndOrderNumber(ByVal productCode As String, ByVal orderNumber As Integer)
        SetIndex(1, 24)
        KeyBuffer.WriteStringRaw(productCode, 0, 20)
        KeyBuffer.WriteInt32(orderNumber, 20)
    End Sub

    Public Sub WriteProductCodeAndOrderNumberValue(ByVal productCode As String, ByVal orderNumber As Integer)
        WriteProductCodeAndOrderNumber(productCode, orderNumber)
    End Sub

    Public Sub WriteProductCodeAndOrderNumberFromRecord()
        ' Takes sPCode and lSONum from the bound record.
        WriteProductCodeAndOrderNumber(CurrentRecord().sPCode, CurrentRecord().lSONum)
    End Sub

    ''' <summary>
    ''' Index 2: the order number alone as an Int32 at offset 0.
    ''' </summary>
    Public Sub WriteOrderNumber(ByVal orderNumber As Integer)
        SetIndex(2, 4)
        KeyBuffer.WriteInt32(orderNumber, 0)
    End Sub

    Public Sub WriteOrderNumberValue(ByVal orderNumber As Integer)
        WriteOrderNumber(orderNumber)
    End Sub

    Public Sub WriteOrderNumberFromRecord()
        ' Reads lSONum from the bound record.
        WriteOrderNumber(CurrentRecord().lSONum)
    End Sub

    ''' <summary>
    ''' Index 3 is 8 bytes with the date first: the date at 0 and the order number at 4, in the same
    ''' order as the parameters.
    ''' </summary>
    Public Sub WriteOrderNumberAndDate(ByVal orderDate As Integer, ByVal orderNumber As Integer)
        SetIndex(3, 8)
        KeyBuffer.WriteInt32(orderDate, 0)
        KeyBuffer.WriteInt32(orderNumber, 4)
    End Sub

    Public Sub WriteOrderNumberAndDateValue(ByVal orderDate As Integer, ByVal orderNumber As Integer)
        WriteOrderNumberAndDate(orderDate, orderNumber)
    End Sub

    Public Sub WriteOrderNumberAndDateFromRecord()
        ' Takes dSODate and lSONum from the bound record.
        WriteOrderNumberAndDate(CurrentRecord().dSODate, CurrentRecord().lSONum)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound SalesOrderRecord2 itself.
    ''' </summary>
    Public Function CurrentRecord() As IMTW541Record
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ' Set the Current Record.
    Public Sub BindRecord(ByVal value As IMTW541Record)
        ' The value must be a SalesOrderRecord2 at run time, or CType throws InvalidCastException;
        ' the buffer is remounted after the swap.
        mobjRecord = CType(value, SalesOrderRecord2)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTW242 Control Class"
''' <summary>
''' Table over BatchRecord2 with one 20-byte index combining sales person, customer code and batch
''' date.
''' </summary>
Friend NotInheritable Class BatchTable : Inherits TableBase

#Region "IMTW242 Data members"

    ' The Table Schema interface
    Private mobjRecord As BatchRecord2

#End Region

#Region "IMTW242 Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers without opening the table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287114255)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens with normal mode and seeds the single key.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287114255)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Seeds index 0 from three fields of the fresh record.
        WriteSalesPersonCustomerAndBatchDateFromRecord()
    End Sub

    ''' <summary>
    ''' Opens with the caller's mode, kept for ReIndex.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287114255)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteSalesPersonCustomerAndBatchDateFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name falls back to the default file name.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287114255)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteSalesPersonCustomerAndBatchDateFromRecord()
    End Sub

    ''' <summary>
    '''     A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287114255)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds into a new BatchTable file via CompactInto; Zap runs first only for names with the
    ''' looked-up prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTW242 Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        ' The file is created before the target's constructor opens it.
        CreateFile(ResourceStrings.Lookup(1287114270))
        Return CompactInto(Me, New BatchTable(GetFolderPath(), ResourceStrings.Lookup(1287114270), _openMode), ResourceStrings.Lookup(1287114270))
    End Function

    ''' <summary>
    ''' Installs a fresh BatchRecord2, mounts its buffer and creates a 20-byte KeyBuffer, the
    ''' index's length.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287114735)

        mobjRecord = New BatchRecord2

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 20)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder, chooses the file name, reinitializes and opens under the transaction,
    ''' returning the result.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is appended only when missing.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287114255)
        End If

        ' Replaces any bound record with a fresh BatchRecord2.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' Seeds the key after the open attempt.
        WriteSalesPersonCustomerAndBatchDateFromRecord()
    End Function

#End Region

#Region "IMTW242 Indexes"

    ''' <summary>
    ''' Index 0 is 20 bytes: sales person in bytes 0 to 3, customer code in bytes 4 to 13, and the
    ''' batch date as Int32 at 16 rather than straight after the code at 14.
    ''' </summary>
    Public Sub WriteSalesPersonCustomerAndBatchDate(ByVal salesPerson As String, ByVal customerCode As String, ByVal batchDate As Integer)
        SetIndex(0, 20)
        KeyBuffer.WriteStringRaw(salesPerson, 0, 4)
        KeyBuffer.WriteStringRaw(customerCode, 4, 10)
        KeyBuffer.WriteInt32(batchDate, 16)
    End Sub

    Public Sub WriteSalesPersonCustomerAndBatchDateValue(ByVal salesPerson As String, ByVal customerCode As String, ByVal batchDate As Integer)
        WriteSalesPersonCustomerAndBatchDate(salesPerson, customerCode, batchDate)
    End Sub

    Public Sub WriteSalesPersonCustomerAndBatchDateFromRecord()
        ' The three parts come from record offsets 8, 12 and 4, so their order in the key differs
        ' from their order in the record.
        WriteSalesPersonCustomerAndBatchDate(CurrentRecord().SalesPersonCode, CurrentRecord().sCustCode, CurrentRecord().dBatchDate)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound BatchRecord2 itself.
    ''' </summary>
    Public Function CurrentRecord() As IMTW242Record
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ' Set the Current Record.
    Public Sub BindRecord(ByVal value As IMTW242Record)
        ' The value must be a BatchRecord2 at run time, or CType throws InvalidCastException; the
        ' buffer is remounted next.
        mobjRecord = CType(value, BatchRecord2)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTAMCOD Control Class"
''' <summary>
''' Table over MediaCodeRecord with three nested indexes: code, group plus code, and summary plus
''' group plus code.
''' </summary>
Friend NotInheritable Class CodeTable : Inherits TableBase

#Region "IMTAMCOD Data members"

    ' The Table Schema interface
    Private mobjRecord As MediaCodeRecord

#End Region

#Region "IMTAMCOD Constructors and Initializer"

    ''' <summary>
    ''' Prepares buffers without opening the table.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119077)

        Initialize(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens with normal mode and seeds the code key.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119077)

        Initialize(dataFolder, btrOpen.Normal)

        OpenTable()
        ' Seeds index 0 from sCode of the fresh record.
        WriteCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Opens with the caller's mode, kept for ReIndex.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal mode As btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287119077)

        Initialize(dataFolder, mode)

        OpenTable()
        WriteCodeFromRecord()
    End Sub

    ''' <summary>
    ''' An empty name falls back to the default file name.
    ''' </summary>
    Public Sub New(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen)
        MyBase.New()

        If (name.Length > 0) Then
            Me._fileName = name
        Else
            Me._fileName = ResourceStrings.Lookup(1287119077)
        End If

        Initialize(dataFolder, mode)

        OpenTable()
        WriteCodeFromRecord()
    End Sub

    ''' <summary>
    '''     A property specifying the low level Table Name for the current BTRIEVE Table
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            'Return the specific name of the table represented by the current class
            Return ResourceStrings.Lookup(1287119077)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds into a new CodeTable file via CompactInto; Zap runs first only for names starting
    ''' with the looked-up prefix.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Re-Index IMTAMCOD Table
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        ' The file is created before the target's constructor opens it.
        CreateFile(ResourceStrings.Lookup(1287119093))
        Return CompactInto(Me, New CodeTable(GetFolderPath(), ResourceStrings.Lookup(1287119093), _openMode), ResourceStrings.Lookup(1287119093))
    End Function

    ''' <summary>
    ''' Installs a fresh MediaCodeRecord, mounts its buffer and creates a KeyBuffer with length 10.
    ''' </summary>
    Private Sub Initialize(ByVal dataFolder As String, ByVal mode As btrOpen)
        ' Initialize Members and Structures
        _keyPrefix = ResourceStrings.Lookup(1287119043)

        mobjRecord = New MediaCodeRecord

        RecordBuffer = mobjRecord._recordBuffer2

        ' Key Definitions
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)

        ' Initialize DataFolder
        SetFolderPath(dataFolder)

        ' Default open mode
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Normalizes the folder, chooses the file name, reinitializes and opens under the transaction,
    ''' returning the result.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal dataFolder As String, ByVal name As String, ByVal mode As btrOpen, ByVal transaction As TransactionIds) As Boolean
        ' The suffix is added only when the folder lacks it.
        If Not dataFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            dataFolder = dataFolder & ResourceStrings.Lookup(1287122108)
        End If

        ' Record the current table name
        If (name.Length > 0) Then
            _fileName = name
        Else
            _fileName = ResourceStrings.Lookup(1287119077)
        End If

        ' Any record bound before this call is replaced here.
        Initialize(dataFolder, mode)

        ' Do the Standard Table setup
        OpenTable = OpenWithModeAndTransaction(mode, transaction)

        ' Seeds the code key after the open attempt.
        WriteCodeFromRecord()
    End Function

#End Region

#Region "IMTAMCOD Indexes"

    ''' <summary>
    ''' Index 0: the code alone in key bytes 0 to 9.
    ''' </summary>
    Public Sub WriteCode(ByVal code As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(code, 0, 10)
    End Sub

    Public Sub WriteCodeValue(ByVal code As String)
        WriteCode(code)
    End Sub

    Public Sub WriteCodeFromRecord()
        WriteCode(CurrentRecord().sCode)
    End Sub

    ''' <summary>
    ''' Index 1 is 20 bytes: group in bytes 0 to 9, then the code in bytes 10 to 19.
    ''' </summary>
    Public Sub WriteGroupAndCode(ByVal group As String, ByVal code As String)
        SetIndex(1, 20)
        KeyBuffer.WriteStringRaw(group, 0, 10)
        KeyBuffer.WriteStringRaw(code, 10, 10)
    End Sub

    Public Sub WriteGroupAndCodeValue(ByVal group As String, ByVal code As String)
        WriteGroupAndCode(group, code)
    End Sub

    Public Sub WriteGroupAndCodeFromRecord()
        ' Takes sGroup and sCode from the bound record.
        WriteGroupAndCode(CurrentRecord().sGroup, CurrentRecord().sCode)
    End Sub

    ''' <summary>
    ''' Index 2 is 30 bytes of three 10-byte slots: summary at 0, group at 10, code at 20. For
    ''' example, ("S1", "G1", "C1") puts S1, G1 and C1 at those three offsets.
    ''' </summary>
    Public Sub WriteSummaryGroupAndCode(ByVal summary As String, _
                                        ByVal group As String, _
                                        ByVal code As String)
        SetIndex(2, 30)
        KeyBuffer.WriteStringRaw(summary, 0, 10)
        KeyBuffer.WriteStringRaw(group, 10, 10)
        KeyBuffer.WriteStringRaw(code, 20, 10)
    End Sub

    Public Sub WriteSummaryGroupAndCodeValue(ByVal summary As String, _
                                             ByVal group As String, _
                                             ByVal code As String)
        WriteSummaryGroupAndCode(summary, group, code)
    End Sub

    Public Sub WriteSummaryGroupAndCodeFromRecord()
        ' Takes sSummary, sGroup and sCode from the bound record.
        WriteSummaryGroupAndCode(CurrentRecord().sSummary, _
                                 CurrentRecord().sGroup, _
                                 CurrentRecord().sCode)
    End Sub

#End Region

#Region "Table Interface"

    ''' <summary>
    ''' Returns the bound MediaCodeRecord itself.
    ''' </summary>
    Public Function CurrentRecord() As IMTAMCODRecord
        ' Get the current data record
        CurrentRecord = mobjRecord
    End Function

    ''' <summary>
    ''' The value must be a MediaCodeRecord at run time, or CType throws InvalidCastException; the
    ''' buffer is remounted after the swap.
    ''' </summary>
    Public Sub BindRecord(ByVal value As IMTAMCODRecord)
        mobjRecord = CType(value, MediaCodeRecord)
        ' Mount the buffer
        RecordBuffer = mobjRecord._recordBuffer2
    End Sub

#End Region

End Class
#End Region

#Region "IMTW242 Record Class"
''' <summary>
''' 22-byte record: batch number, batch date, a 4-character sales person code and a 10-character
''' customer code, with no unmapped bytes.
''' </summary>
Friend NotInheritable Class BatchRecord2
    Inherits RecordBase
    Implements IMTW242Record

    Public Sub New()
        ' The length 22 ends exactly after sCustCode at 12 to 21.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114303), 22)
    End Sub

    ''' <summary>
    ''' Int32 at offset 0; BatchTable's key does not include it.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTW242Record.lBatch
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at offset 4; BatchTable places it last in its key, at key offset 16.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTW242Record.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Four characters at offset 8; it fills the first slot of BatchTable's key.
    ''' </summary>
    Public Property SalesPersonCode() As String Implements IMTW242Record.SalesPersonCode
        Get
            Return _recordBuffer2.ReadStringRaw(8, 4)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 8, 4)
        End Set
    End Property

    ''' <summary>
    ''' Ten characters at offset 12, the last field of the record.
    ''' </summary>
    Public Property sCustCode() As String Implements IMTW242Record.sCustCode
        Get
            Return _recordBuffer2.ReadStringRaw(12, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 12, 10)
        End Set
    End Property

    ''' <summary>
    ''' The clone has a separate buffer, filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTW242Record Implements IMTW242Record.Clone
        Dim copy As New BatchRecord2
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = copy
    End Function

    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region
