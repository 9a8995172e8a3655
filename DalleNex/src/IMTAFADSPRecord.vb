''' <summary>
''' Repeats IMTAFADSP's forty-seven fields with identical names and types in the same order, without
''' table operations; Clone returns this record interface.
''' </summary>
Public Interface IMTAFADSPRecord
    Property lUniqueID() As Integer
    Property sCode() As String
    Property sName() As String
    Property sDescription() As String
    Property lAssetCategory() As Integer
    ''' <summary>
    ''' All five dates are Integers, so they compare as numbers and are not converted to Date here.
    ''' </summary>
    Property dDateAcquired() As Integer
    Property dDateDisposed() As Integer
    Property dDateNextDeprec() As Integer
    Property dDateWarrantyExp() As Integer
    Property dDateInsuranceRenewal() As Integer
    Property sWarrantyStatus() As String
    ''' <summary>
    ''' cCostPrice and the other c-prefixed fields are Decimal, so sums of them are exact in base
    ''' ten: 0.1 + 0.2 gives exactly 0.3 where a Double would give 0.30000000000000004.
    ''' </summary>
    Property cCostPrice() As Decimal
    Property sSupplierCode() As String
    Property lPurchaseBatch() As Integer
    Property cEstDisposalValue() As Decimal
    Property cActualDisposalValue() As Decimal
    Property cProfitOnDisposal() As Decimal
    Property cLifetimeCost() As Decimal
    Property cBookValue() As Decimal
    Property lNLProvisionAcct() As Integer
    Property lNLExpenseAcct() As Integer
    Property sNLProvisionDept() As String
    Property lDeprecMethod() As Integer
    Property lParamDefaultID() As Integer
    Property lAssetLifetime() As Integer
    ''' <summary>
    ''' sngDepreciationRate is a Single, holding about seven significant digits, so 12.3456789 would
    ''' be kept as about 12.34568.
    ''' </summary>
    Property sngDepreciationRate() As Single
    Property lLocationID() As Integer
    Property lDeptID() As Integer
    Property lUserID() As Integer
    Property sInsurerCode() As String
    Property sPolicyNumber() As String
    Property sAssetNumber() As String
    Property sCustomField1() As String
    Property sCustomField2() As String
    Property sCustomField3() As String
    Property sDisposalCustCode() As String
    Property lDisposalBatch() As Integer
    Property sImagePath() As String
    Property lCurrentDeprecPoint() As Integer
    Property lDepreciationIntervalID() As Integer
    Property sNLExpenseDept() As String
    Property lNLCostAcct() As Integer
    Property sNLCostDept() As String
    Property lDisposalMethod() As Integer
    Property lOriginalAssetID() As Integer
    Property cInitialBookValue() As Decimal
    Property lInitialDepreciationPoint() As Integer

    Function Clone() As IMTAFADSPRecord
End Interface
