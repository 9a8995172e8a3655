''' <summary>
''' Lays out a 3800-byte fixed-asset master record as typed properties over a RecordBuffer and wraps
''' it in a table with five keys. AssetMasterRecord reads and writes each field at a fixed byte
''' offset. AssetMasterTable keeps one current record and assigns its buffer to RecordBuffer for
''' TableBase. Key writers select an index with SetIndex and write the key value into KeyBuffer,
''' from an argument or from the matching field of the current record. Constructors that take a file
''' name open the table and prime key 0 from the fresh record, with InitTable before OpenTable.
''' </summary>
Friend NotInheritable Class AssetMasterRecord
    Inherits RecordBase
    Implements DalleNex.IMTAFADSPRecord

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' The mapped fields stop at byte 759, where lInitialDepreciationPoint occupies 756–759. Bytes
    ''' 760–3799 have no property here.
    ''' </summary>
    Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121828), 3800)
    End Sub
#End Region

#Region " Public Properties................................................."
    Public Property lUniqueID() As Integer Implements DalleNex.IMTAFADSPRecord.lUniqueID
        Get
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    ''' <summary>
    ''' 12-byte code slot at 4–15. Key 1 in AssetMasterTable has the same 12-byte width, so
    ''' WriteRecordCode takes this field whole.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAFADSPRecord.sCode
        Get
            sCode = _recordBuffer2.ReadStringRaw(4, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 12)
        End Set
    End Property
    Public Property sName() As String Implements DalleNex.IMTAFADSPRecord.sName
        Get
            sName = _recordBuffer2.ReadStringRaw(16, 32)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 32)
        End Set
    End Property
    ''' <summary>
    ''' 200-byte description at 48–247. It is the largest text field apart from the image path.
    ''' </summary>
    Public Property sDescription() As String Implements DalleNex.IMTAFADSPRecord.sDescription
        Get
            sDescription = _recordBuffer2.ReadStringRaw(48, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 48, 200)
        End Set
    End Property
    Public Property lAssetCategory() As Integer Implements DalleNex.IMTAFADSPRecord.lAssetCategory
        Get
            lAssetCategory = _recordBuffer2.ReadInt32(248)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 248)
        End Set
    End Property
    ''' <summary>
    ''' Dates are stored as Int32 values, four bytes each from 252 to 271. Nothing here converts
    ''' them to Date.
    ''' </summary>
    Public Property dDateAcquired() As Integer Implements DalleNex.IMTAFADSPRecord.dDateAcquired
        Get
            dDateAcquired = _recordBuffer2.ReadInt32(252)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 252)
        End Set
    End Property
    Public Property dDateDisposed() As Integer Implements DalleNex.IMTAFADSPRecord.dDateDisposed
        Get
            dDateDisposed = _recordBuffer2.ReadInt32(256)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 256)
        End Set
    End Property
    Public Property dDateNextDeprec() As Integer Implements DalleNex.IMTAFADSPRecord.dDateNextDeprec
        Get
            dDateNextDeprec = _recordBuffer2.ReadInt32(260)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 260)
        End Set
    End Property
    Public Property dDateWarrantyExp() As Integer Implements DalleNex.IMTAFADSPRecord.dDateWarrantyExp
        Get
            dDateWarrantyExp = _recordBuffer2.ReadInt32(264)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 264)
        End Set
    End Property
    Public Property dDateInsuranceRenewal() As Integer Implements DalleNex.IMTAFADSPRecord.dDateInsuranceRenewal
        Get
            dDateInsuranceRenewal = _recordBuffer2.ReadInt32(268)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 268)
        End Set
    End Property
    Public Property sWarrantyStatus() As String Implements DalleNex.IMTAFADSPRecord.sWarrantyStatus
        Get
            sWarrantyStatus = _recordBuffer2.ReadStringRaw(272, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 272, 4)
        End Set
    End Property
    ''' <summary>
    ''' Decimal fields take 8 bytes, as the offsets show: the cost price starts at 276 and the
    ''' supplier code at 284.
    ''' </summary>
    Public Property cCostPrice() As Decimal Implements DalleNex.IMTAFADSPRecord.cCostPrice
        Get
            cCostPrice = _recordBuffer2.ReadDecimal(276)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 276)
        End Set
    End Property
    Public Property sSupplierCode() As String Implements DalleNex.IMTAFADSPRecord.sSupplierCode
        Get
            sSupplierCode = _recordBuffer2.ReadStringRaw(284, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 284, 12)
        End Set
    End Property
    Public Property lPurchaseBatch() As Integer Implements DalleNex.IMTAFADSPRecord.lPurchaseBatch
        Get
            lPurchaseBatch = _recordBuffer2.ReadInt32(296)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 296)
        End Set
    End Property
    ''' <summary>
    ''' The disposal and value figures are consecutive 8-byte decimals at 300, 308, 316, 324 and
    ''' 332, ending at byte 339.
    ''' </summary>
    Public Property cEstDisposalValue() As Decimal Implements DalleNex.IMTAFADSPRecord.cEstDisposalValue
        Get
            cEstDisposalValue = _recordBuffer2.ReadDecimal(300)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 300)
        End Set
    End Property
    Public Property cActualDisposalValue() As Decimal Implements DalleNex.IMTAFADSPRecord.cActualDisposalValue
        Get
            cActualDisposalValue = _recordBuffer2.ReadDecimal(308)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 308)
        End Set
    End Property
    Public Property cProfitOnDisposal() As Decimal Implements DalleNex.IMTAFADSPRecord.cProfitOnDisposal
        Get
            cProfitOnDisposal = _recordBuffer2.ReadDecimal(316)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 316)
        End Set
    End Property
    Public Property cLifetimeCost() As Decimal Implements DalleNex.IMTAFADSPRecord.cLifetimeCost
        Get
            cLifetimeCost = _recordBuffer2.ReadDecimal(324)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 324)
        End Set
    End Property
    Public Property cBookValue() As Decimal Implements DalleNex.IMTAFADSPRecord.cBookValue
        Get
            cBookValue = _recordBuffer2.ReadDecimal(332)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 332)
        End Set
    End Property
    Public Property lNLProvisionAcct() As Integer Implements DalleNex.IMTAFADSPRecord.lNLProvisionAcct
        Get
            lNLProvisionAcct = _recordBuffer2.ReadInt32(340)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 340)
        End Set
    End Property
    Public Property lNLExpenseAcct() As Integer Implements DalleNex.IMTAFADSPRecord.lNLExpenseAcct
        Get
            lNLExpenseAcct = _recordBuffer2.ReadInt32(344)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 344)
        End Set
    End Property
    ''' <summary>
    ''' Provision department is a 4-byte text slot at 348. The expense and cost department slots at
    ''' 728 and 736 use the same width.
    ''' </summary>
    Public Property sNLProvisionDept() As String Implements DalleNex.IMTAFADSPRecord.sNLProvisionDept
        Get
            sNLProvisionDept = _recordBuffer2.ReadStringRaw(348, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 348, 4)
        End Set
    End Property
    Public Property lDeprecMethod() As Integer Implements DalleNex.IMTAFADSPRecord.lDeprecMethod
        Get
            lDeprecMethod = _recordBuffer2.ReadInt32(352)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 352)
        End Set
    End Property
    Public Property lParamDefaultID() As Integer Implements DalleNex.IMTAFADSPRecord.lParamDefaultID
        Get
            lParamDefaultID = _recordBuffer2.ReadInt32(356)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 356)
        End Set
    End Property
    Public Property lAssetLifetime() As Integer Implements DalleNex.IMTAFADSPRecord.lAssetLifetime
        Get
            lAssetLifetime = _recordBuffer2.ReadInt32(360)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 360)
        End Set
    End Property
    ''' <summary>
    ''' 4-byte Single at 364–367, between the Int32 lifetime and location fields.
    ''' </summary>
    Public Property sngDepreciationRate() As Single Implements DalleNex.IMTAFADSPRecord.sngDepreciationRate
        Get
            sngDepreciationRate = _recordBuffer2.ReadSingle(364)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 364)
        End Set
    End Property
    Public Property lLocationID() As Integer Implements DalleNex.IMTAFADSPRecord.lLocationID
        Get
            lLocationID = _recordBuffer2.ReadInt32(368)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 368)
        End Set
    End Property
    Public Property lDeptID() As Integer Implements DalleNex.IMTAFADSPRecord.lDeptID
        Get
            lDeptID = _recordBuffer2.ReadInt32(372)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 372)
        End Set
    End Property
    Public Property lUserID() As Integer Implements DalleNex.IMTAFADSPRecord.lUserID
        Get
            lUserID = _recordBuffer2.ReadInt32(376)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 376)
        End Set
    End Property
    Public Property sInsurerCode() As String Implements DalleNex.IMTAFADSPRecord.sInsurerCode
        Get
            sInsurerCode = _recordBuffer2.ReadStringRaw(380, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 380, 12)
        End Set
    End Property
    Public Property sPolicyNumber() As String Implements DalleNex.IMTAFADSPRecord.sPolicyNumber
        Get
            sPolicyNumber = _recordBuffer2.ReadStringRaw(392, 32)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 392, 32)
        End Set
    End Property
    ''' <summary>
    ''' 32-byte asset number at 424–455. Key 4 uses the same 32-byte width.
    ''' </summary>
    Public Property sAssetNumber() As String Implements DalleNex.IMTAFADSPRecord.sAssetNumber
        Get
            sAssetNumber = _recordBuffer2.ReadStringRaw(424, 32)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 424, 32)
        End Set
    End Property
    Public Property sCustomField1() As String Implements DalleNex.IMTAFADSPRecord.sCustomField1
        Get
            sCustomField1 = _recordBuffer2.ReadStringRaw(456, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 456, 40)
        End Set
    End Property
    Public Property sCustomField2() As String Implements DalleNex.IMTAFADSPRecord.sCustomField2
        Get
            sCustomField2 = _recordBuffer2.ReadStringRaw(496, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 496, 40)
        End Set
    End Property
    Public Property sCustomField3() As String Implements DalleNex.IMTAFADSPRecord.sCustomField3
        Get
            sCustomField3 = _recordBuffer2.ReadStringRaw(536, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 536, 40)
        End Set
    End Property
    Public Property sDisposalCustCode() As String Implements DalleNex.IMTAFADSPRecord.sDisposalCustCode
        Get
            sDisposalCustCode = _recordBuffer2.ReadStringRaw(576, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 576, 12)
        End Set
    End Property
    Public Property lDisposalBatch() As Integer Implements DalleNex.IMTAFADSPRecord.lDisposalBatch
        Get
            lDisposalBatch = _recordBuffer2.ReadInt32(588)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 588)
        End Set
    End Property
    ''' <summary>
    ''' 128-byte text slot at 592–719, the widest field in the record.
    ''' </summary>
    Public Property sImagePath() As String Implements DalleNex.IMTAFADSPRecord.sImagePath
        Get
            sImagePath = _recordBuffer2.ReadStringRaw(592, 128)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 592, 128)
        End Set
    End Property
    ''' <summary>
    ''' Fields from 720 onward continue the layout after the image path and do not sit next to
    ''' related fields such as the provision account at 340. A new field must start at 760 or later
    ''' to keep every existing offset intact.
    ''' </summary>
    Public Property lCurrentDeprecPoint() As Integer Implements DalleNex.IMTAFADSPRecord.lCurrentDeprecPoint
        Get
            lCurrentDeprecPoint = _recordBuffer2.ReadInt32(720)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 720)
        End Set
    End Property
    Public Property lDepreciationIntervalID() As Integer Implements DalleNex.IMTAFADSPRecord.lDepreciationIntervalID
        Get
            lDepreciationIntervalID = _recordBuffer2.ReadInt32(724)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 724)
        End Set
    End Property
    Public Property sNLExpenseDept() As String Implements DalleNex.IMTAFADSPRecord.sNLExpenseDept
        Get
            sNLExpenseDept = _recordBuffer2.ReadStringRaw(728, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 728, 4)
        End Set
    End Property
    Public Property lNLCostAcct() As Integer Implements DalleNex.IMTAFADSPRecord.lNLCostAcct
        Get
            lNLCostAcct = _recordBuffer2.ReadInt32(732)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 732)
        End Set
    End Property
    Public Property sNLCostDept() As String Implements DalleNex.IMTAFADSPRecord.sNLCostDept
        Get
            sNLCostDept = _recordBuffer2.ReadStringRaw(736, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 736, 4)
        End Set
    End Property
    Public Property lDisposalMethod() As Integer Implements DalleNex.IMTAFADSPRecord.lDisposalMethod
        Get
            lDisposalMethod = _recordBuffer2.ReadInt32(740)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 740)
        End Set
    End Property
    Public Property lOriginalAssetID() As Integer Implements DalleNex.IMTAFADSPRecord.lOriginalAssetID
        Get
            lOriginalAssetID = _recordBuffer2.ReadInt32(744)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 744)
        End Set
    End Property
    ''' <summary>
    ''' Another 8-byte decimal, at 748–755.
    ''' </summary>
    Public Property cInitialBookValue() As Decimal Implements DalleNex.IMTAFADSPRecord.cInitialBookValue
        Get
            cInitialBookValue = _recordBuffer2.ReadDecimal(748)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 748)
        End Set
    End Property
    Public Property lInitialDepreciationPoint() As Integer Implements DalleNex.IMTAFADSPRecord.lInitialDepreciationPoint
        Get
            lInitialDepreciationPoint = _recordBuffer2.ReadInt32(756)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 756)
        End Set
    End Property
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' Creates a record whose constructor allocates its own 3800-byte buffer, then fills it through
    ''' CopyFrom from this one.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAFADSPRecord Implements DalleNex.IMTAFADSPRecord.Clone
        Dim _clone As New AssetMasterRecord
        _clone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = _clone
    End Function
    ''' <summary>
    ''' Returns ComputeChecksum's result over the buffer, not the fixed 3800 given to the
    ''' constructor.
    ''' </summary>
    Public Function AssetSpRecordSize() As Integer
        AssetSpRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
#End Region
End Class

''' <summary>
''' Table over asset master records with five keys: 0 unique id, 1 code, 2 category, 3 next
''' depreciation date, 4 asset number.
''' </summary>
Friend NotInheritable Class AssetMasterTable
    Inherits TableBase

    ''' <summary>
    ''' Current record. RecordBuffer must be this record's buffer, and both InitTable and SetRecord
    ''' keep it so.
    ''' </summary>
    Private _record As AssetMasterRecord

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' Only sets up state; no file is opened and no key is written. Open is the route from here to
    ''' an opened table.
    ''' </summary>
    Sub New()
        _fileName = ResourceStrings.Lookup(1287121842)
        InitTable(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Each file-name constructor opens the table, then writes key 0 from the new record, which
    ''' gives KeyBuffer a 4-byte key.
    ''' </summary>
    Sub New(ByVal fileName As String)
        _fileName = ResourceStrings.Lookup(1287121842)
        InitTable(fileName, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteRecordUniqueId()
    End Sub
    Sub New(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287121842)
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordUniqueId()
    End Sub
    ''' <summary>
    ''' A non-empty tableName replaces the default _fileName. ReIndex relies on this to open its
    ''' rebuild target under another name.
    ''' </summary>
    Sub New(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121842)
        End If
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordUniqueId()
    End Sub
#End Region

#Region " Public Properties................................................"
    ''' <summary>
    ''' Fixed built-in name, independent of any tableName passed in.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287121842)
        End Get
    End Property
#End Region

#Region " Private Methods.................................................."
    ''' <summary>
    ''' KeyBuffer starts 4 bytes wide for key 0. Wider keys, such as the 32-byte asset number, get
    ''' their lengths from SetIndex.
    ''' </summary>
    Private Sub InitTable(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287121822)
        _record = New AssetMasterRecord
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(fileName)
        _openMode = openMode
    End Sub
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' Zaps first only when _fileName has the looked-up prefix. CreateFile must precede the
    ''' constructor call, because that constructor opens the named target at once. CompactInto then
    ''' moves data from this table into it, and its Boolean is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287121795))
        ReIndex = CompactInto(Me, New AssetMasterTable(GetFolderPath(), ResourceStrings.Lookup(1287121795), _openMode), ResourceStrings.Lookup(1287121795))
    End Function
    ''' <summary>
    ''' Adds the file suffix only if absent. InitTable replaces the current record, so a record set
    ''' through SetRecord before Open is dropped. WriteRecordUniqueId runs whatever
    ''' OpenWithModeAndTransaction returns.
    ''' </summary>
    Friend Function Open(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not fileName.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            fileName = fileName & ResourceStrings.Lookup(1287122108)
        End If
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121842)
        End If
        InitTable(fileName, openMode)
        Open = OpenWithModeAndTransaction(openMode, trxId)
        WriteRecordUniqueId()
    End Function
    ''' <summary>
    ''' Key 0: the 4-byte unique id at key offset 0.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal lUniqueID As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub
    Public Sub SetUniqueId(ByVal lUniqueID As Integer)
        WriteUniqueId(lUniqueID)
    End Sub
    Public Sub WriteRecordUniqueId()
        WriteUniqueId(GetRecord().lUniqueID)
    End Sub
    ''' <summary>
    ''' Key 1: selects index 1 with length 12 and writes the code into key bytes 0–11, matching
    ''' sCode's 12-byte slot.
    ''' </summary>
    Public Sub WriteCode(ByVal sCode As String)
        SetIndex(1, 12)
        KeyBuffer.WriteStringRaw(sCode, 0, 12)
    End Sub
    ''' <summary>
    ''' Each Set* method in this class forwards unchanged to its Write* counterpart.
    ''' </summary>
    Public Sub SetCode(ByVal sCode As String)
        WriteCode(sCode)
    End Sub
    Public Sub WriteRecordCode()
        WriteCode(GetRecord().sCode)
    End Sub
    ''' <summary>
    ''' Key 2: the 4-byte category value.
    ''' </summary>
    Public Sub WriteAssetCategory(ByVal lAssetCategory As Integer)
        SetIndex(2, 4)
        KeyBuffer.WriteInt32(lAssetCategory, 0)
    End Sub
    Public Sub SetAssetCategory(ByVal lAssetCategory As Integer)
        WriteAssetCategory(lAssetCategory)
    End Sub
    Public Sub WriteRecordAssetCategory()
        WriteAssetCategory(GetRecord().lAssetCategory)
    End Sub
    ''' <summary>
    ''' Key 3: the Int32 next-depreciation date, which the record holds at offset 260.
    ''' </summary>
    Public Sub WriteNextDepreciationDate(ByVal dDateNextDeprec As Integer)
        SetIndex(3, 4)
        KeyBuffer.WriteInt32(dDateNextDeprec, 0)
    End Sub
    Public Sub SetNextDepreciationDate(ByVal dDateNextDeprec As Integer)
        WriteNextDepreciationDate(dDateNextDeprec)
    End Sub
    Public Sub WriteRecordNextDepreciationDate()
        WriteNextDepreciationDate(GetRecord().dDateNextDeprec)
    End Sub
    ''' <summary>
    ''' Key 4 spans 32 bytes, the full width of sAssetNumber, so WriteRecordAssetNumber writes the
    ''' whole field into the key.
    ''' </summary>
    Public Sub WriteAssetNumber(ByVal sAssetNumber As String)
        SetIndex(4, 32)
        KeyBuffer.WriteStringRaw(sAssetNumber, 0, 32)
    End Sub
    Public Sub SetAssetNumber(ByVal sAssetNumber As String)
        WriteAssetNumber(sAssetNumber)
    End Sub
    ''' <summary>
    ''' Reads the asset number from the current record, so that record must be filled or installed
    ''' with SetRecord first.
    ''' </summary>
    Public Sub WriteRecordAssetNumber()
        WriteAssetNumber(GetRecord().sAssetNumber)
    End Sub
#End Region

#Region " Properties......................................................."
    ''' <summary>
    ''' Returns the current record object itself, so setting its properties changes the buffer the
    ''' table uses.
    ''' </summary>
    Public Function GetRecord() As DalleNex.IMTAFADSPRecord
        GetRecord = _record
    End Function
    ''' <summary>
    ''' CType rejects any other IMTAFADSPRecord implementation with InvalidCastException, and
    ''' Nothing fails when its buffer is read on the next line.
    ''' </summary>
    Public Sub SetRecord(ByVal from As DalleNex.IMTAFADSPRecord)
        _record = CType(from, AssetMasterRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub
#End Region
End Class
