' Defines five fixed-layout record types and keyed tables over four of them. Each record builds a
' RecordBuffer from a looked-up name and a byte size, then maps typed properties or Get/Set pairs
' to constant offsets; Clone or Copy makes a new record and fills its buffer with CopyFrom. Each
' table creates its record in _prOpen and points the inherited RecordBuffer at that record's
' buffer, so TableBase I/O goes through it. Keys are assembled in a separate KeyBuffer after
' SetIndex names the key number and byte length. Constructors that take a path, and
' OpenWithTransaction, open the file and then fill key 0 from the current record.
Option Strict Off
Option Explicit On

#Region "PRERecord"
''' <summary>
''' Layout with no gaps in 674 bytes: two 20-byte codes, an Int32 at 40, three 31-element arrays, a
''' Decimal and an Int16.
''' </summary>
Friend NotInheritable Class PeriodBudgetRecord
    Inherits RecordBase
    Implements IMTAPRSUMRecord

    '
    ' Product sales summary
    '
    Public Sub New()
        MyBase.New()

        ' The size checks out as 674 = 44 + 31*4 + 31*8 + 31*8 + 8 + 2, which is exactly where
        ' iWorkDays ends.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125228), 674)
    End Sub
    Public Property sCategory() As String Implements IMTAPRSUMRecord.sCategory       ' Industry/Category code
        Get

            ' sCategory spans 0 to 19 and sPCode spans 20 to 39. Both feed the table's keys with
            ' the same 20-byte width.
            sCategory = _recordBuffer2.ReadStringRaw(0, 20)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 20)
        End Set
    End Property
    Public Property sPCode() As String Implements IMTAPRSUMRecord.sPCode             ' Product code
        Get

            sPCode = _recordBuffer2.ReadStringRaw(20, 20)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 20)
        End Set
    End Property
    Public Property dPerStDate() As Integer Implements IMTAPRSUMRecord.dPerStDate    ' *** Start of the period ***
        Get

            ' This Int32 period start is part of all four keys in PeriodBudgetTable.
            dPerStDate = _recordBuffer2.ReadInt32(40)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 40)
        End Set
    End Property
    ''' <summary>
    ''' Indexed by x within the bounds 1 to 31 passed to the buffer. The area from 44 to 167 is 124
    ''' bytes, exactly 31 four-byte Singles. With no Implements clause, this property is reachable
    ''' only through the PeriodBudgetRecord type, not through the IMTAPRSUMRecord that the table's
    ''' CurrentRecord returns.
    ''' </summary>
    Public Property sngQty(ByVal x As Integer) As Single  ' Sold quantity
        Get

            ' The base offset 44, index x, a looked-up string and the bounds 1 and 31 all go to
            ' ReadSingleField, which resolves the element.
            sngQty = _recordBuffer2.ReadSingleField(44, x, ResourceStrings.Lookup(1287122163), 1, 31)

        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingleField(Value, 44, x, ResourceStrings.Lookup(1287122163), 1, 31)
        End Set
    End Property
    Public Property cSales(ByVal x As Integer) As Decimal Implements IMTAPRSUMRecord.cSales     'Sales value
        Get

            ' The sales area runs from 168 to 415. That is 248 bytes, or 31 eight-byte Decimals,
            ' the same width ReadDecimal uses for cBudget.
            cSales = _recordBuffer2.ReadDecimalField(168, x, ResourceStrings.Lookup(1287122163), 1, 31)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 168, x, ResourceStrings.Lookup(1287122163), 1, 31)
        End Set
    End Property
    Public Property cCosts(ByVal x As Integer) As Decimal Implements IMTAPRSUMRecord.cCosts    ' Cost of sales
        Get

            ' The cost area runs from 416 to 663 (another 31 * 8 bytes), so cBudget starts at 664.
            cCosts = _recordBuffer2.ReadDecimalField(416, x, ResourceStrings.Lookup(1287122163), 1, 31)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 416, x, ResourceStrings.Lookup(1287122163), 1, 31)
        End Set
    End Property

    '============================================================

    Public Property cBudget() As Decimal Implements IMTAPRSUMRecord.cBudget          ' Budget value
        Get

            cBudget = _recordBuffer2.ReadDecimal(664)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 664)
        End Set
    End Property
    Public Property iWorkDays() As Short Implements IMTAPRSUMRecord.iWorkDays        ' Number of working days in the period
        Get

            ' The Int16 at 672 fills the last two bytes of the 674-byte buffer.
            iWorkDays = _recordBuffer2.ReadInt16(672)

        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 672)
        End Set
    End Property

    '
    ' Duplicate current record
    '
    Public Function Clone() As IMTAPRSUMRecord Implements IMTAPRSUMRecord.Clone
        ' The new record gets its own buffer from the constructor. CopyFrom then fills it, so the
        ' clone is a distinct object that does not share a buffer with this one.
        Dim PrsR As New PeriodBudgetRecord

        PrsR._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = PrsR
    End Function
    Public Function GetLength() As Integer
        '**
        '**  returns record length
        '**
        GetLength = _recordBuffer2.ComputeChecksum()

    End Function

End Class
#End Region

#Region "IMTAPRSUMFile"
''' <summary>
''' Keyed table over PeriodBudgetRecord with four keys. Each key combines period start, product code
''' and, for two of them, category.
''' </summary>
Friend NotInheritable Class PeriodBudgetTable
    Inherits TableBase

    ''' <summary>
    ''' Record bound to the inherited RecordBuffer. It is replaced on each _prOpen and by
    ''' SetCurrentRecord.
    ''' </summary>
    Private prRecord As PeriodBudgetRecord

    Public Sub New()
        MyBase.New()

        ' The parameterless constructor only prepares name, record and key buffer with an empty
        ' folder. It neither opens the file nor fills a key.
        _fileName = ResourceStrings.Lookup(1287125242)
        _prOpen(String.Empty, btrOpen.Normal)

    End Sub
    Public Sub New(ByVal mPxPath As String)
        _fileName = ResourceStrings.Lookup(1287125242)
        _prOpen(mPxPath, btrOpen.Normal)
        ' After opening, key 0 is selected and filled from the new record's sPCode and dPerStDate.
        OpenTable()
        SetPeriodKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _fileName = ResourceStrings.Lookup(1287125242)
        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetPeriodKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen)
        ' A non-empty pOwner becomes the file name and an empty one falls back to the default. A
        ' Nothing pOwner throws on .Length.
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287125242)

        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetPeriodKeyFromRecord()

    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Reports the default name regardless of any pOwner override.
            TableName = ResourceStrings.Lookup(1287125242)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only for file names starting with the looked-up prefix. The target file is then
        ' created before its PeriodBudgetTable is constructed, because that constructor opens it.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287125195))
        ' The target shares this folder and open mode and uses the new name as its owner name.
        ' CompactInto's result is returned.
        ReIndex = CompactInto(Me, New PeriodBudgetTable(GetFolderPath(), ResourceStrings.Lookup(1287125195), _openMode), ResourceStrings.Lookup(1287125195))
    End Function

    Private Sub _prOpen(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        ' Each call starts a fresh PeriodBudgetRecord, dropping any record set earlier with
        ' SetCurrentRecord.
        _keyPrefix = ResourceStrings.Lookup(1287125158)
        prRecord = New PeriodBudgetRecord
        RecordBuffer = prRecord._recordBuffer2
        ' The initial 24 bytes equal key 0's width (20-byte code + 4-byte date). Keys 1 and 2 need
        ' 44 bytes, which relies on SetIndex receiving that length first.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 24)

        SetFolderPath(mPxPath)
        _openMode = mBtrOpen

    End Sub
    Friend Function OpenWithTransaction(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is added only if missing. The open result is returned, yet key 0 is filled
        ' afterwards in both the success and the failure case.
        If Not mPxPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then mPxPath = mPxPath & ResourceStrings.Lookup(1287122108)
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287125242)
        _prOpen(mPxPath, mBtrOpen)
        OpenWithTransaction = OpenWithModeAndTransaction(mBtrOpen, TrxID)
        SetPeriodKeyFromRecord()
    End Function
#Region "Key - PSK0"
    Public Sub SetPeriodKey(ByVal sPCode As String, ByVal dPerStDate As Integer)
        ' Key 0 layout: product code in bytes 0 to 19, period start in 20 to 23, with the code
        ' placed before the date.
        SetIndex(0, 24)
        ' Product code
        KeyBuffer.WriteStringRaw(sPCode, 0, 20)
        ' *** Start of the period ***
        KeyBuffer.WriteInt32(dPerStDate, 20)
    End Sub
    Public Sub SeekPeriodKey(ByVal sPCode As String, ByVal dPerStDate As Integer)
        ' Seek methods only build the key. The lookup itself is not done here.
        SetPeriodKey(sPCode, dPerStDate)
    End Sub
    Public Sub SetPeriodKeyFromRecord()
        SetPeriodKey(CurrentRecord().sPCode, CurrentRecord().dPerStDate)
    End Sub

#End Region
#Region "Key - PSK1"
    Public Sub SetCategoryPeriodKey(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer)
        ' Key 1 is 44 bytes: category 0 to 19, code 20 to 39, date 40 to 43.
        SetIndex(1, 44)
        ' Industry/Category code
        KeyBuffer.WriteStringRaw(sCategory, 0, 20)
        ' Product code
        KeyBuffer.WriteStringRaw(sPCode, 20, 20)
        ' *** Start of the period ***
        KeyBuffer.WriteInt32(dPerStDate, 40)
    End Sub
    Public Sub SeekCategoryPeriodKey(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer)
        SetCategoryPeriodKey(sCategory, sPCode, dPerStDate)
    End Sub
    Public Sub SetCategoryPeriodKeyFromRecord()
        SetCategoryPeriodKey(CurrentRecord().sCategory, CurrentRecord().sPCode, CurrentRecord().dPerStDate)
    End Sub

#End Region
#Region "Key - PSK2"
    Public Sub SetDatePeriodKey(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String)
        ' Key 2 holds the same three fields as key 1 in a different order: date 0 to 3, category 4
        ' to 23, code 24 to 43, still 44 bytes.
        SetIndex(2, 44)
        ' *** Start of the period ***
        KeyBuffer.WriteInt32(dPerStDate, 0)
        ' Industry/Category code
        KeyBuffer.WriteStringRaw(sCategory, 4, 20)
        ' Product code
        KeyBuffer.WriteStringRaw(sPCode, 24, 20)
    End Sub
    Public Sub SeekDatePeriodKey(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String)
        SetDatePeriodKey(dPerStDate, sCategory, sPCode)
    End Sub
    Public Sub SetDatePeriodKeyFromRecord()
        SetDatePeriodKey(CurrentRecord().dPerStDate, CurrentRecord().sCategory, CurrentRecord().sPCode)
    End Sub

#End Region
#Region "Key - PSK3"
    Public Sub SetStartDateKey(ByVal dPerStDate As Integer, ByVal sPCode As String)
        ' Key 3 reverses key 0: date in bytes 0 to 3 and code in 4 to 23, for a total of 24.
        SetIndex(3, 24)
        ' *** Start of the period ***
        KeyBuffer.WriteInt32(dPerStDate, 0)
        ' Product code
        KeyBuffer.WriteStringRaw(sPCode, 4, 20)
    End Sub
    Public Sub SeekStartDateKey(ByVal dPerStDate As Integer, ByVal sPCode As String)
        SetStartDateKey(dPerStDate, sPCode)
    End Sub
    Public Sub SetStartDateKeyFromRecord()
        SetStartDateKey(CurrentRecord().dPerStDate, CurrentRecord().sPCode)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTAPRSUMRecord
        ' Returns the live record as its interface, so edits through it change the buffer the
        ' table uses.
        CurrentRecord = prRecord
    End Function
    Public Sub SetCurrentRecord(ByVal Value As IMTAPRSUMRecord)
        ' CType throws InvalidCastException for any other IMTAPRSUMRecord implementation. A
        ' Nothing Value passes the cast and then throws on the next line after prRecord is already
        ' cleared.
        prRecord = CType(Value, PeriodBudgetRecord)
        RecordBuffer = prRecord._recordBuffer2
    End Sub

End Class
#End Region

#Region "MTAPRTOPRecord"
''' <summary>
''' 100-byte layout filled end to end: 20 + 4 + 8 + 4 + 8 + 56 bytes.
''' </summary>
Friend NotInheritable Class ProductYtdRecord
    Inherits RecordBase
    Implements IMTAPRTOPRecord

    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125172), 100)
    End Sub

    Public Property sPRCode() As String Implements IMTAPRTOPRecord.sPRCode   'Product code
        Get

            ' The 20-byte code at 0 is the whole of key 0 in ProductYtdTable.
            sPRCode = _recordBuffer2.ReadStringRaw(0, 20)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 20)
        End Set
    End Property
    Public Property sngYTDQty() As Single Implements IMTAPRTOPRecord.sngYTDQty                   ' YTD quantity
        Get

            ' The Single spans 20 to 23. The Decimal that follows takes 8 bytes, 24 to 31.
            sngYTDQty = _recordBuffer2.ReadSingle(20)

        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 20)
        End Set
    End Property
    Public Property cYTDValue() As Decimal Implements IMTAPRTOPRecord.cYTDValue                 ' YTD value
        Get

            cYTDValue = _recordBuffer2.ReadDecimal(24)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 24)
        End Set
    End Property
    Public Property sngLifetimeQty() As Single Implements IMTAPRTOPRecord.sngLifetimeQty       ' Lifetime quantity
        Get

            ' The lifetime Single at 32 and the Decimal at 36 to 43 repeat the quantity/value
            ' pair.
            sngLifetimeQty = _recordBuffer2.ReadSingle(32)

        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 32)
        End Set
    End Property
    Public Property cLifetimeValue() As Decimal Implements IMTAPRTOPRecord.cLifetimeValue     ' Lifetime value
        Get

            cLifetimeValue = _recordBuffer2.ReadDecimal(36)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 36)
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPRTOPRecord.sUnused                      ' Not used
        Get

            ' The trailing 56-byte string spans 44 to 99 and ends exactly at the buffer size.
            sUnused = _recordBuffer2.ReadStringRaw(44, 56)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 44, 56)
        End Set
    End Property
    '
    ' Duplicate current record
    '
    Public Function Clone() As IMTAPRTOPRecord Implements IMTAPRTOPRecord.Clone
        ' A new record with its own buffer, filled from this one through CopyFrom.
        Dim PrtR As New ProductYtdRecord

        PrtR._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = PrtR
    End Function
    Public Function GetLength() As Integer
        '**
        '**  returns record length
        '**
        GetLength = _recordBuffer2.ComputeChecksum()

    End Function

End Class
#End Region

#Region "IMTAPRTOPFile"
''' <summary>
''' Keyed table over ProductYtdRecord. There is one key per numeric total plus the product code key.
''' </summary>
Friend NotInheritable Class ProductYtdTable
    Inherits TableBase

    Private prRecord As ProductYtdRecord

    Public Sub New()
        MyBase.New()

        ' Without a path, nothing is opened and no key is filled. The caller must open the table
        ' before use.
        _fileName = ResourceStrings.Lookup(1287125122)
        _prOpen(String.Empty, btrOpen.Normal)

    End Sub
    Public Sub New(ByVal mPxPath As String)
        _fileName = ResourceStrings.Lookup(1287125122)
        _prOpen(mPxPath, btrOpen.Normal)
        ' Opens, then fills key 0 with the fresh record's product code.
        OpenTable()
        SetProductKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _fileName = ResourceStrings.Lookup(1287125122)
        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetProductKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen)
        ' A non-empty pOwner wins over the default name. An empty pOwner keeps the default, and
        ' Nothing throws on .Length.
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287125122)

        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetProductKeyFromRecord()

    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' The reported name stays the default even when pOwner set _fileName.
            TableName = ResourceStrings.Lookup(1287125122)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' The Zap step depends on the looked-up prefix. CreateFile runs before the target table's
        ' constructor opens that same file.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287125139))
        ' The target uses this folder and open mode with the new name as owner, and CompactInto
        ' decides the result.
        ReIndex = CompactInto(Me, New ProductYtdTable(GetFolderPath(), ResourceStrings.Lookup(1287125139), _openMode), ResourceStrings.Lookup(1287125139))
    End Function

    Private Sub _prOpen(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287125102)
        ' A new record for each open, so a record set earlier through SetCurrentRecord is
        ' discarded.
        prRecord = New ProductYtdRecord
        RecordBuffer = prRecord._recordBuffer2
        ' Starts at 20 bytes, key 0's width. Keys 1 to 4 use 4 or 8 bytes as set through SetIndex.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 20)

        SetFolderPath(mPxPath)
        _openMode = mBtrOpen

    End Sub
    Friend Function OpenWithTransaction(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended only when absent. Key 0 is filled after the open whatever its
        ' result.
        If Not mPxPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then mPxPath = mPxPath & ResourceStrings.Lookup(1287122108)
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287125122)
        _prOpen(mPxPath, mBtrOpen)
        OpenWithTransaction = OpenWithModeAndTransaction(mBtrOpen, TrxID)
        SetProductKeyFromRecord()
    End Function

#Region "Key - PROK0"
    Public Sub SetProductKey(ByVal sPRCode As String)
        ' Key 0 is the product code alone, written into 20 bytes.
        SetIndex(0, 20)
        ' Product code
        KeyBuffer.WriteStringRaw(sPRCode, 0, 20)
    End Sub
    Public Sub SeekProductKey(ByVal sPRCode As String)
        SetProductKey(sPRCode)
    End Sub
    Public Sub SetProductKeyFromRecord()
        SetProductKey(CurrentRecord().sPRCode)
    End Sub
#End Region
#Region "Key - PROK1"
    Public Sub SetYtdQtyKey(ByVal sngYTDQty As Single)
        ' Key 1 is the 4-byte Single YTD quantity.
        SetIndex(1, 4)
        ' YTD quantity
        KeyBuffer.WriteSingle(sngYTDQty, 0)
    End Sub
    Public Sub SeekYtdQtyKey(ByVal sngYTDQty As Single)
        SetYtdQtyKey(sngYTDQty)
    End Sub
    Public Sub SetYtdQtyKeyFromRecord()
        SetYtdQtyKey(CurrentRecord().sngYTDQty)
    End Sub

#End Region
#Region "Key - PROK2"
    Public Sub SetYtdValueKey(ByVal cYTDValue As Decimal)
        ' Key 2 is the 8-byte Decimal YTD value, the same width the record uses at offset 24.
        SetIndex(2, 8)
        ' YTD value
        KeyBuffer.WriteDecimal(cYTDValue, 0)
    End Sub
    Public Sub SeekYtdValueKey(ByVal cYTDValue As Decimal)
        SetYtdValueKey(cYTDValue)
    End Sub
    Public Sub SetYtdValueKeyFromRecord()
        SetYtdValueKey(CurrentRecord().cYTDValue)
    End Sub

#End Region
#Region "Key - PROK3"
    Public Sub SetLifetimeQtyKey(ByVal sngLifetimeQty As Single)
        ' Key 3 mirrors key 1 for the lifetime quantity: one 4-byte Single.
        SetIndex(3, 4)
        ' Lifetime quantity
        KeyBuffer.WriteSingle(sngLifetimeQty, 0)
    End Sub
    Public Sub SeekLifetimeQtyKey(ByVal sngLifetimeQty As Single)
        SetLifetimeQtyKey(sngLifetimeQty)
    End Sub
    Public Sub SetLifetimeQtyKeyFromRecord()
        SetLifetimeQtyKey(CurrentRecord().sngLifetimeQty)
    End Sub

#End Region
#Region "Key - PROK4"
    Public Sub SetLifetimeValueKey(ByVal cLifetimeValue As Decimal)
        ' Key 4 mirrors key 2 for the lifetime value: one 8-byte Decimal.
        SetIndex(4, 8)
        ' Lifetime value
        KeyBuffer.WriteDecimal(cLifetimeValue, 0)
    End Sub
    Public Sub SeekLifetimeValueKey(ByVal cLifetimeValue As Decimal)
        SetLifetimeValueKey(cLifetimeValue)
    End Sub
    Public Sub SetLifetimeValueKeyFromRecord()
        SetLifetimeValueKey(CurrentRecord().cLifetimeValue)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTAPRTOPRecord
        ' Returns the live record through its interface.
        CurrentRecord = prRecord
    End Function
    Public Sub SetCurrentRecord(ByVal Value As IMTAPRTOPRecord)
        ' Casting to the concrete type throws InvalidCastException for other implementations.
        ' Nothing throws on the following line.
        prRecord = CType(Value, ProductYtdRecord)
        RecordBuffer = prRecord._recordBuffer2
    End Sub

End Class
#End Region

#Region "MTAPTRNRecord"
''' <summary>
''' 580-byte layout whose properties address bytes 0 to 419.
''' </summary>
Friend NotInheritable Class TransactionRecord3
    Inherits RecordBase
    Implements IMTAPTRNRecord

    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125116), 580)
    End Sub

    Public Property lUniqueID() As Integer Implements IMTAPTRNRecord.lUniqueID                      ' Unique reference
        Get

            ' The Int32 at 0 is key 0 of TransactionTable4. lBatch at 4 and lResultCode at 8 make
            ' up keys 1 and 2.
            lUniqueID = _recordBuffer2.ReadInt32(0)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAPTRNRecord.lBatch                           ' Original reference
        Get

            lBatch = _recordBuffer2.ReadInt32(4)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    Public Property lResultCode() As Integer Implements IMTAPTRNRecord.lResultCode                  ' Result code (negative=error, positive=ok)
        Get

            lResultCode = _recordBuffer2.ReadInt32(8)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property
    Public Property sCardNo() As String Implements IMTAPTRNRecord.sCardNo
        Get

            ' sCardNo is only 4 bytes (12 to 15). sCardType follows at 16 for 20 bytes.
            sCardNo = _recordBuffer2.ReadStringRaw(12, 4)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 4)
        End Set
    End Property
    Public Property sCardType() As String Implements IMTAPTRNRecord.sCardType                      ' Credit card type
        Get

            sCardType = _recordBuffer2.ReadStringRaw(16, 20)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 20)
        End Set
    End Property

    Public Property sVendorTrxGUID() As String Implements IMTAPTRNRecord.sVendorTrxGUID
        Get

            ' The 40-byte GUID string spans 36 to 75, then sAuthCode spans 76 to 87.
            sVendorTrxGUID = _recordBuffer2.ReadStringRaw(36, 40)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 36, 40)
        End Set
    End Property
    Public Property sAuthCode() As String Implements IMTAPTRNRecord.sAuthCode
        Get

            sAuthCode = _recordBuffer2.ReadStringRaw(76, 12)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 76, 12)
        End Set
    End Property
    Public Property sStatus() As String Implements IMTAPTRNRecord.sStatus
        Get

            ' sStatus is the widest field, 240 bytes from 88 to 327.
            sStatus = _recordBuffer2.ReadStringRaw(88, 240)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 88, 240)
        End Set
    End Property
    Public Property dtTrxDateTime() As Double Implements IMTAPTRNRecord.dtTrxDateTime
        Get

            ' The Double at 328 to 335 is the date part of key 3.
            dtTrxDateTime = _recordBuffer2.ReadDouble(328)

        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 328)
        End Set
    End Property
    Public Property sWorkstationID() As String Implements IMTAPTRNRecord.sWorkstationID
        Get

            sWorkstationID = _recordBuffer2.ReadStringRaw(336, 40)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 336, 40)
        End Set
    End Property
    Public Property sUserCode() As String Implements IMTAPTRNRecord.sUserCode               ' Current user.
        Get

            ' A 4-byte user code at 376 to 379. It is the same width as the user part of key 3.
            sUserCode = _recordBuffer2.ReadStringRaw(376, 4)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 376, 4)
        End Set
    End Property
    Public Property sProtxTrxGUID() As String Implements IMTAPTRNRecord.sProtxTrxGUID
        Get

            ' The last addressed field spans 380 to 419.
            sProtxTrxGUID = _recordBuffer2.ReadStringRaw(380, 40)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 380, 40)
        End Set
    End Property

    '
    ' Duplicate current record
    '
    Public Function Clone() As IMTAPTRNRecord Implements IMTAPTRNRecord.Clone
        ' A distinct record with its own buffer, filled by CopyFrom.
        Dim PtrR As New TransactionRecord3

        PtrR._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = PtrR
    End Function

    Public Function GetLength() As Integer
        '**
        '**  returns record length
        '**
        GetLength = _recordBuffer2.ComputeChecksum()

    End Function

End Class
#End Region

#Region "IMTAPTRNFile"
''' <summary>
''' Keyed table over TransactionRecord3 with four keys built from id, batch, result code, user and
''' timestamp.
''' </summary>
Friend NotInheritable Class TransactionTable4
    Inherits TableBase

    ''' <summary>
    ''' Record whose buffer the inherited RecordBuffer uses. It is recreated by _prOpen and swapped
    ''' by SetCurrentRecord.
    ''' </summary>
    Private prRecord As TransactionRecord3

    Public Sub New()
        MyBase.New()

        ' Prepares the table without opening it or filling a key.
        _fileName = ResourceStrings.Lookup(1287125069)
        _prOpen(String.Empty, btrOpen.Normal)

    End Sub
    Public Sub New(ByVal mPxPath As String)
        _fileName = ResourceStrings.Lookup(1287125069)
        _prOpen(mPxPath, btrOpen.Normal)
        OpenTable()
        ' Opens, then fills key 0 from the new record's lUniqueID.
        SetUniqueIdKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _fileName = ResourceStrings.Lookup(1287125069)
        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetUniqueIdKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen)
        ' The owner name replaces the default only when non-empty. Nothing throws on .Length.
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287125069)

        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetUniqueIdKeyFromRecord()

    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name even under a pOwner override.
            TableName = ResourceStrings.Lookup(1287125069)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap only for names with the looked-up prefix. The target file is created before the
        ' constructor below opens it.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287125085))
        ' The target shares folder and open mode and takes the new name as owner. The result comes
        ' from CompactInto.
        ReIndex = CompactInto(Me, New TransactionTable4(GetFolderPath(), ResourceStrings.Lookup(1287125085), _openMode), ResourceStrings.Lookup(1287125085))
    End Function

    Private Sub _prOpen(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287125035)
        ' A fresh record for each open replaces any record set through SetCurrentRecord.
        prRecord = New TransactionRecord3
        RecordBuffer = prRecord._recordBuffer2
        ' Starts at 4 bytes, the width of keys 0 and 1. Keys 2 and 3 get 8 and 12 bytes through
        ' SetIndex.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

        SetFolderPath(mPxPath)
        _openMode = mBtrOpen

    End Sub
    Friend Function OpenWithTransaction(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' Adds the suffix only when missing. Key 0 is filled after the open whether or not it
        ' succeeded.
        If Not mPxPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then mPxPath = mPxPath & ResourceStrings.Lookup(1287122108)
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287125069)
        _prOpen(mPxPath, mBtrOpen)
        OpenWithTransaction = OpenWithModeAndTransaction(mBtrOpen, TrxID)
        SetUniqueIdKeyFromRecord()
    End Function

#Region "Key - PTRK0"
    Public Sub SetUniqueIdKey(ByVal lUniqueID As Integer)
        ' Key 0 is the 4-byte unique id.
        SetIndex(0, 4)
        ' Unique reference
        KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub
    Public Sub SeekUniqueIdKey(ByVal lUniqueID As Integer)
        SetUniqueIdKey(lUniqueID)
    End Sub
    Public Sub SetUniqueIdKeyFromRecord()
        SetUniqueIdKey(CurrentRecord().lUniqueID)
    End Sub

#End Region
#Region "Key - PTRK1"
    Public Sub SetBatchKey(ByVal lBatch As Integer)
        ' Key 1 is the 4-byte batch reference alone.
        SetIndex(1, 4)
        ' Original reference
        KeyBuffer.WriteInt32(lBatch, 0)
    End Sub
    Public Sub SeekBatchKey(ByVal lBatch As Integer)
        SetBatchKey(lBatch)
    End Sub
    Public Sub SetBatchKeyFromRecord()
        SetBatchKey(CurrentRecord().lBatch)
    End Sub

#End Region
#Region "Key - PTRK2"
    Public Sub SetResultBatchKey(ByVal lResultCode As Integer, ByVal lBatch As Integer)
        ' Key 2 is 8 bytes, result code first. For example, result -3 and batch 12 put -3 in bytes
        ' 0 to 3 and 12 in bytes 4 to 7.
        SetIndex(2, 8)
        ' Result code (negative=error, positive=ok)
        KeyBuffer.WriteInt32(lResultCode, 0)
        ' Original reference
        KeyBuffer.WriteInt32(lBatch, 4)
    End Sub
    Public Sub SeekResultBatchKey(ByVal lResultCode As Integer, ByVal lBatch As Integer)
        SetResultBatchKey(lResultCode, lBatch)
    End Sub
    Public Sub SetResultBatchKeyFromRecord()
        SetResultBatchKey(CurrentRecord().lResultCode, CurrentRecord().lBatch)
    End Sub

#End Region
#Region "Key - PTRK3"
    Public Sub SetUserDateKey(ByVal sUserCode As String, ByVal dtTrxDateTime As Double)
        ' Key 3 is 12 bytes: the 4-byte user code at 0 and the 8-byte Double timestamp at 4.
        SetIndex(3, 12)
        ' Current user
        KeyBuffer.WriteStringRaw(sUserCode, 0, 4)
        KeyBuffer.WriteDouble(dtTrxDateTime, 4)
    End Sub
    Public Sub SeekUserDateKey(ByVal sUserCode As String, ByVal dtTrxDateTime As Double)
        SetUserDateKey(sUserCode, dtTrxDateTime)
    End Sub
    Public Sub SetUserDateKeyFromRecord()
        SetUserDateKey(CurrentRecord().sUserCode, CurrentRecord().dtTrxDateTime)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTAPTRNRecord
        ' Returns the live record through its interface.
        CurrentRecord = prRecord
    End Function
    Public Sub SetCurrentRecord(ByVal Value As IMTAPTRNRecord)
        ' The cast throws InvalidCastException for other IMTAPTRNRecord types. Nothing fails on
        ' the next line.
        prRecord = CType(Value, TransactionRecord3)
        RecordBuffer = prRecord._recordBuffer2
    End Sub

End Class
#End Region

#Region "MTARADVRecord"
''' <summary>
''' 187-byte layout for which this file defines no table. The properties address bytes 0 to 134.
''' </summary>
Friend NotInheritable Class RemittanceAdviceRecord
    Inherits RecordBase
    Implements IMTARADVRecord

    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125048), 187)
    End Sub

    Public Property sCode() As String Implements IMTARADVRecord.sCode             ' Account reference
        Get

            sCode = _recordBuffer2.ReadStringRaw(0, 10)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
    Public Property sType() As String Implements IMTARADVRecord.sType             ' Transaction type
        Get

            ' sType is a single byte at 10. iLine is read at 14 and dRemDate at 16.
            sType = _recordBuffer2.ReadStringRaw(10, 1)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 1)
        End Set
    End Property
    Public Property iLine() As Short Implements IMTARADVRecord.iLine              ' Transaction line number
        Get

            iLine = _recordBuffer2.ReadInt16(14)

        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 14)
        End Set
    End Property
    Public Property dRemDate() As Integer Implements IMTARADVRecord.dRemDate      ' Remittance date
        Get

            dRemDate = _recordBuffer2.ReadInt32(16)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTARADVRecord.lBatch          ' Batch reference
        Get

            ' lBatch spans 20 to 23 and the 8-byte sInvNum spans 24 to 31, ahead of two Int32
            ' dates at 32 and 36.
            lBatch = _recordBuffer2.ReadInt32(20)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 20)
        End Set
    End Property
    Public Property sInvNum() As String Implements IMTARADVRecord.sInvNum         ' Invoice reference
        Get

            sInvNum = _recordBuffer2.ReadStringRaw(24, 8)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 24, 8)
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTARADVRecord.dInvDate      ' Invoice date
        Get

            dInvDate = _recordBuffer2.ReadInt32(32)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 32)
        End Set
    End Property
    Public Property dDiscDueDate() As Integer Implements IMTARADVRecord.dDiscDueDate   ' Original discount due date
        Get

            dDiscDueDate = _recordBuffer2.ReadInt32(36)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 36)
        End Set
    End Property
    Public Property cDiscAmt() As Decimal Implements IMTARADVRecord.cDiscAmt      ' Discount amount
        Get

            ' Six Decimals run from 40 in 8-byte steps: 40, 48, 56, 64, 72 and 80. They end at 87,
            ' so the Single VAT percent sits at 88.
            cDiscAmt = _recordBuffer2.ReadDecimal(40)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 40)
        End Set
    End Property
    Public Property cAllocDiscAmt() As Decimal Implements IMTARADVRecord.cAllocDiscAmt   ' Allocated discount amount
        Get

            cAllocDiscAmt = _recordBuffer2.ReadDecimal(48)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 48)
        End Set
    End Property
    Public Property cAllocCashAmt() As Decimal Implements IMTARADVRecord.cAllocCashAmt   ' Allocated cash amount
        Get

            cAllocCashAmt = _recordBuffer2.ReadDecimal(56)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 56)
        End Set
    End Property
    Public Property cRemBal() As Decimal Implements IMTARADVRecord.cRemBal               ' Remaining balance
        Get

            cRemBal = _recordBuffer2.ReadDecimal(64)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 64)
        End Set
    End Property
    Public Property cInvAmt() As Decimal Implements IMTARADVRecord.cInvAmt               ' Goods invoice amount
        Get

            cInvAmt = _recordBuffer2.ReadDecimal(72)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 72)
        End Set
    End Property
    Public Property cVATContent() As Decimal Implements IMTARADVRecord.cVATContent       ' VAT content
        Get

            cVATContent = _recordBuffer2.ReadDecimal(80)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 80)
        End Set
    End Property
    Public Property sngVATAppPerc() As Single Implements IMTARADVRecord.sngVATAppPerc   ' VAT percentage applied
        Get

            ' The Single spans 88 to 91, and the 25-byte description follows at 92 to 116.
            sngVATAppPerc = _recordBuffer2.ReadSingle(88)

        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 88)
        End Set
    End Property
    Public Property sDesc() As String Implements IMTARADVRecord.sDesc                ' Transaction description
        Get

            sDesc = _recordBuffer2.ReadStringRaw(92, 25)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 92, 25)
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTARADVRecord.sChgWho                ' Last changed by
        Get

            ' The 3-byte sChgWho spans 117 to 119, which puts dChgDate at 120 and cChqAmt at 124
            ' to 131.
            sChgWho = _recordBuffer2.ReadStringRaw(117, 3)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 117, 3)
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTARADVRecord.dChgDate         ' Last changed date
        Get

            dChgDate = _recordBuffer2.ReadInt32(120)

        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 120)
        End Set
    End Property
    Public Property cChqAmt() As Decimal Implements IMTARADVRecord.cChqAmt             ' Cheque amount
        Get

            cChqAmt = _recordBuffer2.ReadDecimal(124)

        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 124)
        End Set
    End Property
    Public Property sPrinted() As String Implements IMTARADVRecord.sPrinted                ' Printed
        Get

            ' sPrinted, sBACS and sDiscType are one-character strings at 132, 133 and 134.
            sPrinted = _recordBuffer2.ReadStringRaw(132, 1)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 132, 1)
        End Set
    End Property
    Public Property sBACS() As String Implements IMTARADVRecord.sBACS                ' BACS entry
        Get

            sBACS = _recordBuffer2.ReadStringRaw(133, 1)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 133, 1)
        End Set
    End Property
    Public Property sDiscType() As String Implements IMTARADVRecord.sDiscType            ' Discount type
        Get

            sDiscType = _recordBuffer2.ReadStringRaw(134, 1)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 134, 1)
        End Set
    End Property

    '
    ' Duplicate current record
    '
    Public Function Clone() As IMTARADVRecord Implements IMTARADVRecord.Clone
        ' A new record with its own buffer, filled through CopyFrom.
        Dim AdvR As New RemittanceAdviceRecord

        AdvR._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = AdvR
    End Function
    Public Function GetLength() As Integer
        '**
        '**  returns record length
        '**
        GetLength = _recordBuffer2.ComputeChecksum()

    End Function

End Class
#End Region

#Region "UPASystemRecord"
''' <summary>
''' 500-byte layout with an Int32 id at 0, a 40-byte name at 4 to 43 and a 256-byte description at
''' 44 to 299.
''' </summary>
Friend NotInheritable Class LookupRecord2
    Inherits RecordBase

    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123807), 500)
    End Sub

    Public Function GetId() As Integer

        GetId = _recordBuffer2.ReadInt32(0)

    End Function
    Public Sub SetId(ByVal Data As Integer)

        _recordBuffer2.WriteInt32(Data, 0)

    End Sub

    Public Function GetName() As String

        ' The 40-byte name is the same width as key 1 in LookupTable2.
        GetName = _recordBuffer2.ReadStringRaw(4, 40)

    End Function
    Public Sub SetName(ByVal Data As String)

        _recordBuffer2.WriteStringRaw(Data, 4, 40)

    End Sub
    Public Function GetDescription() As String

        GetDescription = _recordBuffer2.ReadStringRaw(44, 256)

    End Function
    Public Sub SetDescription(ByVal Data As String)

        _recordBuffer2.WriteStringRaw(Data, 44, 256)

    End Sub

    '
    ' Duplicate current record
    '
    Public Function Copy() As LookupRecord2
        ' A distinct LookupRecord2 whose buffer is filled from this one through CopyFrom.
        Dim AdvR As New LookupRecord2

        AdvR._recordBuffer2.CopyFrom(_recordBuffer2)
        Copy = AdvR
    End Function

#Region "Trace Information"
    Public Function GetLength() As Integer
        '**
        '  returns record length
        '**
        GetLength = _recordBuffer2.ComputeChecksum()

    End Function
#End Region
End Class
#End Region

#Region "IUPASystemFile"
''' <summary>
''' Keyed table over LookupRecord2 with an id key and a name key.
''' </summary>
Friend NotInheritable Class LookupTable2
    Inherits TableBase

    Private prRecord As LookupRecord2

    Public Sub New()
        MyBase.New()

        ' Prepares name, record and key buffer only. The table is not opened and no key is filled.
        _fileName = ResourceStrings.Lookup(1287123759)
        _prOpen(String.Empty, btrOpen.Normal)

    End Sub
    Public Sub New(ByVal mPxPath As String)
        _fileName = ResourceStrings.Lookup(1287123759)
        _prOpen(mPxPath, btrOpen.Normal)
        OpenTable()
        ' Opens, then fills key 0 from the new record's id.
        SetIdKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _fileName = ResourceStrings.Lookup(1287123759)
        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetIdKeyFromRecord()

    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen)
        ' The non-empty pOwner wins and an empty one keeps the default. Nothing throws on .Length.
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287123759)

        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetIdKeyFromRecord()

    End Sub
#Region "File Management"

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name regardless of pOwner.
            TableName = ResourceStrings.Lookup(1287123759)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap only for names with the looked-up prefix. CreateFile precedes the target constructor
        ' because that constructor opens the file.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287123774))
        ' The target takes this folder, the open mode and the new name as owner. CompactInto's
        ' result is returned.
        ReIndex = CompactInto(Me, New LookupTable2(GetFolderPath(), ResourceStrings.Lookup(1287123774), _openMode), ResourceStrings.Lookup(1287123774))
    End Function

    Private Sub _prOpen(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287123727)
        ' Each open starts from a new LookupRecord2, discarding any record set with
        ' SetCurrentRecord.
        prRecord = New LookupRecord2
        RecordBuffer = prRecord._recordBuffer2
        ' Starts at 4 bytes for the id key. The 40-byte name key relies on SetIndex(1, 40).
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

        SetFolderPath(mPxPath)
        _openMode = mBtrOpen

    End Sub
    Friend Function OpenWithTransaction(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended only if missing. Key 0 is filled after the open regardless of its
        ' result.
        If Not mPxPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then mPxPath = mPxPath & ResourceStrings.Lookup(1287122108)
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287123759)
        _prOpen(mPxPath, mBtrOpen)
        OpenWithTransaction = OpenWithModeAndTransaction(mBtrOpen, TrxID)
        SetIdKeyFromRecord()
    End Function
#End Region
#Region "Key - PSK0"
    Public Sub SetIdKey(ByVal lValue As Integer)
        ' Key 0 is the 4-byte Int32 id read from offset 0 of the record.
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lValue, 0)
    End Sub
    Public Sub SeekIdKey(ByVal lValue As Integer)
        SetIdKey(lValue)
    End Sub
    Public Sub SetIdKeyFromRecord()
        SetIdKey(CurrentRecord().GetId())
    End Sub

#End Region
#Region "Key - PSK1"
    Public Sub SetNameKey(ByVal sValue As String)
        ' Key 1 is the name in 40 bytes, matching the record's name field.
        SetIndex(1, 40)
        KeyBuffer.WriteStringRaw(sValue, 0, 40)
    End Sub
    Public Sub SeekNameKey(ByVal sValue As String)
        SetNameKey(sValue)
    End Sub
    Public Sub SetNameKeyFromRecord()
        SetNameKey(CurrentRecord().GetName())
    End Sub

#End Region

    Public Function CurrentRecord() As LookupRecord2
        ' Returns the live record, so its setters write into the buffer the table uses.
        CurrentRecord = prRecord
    End Function
    Public Sub SetCurrentRecord(ByVal Value As LookupRecord2)
        ' Keeps base-class I/O on the new record. A Nothing Value throws here after prRecord has
        ' already changed.
        prRecord = Value
        RecordBuffer = prRecord._recordBuffer2
    End Sub

End Class
#End Region
