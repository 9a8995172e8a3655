' =================================================================================================
'     This Record Class is used to hold a record extracted from file MTAFFIXED. Each property is
'     tied to an indiviual field within that file.
' =================================================================================================
Friend NotInheritable Class FixedAssetRecord
  Inherits RecordBase
  Implements IMTAFIXEDRecord


  ''' <summary>
  ''' The buffer is 3800 bytes, but the mapped fields end at 760, since lInitialDepreciationPoint
  ''' occupies 756 to 759. Bytes 760 to 3799 have no property. Fields are packed back to back with
  ''' no gaps, so resizing one field shifts every later offset.
  ''' </summary>
  Public Sub New()
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120276), 3800)
  End Sub


  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Unique ID .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lUniqueID() As Integer Implements IMTAFIXEDRecord.lUniqueID
    Get
      ' Bytes 0 to 3.
      Return _recordBuffer2.ReadInt32(0)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 0)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Code .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 12 characters of data.
  Public Property sCode() As String Implements IMTAFIXEDRecord.sCode
    Get
      ' Bytes 4 to 15, directly before sName at 16.
      Return _recordBuffer2.ReadStringRaw(4, 12)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 4, 12)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Name .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 32 characters of data.
  Public Property sName() As String Implements IMTAFIXEDRecord.sName
    Get
      Return _recordBuffer2.ReadStringRaw(16, 32)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 16, 32)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Description .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 200 characters of data.
  Public Property sDescription() As String Implements IMTAFIXEDRecord.sDescription
    Get
      ' The widest field in the record, bytes 48 to 247.
      Return _recordBuffer2.ReadStringRaw(48, 200)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 48, 200)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Category .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lAssetCategory() As Integer Implements IMTAFIXEDRecord.lAssetCategory
    Get
      ' Bytes 248 to 251. The five date fields follow as consecutive 4-byte integers from 252 to
      ' 271.
      Return _recordBuffer2.ReadInt32(248)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 248)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Acquisition Date (Long Julian Date) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property dDateAcquired() As Integer Implements IMTAFIXEDRecord.dDateAcquired
    Get
      ' Bytes 252 to 255.
      Return _recordBuffer2.ReadInt32(252)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 252)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Disposal Date (Long Julian Date) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property dDateDisposed() As Integer Implements IMTAFIXEDRecord.dDateDisposed
    Get
      Return _recordBuffer2.ReadInt32(256)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 256)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Date Next Deprec (Long Julian Date) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property dDateNextDeprec() As Integer Implements IMTAFIXEDRecord.dDateNextDeprec
    Get
      Return _recordBuffer2.ReadInt32(260)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 260)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Warranty Expiry Date (Long Julian Date) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property dDateWarrantyExp() As Integer Implements IMTAFIXEDRecord.dDateWarrantyExp
    Get
      Return _recordBuffer2.ReadInt32(264)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 264)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Insurance Renewal Date (Long Julian Date) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property dDateInsuranceRenewal() As Integer Implements IMTAFIXEDRecord.dDateInsuranceRenewal
    Get
      Return _recordBuffer2.ReadInt32(268)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 268)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Warranty Status .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 4 characters of data.
  Public Property sWarrantyStatus() As String Implements IMTAFIXEDRecord.sWarrantyStatus
    Get
      Return _recordBuffer2.ReadStringRaw(272, 4)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 272, 4)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Cost Price .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cCostPrice() As Decimal Implements IMTAFIXEDRecord.cCostPrice
    Get
      ' Bytes 276 to 283. The next field starts at 284, so each decimal in this layout takes 8
      ' bytes.
      Return _recordBuffer2.ReadDecimal(276)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 276)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Supplier Account Code (references the CustomerSupplier File) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 12 characters of data.
  Public Property sSupplierCode() As String Implements IMTAFIXEDRecord.sSupplierCode
    Get
      ' Bytes 284 to 295, the same 12-character width as sInsurerCode and sDisposalCustCode.
      Return _recordBuffer2.ReadStringRaw(284, 12)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 284, 12)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Purchase Batch (references the Purchase Ledger) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lPurchaseBatch() As Integer Implements IMTAFIXEDRecord.lPurchaseBatch
    Get
      ' Bytes 296 to 299.
      Return _recordBuffer2.ReadInt32(296)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 296)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Estimated Disposal Value .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cEstDisposalValue() As Decimal Implements IMTAFIXEDRecord.cEstDisposalValue
    Get
      ' The four decimals at 300, 308, 316 and 324 are stored independently. Nothing here derives
      ' the profit from the disposal values or from the cost.
      Return _recordBuffer2.ReadDecimal(300)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 300)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Actual Disposal Value .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cActualDisposalValue() As Decimal Implements IMTAFIXEDRecord.cActualDisposalValue
    Get
      Return _recordBuffer2.ReadDecimal(308)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 308)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Profit On Disposal .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cProfitOnDisposal() As Decimal Implements IMTAFIXEDRecord.cProfitOnDisposal
    Get
      Return _recordBuffer2.ReadDecimal(316)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 316)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Lifetime Cost .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cLifetimeCost() As Decimal Implements IMTAFIXEDRecord.cLifetimeCost
    Get
      Return _recordBuffer2.ReadDecimal(324)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 324)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the NL Book Value .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cBookValue() As Decimal Implements IMTAFIXEDRecord.cBookValue
    Get
      ' Bytes 332 to 339.
      Return _recordBuffer2.ReadDecimal(332)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 332)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Nominal Provision Acct .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lNLProvisionAcct() As Integer Implements IMTAFIXEDRecord.lNLProvisionAcct
    Get
      ' The provision and expense accounts are adjacent 4-byte integers at 340 and 344.
      Return _recordBuffer2.ReadInt32(340)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 340)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Nominal Expense Acct .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lNLExpenseAcct() As Integer Implements IMTAFIXEDRecord.lNLExpenseAcct
    Get
      Return _recordBuffer2.ReadInt32(344)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 344)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Nominal Provision Dept .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 4 characters of data.
  Public Property sNLProvisionDept() As String Implements IMTAFIXEDRecord.sNLProvisionDept
    Get
      ' Bytes 348 to 351, 4 characters, the same as sNLExpenseDept and sNLCostDept.
      Return _recordBuffer2.ReadStringRaw(348, 4)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 348, 4)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Deprec Method (1=Equal, 2=Reducing) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lDeprecMethod() As Integer Implements IMTAFIXEDRecord.lDeprecMethod
    Get
      ' Stored as a raw integer. The setter accepts any value, not only 1 or 2.
      Return _recordBuffer2.ReadInt32(352)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 352)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Defaults Code (references Fixed Asset Category) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lParamDefaultID() As Integer Implements IMTAFIXEDRecord.lParamDefaultID
    Get
      ' Bytes 356 to 359.
      Return _recordBuffer2.ReadInt32(356)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 356)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Lifetime .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lAssetLifetime() As Integer Implements IMTAFIXEDRecord.lAssetLifetime
    Get
      ' Bytes 360 to 363, a plain count with no unit stored alongside it.
      Return _recordBuffer2.ReadInt32(360)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 360)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Depreciation Rate .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a SINGLE.
  Public Property sngDepreciationRate() As Single Implements IMTAFIXEDRecord.sngDepreciationRate
    Get
      ' Bytes 364 to 367, a 4-byte Single, so a rate such as 0.1 is held only approximately.
      ' Widening it to Double would need 8 bytes and would shift every later field.
      Return _recordBuffer2.ReadSingle(364)
    End Get
    Set(ByVal Value As Single)
      _recordBuffer2.WriteSingle(Value, 364)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Location ID (references MTAFLOCATION file) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lLocationID() As Integer Implements IMTAFIXEDRecord.lLocationID
    Get
      ' Bytes 368 to 371.
      Return _recordBuffer2.ReadInt32(368)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 368)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Department ID (Not currently used) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lDeptID() As Integer Implements IMTAFIXEDRecord.lDeptID
    Get
      ' Bytes 372 to 375. The field is still read and written like every other field.
      Return _recordBuffer2.ReadInt32(372)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 372)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the User ID (Not currently used) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lUserID() As Integer Implements IMTAFIXEDRecord.lUserID
    Get
      Return _recordBuffer2.ReadInt32(376)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 376)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Insurance Code (references the CustomerSupplier File) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 12 characters of data.
  Public Property sInsurerCode() As String Implements IMTAFIXEDRecord.sInsurerCode
    Get
      Return _recordBuffer2.ReadStringRaw(380, 12)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 380, 12)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Insurance Policy Number .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 32 characters of data.
  Public Property sPolicyNumber() As String Implements IMTAFIXEDRecord.sPolicyNumber
    Get
      ' Bytes 392 to 423. sAssetNumber follows at 424 with the same 32-character width.
      Return _recordBuffer2.ReadStringRaw(392, 32)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 392, 32)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Asset Number (usually assigned by the Client Company) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 32 characters of data.
  Public Property sAssetNumber() As String Implements IMTAFIXEDRecord.sAssetNumber
    Get
      Return _recordBuffer2.ReadStringRaw(424, 32)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 424, 32)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Custom Field 1 .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 40 characters of data.
  Public Property sCustomField1() As String Implements IMTAFIXEDRecord.sCustomField1
    Get
      ' The three custom fields are 40 bytes each, at 456, 496 and 536, ending at 575.
      Return _recordBuffer2.ReadStringRaw(456, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 456, 40)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Custom Field 2 .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 40 characters of data.
  Public Property sCustomField2() As String Implements IMTAFIXEDRecord.sCustomField2
    Get
      Return _recordBuffer2.ReadStringRaw(496, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 496, 40)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Custom Field 3 .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 40 characters of data.
  Public Property sCustomField3() As String Implements IMTAFIXEDRecord.sCustomField3
    Get
      Return _recordBuffer2.ReadStringRaw(536, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 536, 40)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Disposal Customer Code (references SalesList file) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 12 characters of data.
  Public Property sDisposalCustCode() As String Implements IMTAFIXEDRecord.sDisposalCustCode
    Get
      ' Bytes 576 to 587, followed by the disposal batch at 588.
      Return _recordBuffer2.ReadStringRaw(576, 12)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 576, 12)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Disposal Batch (references SalesList file) .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lDisposalBatch() As Integer Implements IMTAFIXEDRecord.lDisposalBatch
    Get
      Return _recordBuffer2.ReadInt32(588)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 588)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Image Path .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 128 characters of data.
  Public Property sImagePath() As String Implements IMTAFIXEDRecord.sImagePath
    Get
      ' 128 bytes, from 592 to 719.
      Return _recordBuffer2.ReadStringRaw(592, 128)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 592, 128)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Current Deprec Point .
  '   Current Deprec Point is the no. of periods (MTH or QTR) that the Asset has been under
  '   the current depreciation regime, ie, it holds the count of actual periods that have been posted,
  '   and features (if required) in the calculation
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lCurrentDeprecPoint() As Integer Implements IMTAFIXEDRecord.lCurrentDeprecPoint
    Get
      ' Bytes 720 to 723. This count is kept separate from lInitialDepreciationPoint at 756.
      Return _recordBuffer2.ReadInt32(720)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 720)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Depreciation Interval ID (references MTAFPERIOD) .
  '   Depreciation Interval ID defines the interval at which calculations for Depreciation purposes
  '   are to take place, eg, DMY, MTH, QTR.
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lDepreciationIntervalID() As Integer Implements IMTAFIXEDRecord.lDepreciationIntervalID
    Get
      ' Bytes 724 to 727.
      Return _recordBuffer2.ReadInt32(724)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 724)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Nominal Expense Dept .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 4 characters of data.
  Public Property sNLExpenseDept() As String Implements IMTAFIXEDRecord.sNLExpenseDept
    Get
      ' Bytes 728 to 731. The matching expense account sits well away, at 344.
      Return _recordBuffer2.ReadStringRaw(728, 4)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 728, 4)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Nominal Cost Acct .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain data that can be converted to a whole number.
  Public Property lNLCostAcct() As Integer Implements IMTAFIXEDRecord.lNLCostAcct
    Get
      ' Bytes 732 to 735. Its department field follows at 736.
      Return _recordBuffer2.ReadInt32(732)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 732)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property> This property provides access to the Nominal Cost Dept .
  '   This field is contained in the Parent record or references the Parent record.
  '.  It must contain 4 characters of data.
  Public Property sNLCostDept() As String Implements IMTAFIXEDRecord.sNLCostDept
    Get
      Return _recordBuffer2.ReadStringRaw(736, 4)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 736, 4)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property>
  '.  It must contain data that can be converted to a whole number.
  Public Property lDisposalMethod() As Integer Implements IMTAFIXEDRecord.lDisposalMethod
    Get
      ' Bytes 740 to 743. The last four fields run contiguously to byte 759.
      Return _recordBuffer2.ReadInt32(740)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 740)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property>
  '.  It must contain data that can be converted to a whole number.
  Public Property lOriginalAssetID() As Integer Implements IMTAFIXEDRecord.lOriginalAssetID
    Get
      Return _recordBuffer2.ReadInt32(744)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 744)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property>
  '.  It must contain data that can be converted to a DECIMAL number.
  Public Property cInitialBookValue() As Decimal Implements IMTAFIXEDRecord.cInitialBookValue
    Get
      ' Bytes 748 to 755, another 8-byte decimal.
      Return _recordBuffer2.ReadDecimal(748)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 748)
    End Set
  End Property

  ' -------------------------------------------------------------------------------
  ' <Property>
  '.  It must contain data that can be converted to a whole number.
  Public Property lInitialDepreciationPoint() As Integer Implements IMTAFIXEDRecord.lInitialDepreciationPoint
    Get
      ' Bytes 756 to 759, the final mapped field.
      Return _recordBuffer2.ReadInt32(756)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 756)
    End Set
  End Property


  ' -------------------------------------------------------------------------------
  ' <Property> This routine creates an identical copy of this object
  Public Function Clone() As IMTAFIXEDRecord Implements IMTAFIXEDRecord.Clone
    Dim myClone As FixedAssetRecord

    ' The clone gets the 3800-byte buffer its constructor allocates, and CopyFrom then fills it
    ' from this record.
    myClone = New FixedAssetRecord
    myClone._recordBuffer2.CopyFrom(_recordBuffer2)

    Return myClone
  End Function

  Public Function GetSize() As Integer
    Return _recordBuffer2.ComputeChecksum()
  End Function
End Class
