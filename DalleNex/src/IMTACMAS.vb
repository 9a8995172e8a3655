' Declares three interfaces for reading and writing records from two tables. IMTACCAT and IMTACENT
' each pair a set of field properties with table operations: opening and closing, key selection,
' positional finds, insert, update, reindex and zap. IMTACCATRecord carries only the category
' field set and a Clone, so it describes a detached record with no file access. Every table
' operation returns a Boolean. GetLastError is the only other error member the contracts declare,
' and none of the three interfaces inherits from another. Option Strict Off allows implicit
' narrowing conversions and late binding in this file.
Option Strict OFF
Imports System.Runtime.InteropServices

''' <summary>
''' Defines a common interface to a V16.00 MTACCAT file read using MTACCAT
''' </summary>
''' <remarks>This interface exposes all the properties on the V15 MTACCAT file, process specific columns and indexes</remarks>
Public Interface IMTACCAT
    ''' <summary>
    ''' sParent and sCat reappear as the two parameters of SearchByKey1 and SearchByParentCat. sCat
    ''' alone is also the parameter of SearchByKey0 and SearchByCat, so renaming these properties
    ''' leaves the search signatures out of step.
    ''' </summary>
    Property sParent() As String
    Property sCat() As String
    Property sDesc() As String
    ''' <summary>
    ''' cCost takes a tasAccountingYear and a tasAccountingPeriod, so each (year, period) pair reads
    ''' or writes its own Decimal through a parameterised property instead of an exposed array. For
    ''' example, cCost(y, p) = 10D sets only that one cell.
    ''' </summary>
    Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cYTDSales() As Decimal
    Property cYTDCost() As Decimal
    Property lCustomers() As Integer

    ''' <summary>
    ''' RecordLengthIsValid reports only a Boolean. GetLastError returns a bare Integer, and its
    ''' codes are not defined by this contract.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone returns IMTACCAT rather than a concrete class, so the copy can be used only through
    ''' this interface's members unless the caller casts it.
    ''' </summary>
    Function Clone() As IMTACCAT
    ''' <summary>
    ''' CRC returns an Integer checksum value. Which fields go into it is left to the implementing
    ''' class.
    ''' </summary>
    Function CRC() As Integer
    ''' <summary>
    ''' TableName, Count and Length are ReadOnly, so callers holding only the interface cannot set
    ''' them. Any change to these values has to come from the implementation.
    ''' </summary>
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    ''' <summary>
    ''' ReIndex, like the other table operations, signals success or failure only through its
    ''' Boolean result.
    ''' </summary>
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName, OpenMode and TrxID are optional, with the defaults
    ''' shown. In Visual Basic, optional defaults are compiled into each call site, so changing a
    ''' default here affects callers only after they are recompiled.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0 and SearchByCat have identical parameter lists, a single String named sCat.
    ''' PopulateKey0 takes no arguments at all.
    ''' </summary>
    Sub SearchByKey0(ByVal sCat As String)
    Sub SearchByCat(ByVal sCat As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Both parameters are Strings, with sParent first and sCat second. Swapping the arguments
    ''' still compiles, so the compiler will not catch a wrong order.
    ''' </summary>
    Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String)
    Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String)
    ''' <summary>
    ''' PopulateKey1 takes no arguments, matching PopulateKey0, and returns nothing. Any effect it
    ''' has must show up in the object's own state.
    ''' </summary>
    Sub PopulateKey1()
    ''' <summary>
    ''' Every Find method takes an optional btrLock that defaults to btrLock.None, so calls that
    ''' omit it request no lock. The Boolean result is the only direct outcome the contract gives.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Update and Insert take no parameters, so the values they act on must already be held in the
    ''' object, set through the field properties above.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' InsertFromSimilarTable takes the concrete MTACCAT class, not IMTACCAT. Implementers and
    ''' callers of this member therefore depend on that class directly.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTACCAT) As Boolean
    ''' <summary>
    ''' Zap returns only a Boolean. Nothing in the contract says what state the object is left in
    ''' afterwards.
    ''' </summary>
    Function Zap() As Boolean

End Interface

''' <summary>
''' Defines a common interface to a V16.00 MTACCATRecord record read using MTACCAT
''' </summary>
''' <remarks>This interface exposes all the properties on the V15 MTACCAT file</remarks>
Public Interface IMTACCATRecord
    ''' <summary>
    ''' The second String field is named Category here, where IMTACCAT names it sCat. Neither
    ''' interface inherits from the other, so code copying between them has to map each member by
    ''' hand.
    ''' </summary>
    Property sParent() As String
    Property Category() As String
    Property sDesc() As String
    ''' <summary>
    ''' cCost is indexed by the same tasAccountingYear and tasAccountingPeriod pair as in IMTACCAT,
    ''' so per-period values keep their shape when copied between the two interfaces.
    ''' </summary>
    Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cYTDSales() As Decimal
    Property cYTDCost() As Decimal
    Property lCustomers() As Integer
    ''' <summary>
    ''' Clone returns IMTACCATRecord. This interface declares no Open, Find or Insert, so a record
    ''' object cannot reach the file through this contract.
    ''' </summary>
    Function Clone() As IMTACCATRecord
End Interface

''' <summary>
''' Defines a common interface to a V16.00 MTACENT file read using MTACENT
''' </summary>
''' <remarks>This interface exposes all the properties on the V15 MTACENT file, and key process specific columns </remarks>
Public Interface IMTACENT
    ''' <summary>
    ''' IMTACENT repeats the same table-operation pattern as IMTACCAT, but with a much wider field
    ''' set. String, Short, Integer, Single and Decimal properties sit alongside one another, and
    ''' several are indexed by year and period or by an Integer.
    ''' </summary>
    Property sName() As String
    Property sPostCode() As String
    Property sCountry() As String
    Property sTelNo() As String
    Property sFax() As String
    Property sEMail() As String
    Property sWWW() As String
    Property sECCntry() As String
    Property sCoVatNum() As String
    Property sPeriod13() As String
    Property sOneDept() As String
    Property sDefDept() As String
    Property iLockDelay() As Short
    Property sECCompany() As String
    Property sAgeDayMonth() As String
    ''' <summary>
    ''' iSLAged and iPLAged take a plain Integer index. The interface sets no range for it, so valid
    ''' values depend on the implementation.
    ''' </summary>
    Property iSLAged(ByVal x As Integer) As Short
    Property iPLAged(ByVal x As Integer) As Short
    Property dFiscalEnd() As Integer
    ''' <summary>
    ''' dFinPerSt and dFinPerEd are Integer-typed and indexed by year and period, as is the
    ''' d-prefixed dFiscalEnd above. Callers must convert these values themselves; no conversion is
    ''' given here.
    ''' </summary>
    Property dFinPerSt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Integer
    Property dFinPerEd(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Integer
    ''' <summary>
    ''' The four Closed properties use the same year and period indexing but return String. Any
    ''' reading of their values is up to the code that calls them.
    ''' </summary>
    Property sNLClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String
    Property sSLClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String
    Property sPLClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String
    Property sCBClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String
    ''' <summary>
    ''' dNLDate, dSLDate and dPLDate are Integer-typed, matching the other d-prefixed properties.
    ''' None of them exposes a Date type.
    ''' </summary>
    Property dNLDate() As Integer
    Property dSLDate() As Integer
    Property dPLDate() As Integer
    Property lSLAcct() As Integer
    Property lOpenBalAcct() As Integer
    Property lPLAcct() As Integer
    Property lUnusedAcct() As Integer
    Property lSuspenseAcct() As Integer
    Property lRetEarnAcct() As Integer
    Property lProfitBFAcct() As Integer
    Property lDiscGivenSLAcct() As Integer
    Property lDiscTakenPLAcct() As Integer
    Property lStockAdjAcct() As Integer
    Property lSalesAcct() As Integer
    Property lCOGSAcct() As Integer
    Property lStockAcct() As Integer
    Property lWriteOffAcct() As Integer
    Property lBankInterestRecAcct() As Integer
    Property lBankInterestPayAcct() As Integer
    Property lBankChargesPayAcct() As Integer
    Property lBankChqBookDutyAcct() As Integer
    Property lPLInvSuspense() As Integer
    Property lODueInterestAcct() As Integer
    Property lProtxCreditCardCommissionsAcct() As Integer
    Property lProtxDebitCardChargesAcct() As Integer
    Property lLastBackupBatchNo() As Integer
    ''' <summary>
    ''' lSLDiscSplit and lPLDiscSplit take an Integer index, with no bounds declared by the
    ''' interface.
    ''' </summary>
    Property lSLDiscSplit(ByVal x As Integer) As Integer
    Property lPLDiscSplit(ByVal x As Integer) As Integer
    ''' <summary>
    ''' The lNext properties are read/write Integers. The interface has no member that reads and
    ''' advances one of them in a single call, so each get and set is a separate operation.
    ''' </summary>
    Property lNextBatch() As Integer
    Property lNextSLInvNum() As Integer
    Property lNextSLDispNum() As Integer
    Property lNextSONum() As Integer
    Property lNextPONum() As Integer
    Property lNextRecTrxID() As Integer
    Property lNextTrad() As Integer
    Property lNextGMV() As Integer
    Property lQuickJnlCount() As Integer
    Property lLastUpgradeBatch() As Integer
    Property lAccountantID() As Integer
    Property iProtxHoldingBankAcctIndex() As Short
    Property iDefVATRCSL() As Short
    Property iDefVATStd() As Short
    Property iDefVATZero() As Short
    Property iDefVATExempt() As Short
    Property iDefVATOScope() As Short
    ''' <summary>
    ''' sngVATTol is a Single, which is binary floating point. Values such as 0.1 are not stored
    ''' exactly, so compare it with a tolerance rather than with equality.
    ''' </summary>
    Property sngVATTol() As Single
    Property sUseVAT() As String
    Property sLastAudWho() As String
    Property dLastAudDate() As Integer
    Property lLstAudBegAcct() As Integer
    Property lLstAudEndAcct() As Integer
    Property lLstAudBegBatch() As Integer
    Property lLstAudEndBatch() As Integer
    Property sInvPostStockCost() As String
    Property sShowMargin() As String
    Property sCWO() As String
    Property sCashAcc() As String
    Property sShowVAT() As String
    Property sLineVAT() As String
    Property sChqTextType() As String
    Property sUseChqWriter() As String
    Property sNLMode() As String
    Property sSLMode() As String
    Property sPLMode() As String
    Property sCBMode() As String
    Property sCostType() As String
    Property sNegBackAlt() As String
    Property sIrishSDisc() As String
    Property sDefSlsp() As String
    Property sConsolidated() As String
    Property sPrtNow() As String
    Property sMRP() As String
    Property sSOForceMarketCode() As String
    Property sSetNLDate() As String
    Property sSetSLDate() As String
    Property sSetPLDate() As String
    Property sShowCueCards() As String
    Property sEnterMovesBetweenFields() As String
    Property sWarnOnSave() As String
    Property sWarnOnEdit() As String
    Property sWarnOnDelete() As String
    Property sShow2DecInSummary() As String
    Property sQuickReports() As String
    Property sUserWelcomed() As String
    Property sUseIR35() As String
    Property sDispLists() As String
    Property sAutoRefresh() As String
    Property sDisplayToolBar() As String
    Property sEnableSysEvents() As String
    Property sShowFullDblEntryInDrillDown() As String
    Property sCentury() As String
    Property sDateStyle() As String
    Property sDelim() As String
    Property sFinYearType() As String
    Property sPrintHeadType() As String
    Property sIsSampleData() As String
    Property sUsePlus4Tab() As String
    Property sEnableSounds() As String
    Property sShowToDoOnStartUp() As String
    Property sAutoAllocInvPmt() As String
    Property sIrishBaseCurrency() As String
    Property sIrishShowAltCurrency() As String
    Property sAutoDeleteOrdersOnPosting() As String
    Property sStartFullScreen() As String
    Property sSOAnaProdCode() As String
    Property sPOAnaProdCode() As String
    Property sAutoFixTB() As String
    Property sUseGMV() As String
    Property sBOCost() As String
    Property sXMLOrders() As String
    Property sSendXMLasHTML() As String
    Property sDiscExt() As String
    Property sShowDiscProd() As String
    Property iSONumCopies() As Short
    Property iPONumCopies() As Short
    ''' <summary>
    ''' sPriceName takes an Integer index, with no range declared here.
    ''' </summary>
    Property sPriceName(ByVal x As Integer) As String
    Property iPriceDecPlaces() As Short
    Property sInvDefaultType() As String
    Property sInvAllowDisc() As String
    Property sInvAutoPost() As String
    Property sInvPrtBoxes() As String
    Property sInvPrtCWOInfo() As String
    Property sInvPrtServItemCodes() As String
    Property sInvPrtServVATRates() As String
    Property sInvPrtGoodsItemCodes() As String
    Property iInvPrtLinesPerPage() As Short
    Property sInvPrtGoodsVATRates() As String
    Property sCurrLocalSymbol() As String
    Property sCurrEuroSymbol() As String
    Property sCurrShowSOOrders() As String
    Property sCurrShowSLStmt() As String
    Property sCurrShowPLRemit() As String
    Property iStmtBBFDays() As Short
    Property sStmtAgeType() As String
    Property sStmtAgeMonthIdent() As String
    Property sStmtIncZBalTrx() As String
    Property sStmtIncCustPmts() As String
    Property sStmtIncCRBal() As String
    Property sStmtExcLowBal() As String
    Property sStmtShowAsBBF() As String
    Property sStmtReserved() As String
    ''' <summary>
    ''' cStmtLowBalAmt is Decimal, unlike the Single tolerance fields, so amounts set through it
    ''' keep exact decimal fractions.
    ''' </summary>
    Property cStmtLowBalAmt() As Decimal
    ''' <summary>
    ''' iStmtAgeDays is indexed by an Integer and returns Short. The contract leaves both the index
    ''' range and the meaning of each slot unstated.
    ''' </summary>
    Property iStmtAgeDays(ByVal x As Integer) As Short
    Property sBankRecGroupRec() As String
    Property sBankRecGroupPmt() As String
    Property sBankRecAutoSort() As String
    Property sRemindToDoStatus() As String
    Property sRemindSalesInv() As String
    Property sRemindPurchInv() As String
    Property sRemindRecurTrn() As String
    Property sAssemblyCost() As String
    Property iRemindToDoDays() As Short
    Property iRemindSalesDays() As Short
    Property iRemindPurchDays() As Short
    Property iRemindRecurDays() As Short
    Property sngIR35AllowPerc() As Single
    Property iVATReporting() As Short
    Property iODStop() As Short
    Property lRptRefresh() As Integer
    ''' <summary>
    ''' i625Defaults takes an Integer index, with its bounds left to the implementation.
    ''' </summary>
    Property i625Defaults(ByVal x As Integer) As Short
    Property iNumUsers() As Short
    Property lSerial() As Integer
    Property sHashNum() As String
    Property dExpires() As Integer
    Property cCurTurnOver() As Decimal
    Property sUnlocking() As String
    Property sLiName() As String
    Property sMultiBooks() As String
    Property sLevel() As String
    Property sGUID() As String
    Property sClientID() As String
    Property iCountryCode() As Short
    Property sProgVer() As String
    Property sDataVer() As String
    Property dLastBackup() As Integer
    Property lCompID() As Integer
    Property dLastConsol() As Integer
    Property lLastConvBatch() As Integer
    Property lLastEuroConvBatch() As Integer
    Property lLastEuroConvSONum() As Integer
    Property lLastEuroConvPONum() As Integer
    Property sConsolRePost() As String
    Property sConvertedFrom() As String
    Property sBackUpHDAuto() As String
    Property sBackUpHDPath() As String
    Property sBackUpHDPrompt() As String
    Property sBackUpHDCompress() As String
    Property sBackUpFDAuto() As String
    Property sFixECVatRet() As String
    Property sCheckBlankAddress() As String
    Property iBackUpFDDays() As Short
    Property sBackUpFDDrive() As String
    Property sBackUpFDCompress() As String
    Property iFirstDayOfWeek() As Short
    Property iRemPrtLinesPerPage() As Short
    Property sShowTASForms() As String
    Property sShowSageForms() As String
    Property sShowIntrastat() As String
    Property sEuroFieldsSet() As String
    Property sDefInvContact() As String
    Property sSLAgeType() As String
    Property sPLAgeType() As String
    Property sUseOldRecon() As String
    Property lNextNoteID() As Integer
    Property lNextCallID() As Integer
    Property sInvPaperType() As String
    Property sStmtPaperType() As String
    Property sPOPrtNow() As String
    Property sOverallDisc() As String
    Property sEnableProjectCosting() As String
    Property sMultiDisc() As String
    Property sODueOperationMode() As String
    Property sODuePrintNoticeOn() As String
    Property cODueMinOSBal() As Decimal
    Property iODueDefTerms() As Short
    Property sODueNoticeText() As String
    Property sngMinMargPerc() As Single
    Property sOpBalDef() As String
    Property sPOCostingType() As String
    Property sReptDefNoteType() As String
    Property sIntelliRange() As String
    Property sCoRegNum() As String
    Property sPODescPrintMode() As String
    Property sDocEmailAddrQuo() As String
    Property sDocEmailAddrPro() As String
    Property sDocEmailAddrAck() As String
    Property sDocEmailAddrInv() As String
    Property sDocEmailAddrStm() As String
    Property sDocEmailAddrPur() As String
    Property sAutoStockOption() As String
    Property sExplodeAssembly() As String
    Property sFixVatECSLDate() As String
    Property sWarnOnLowMargin() As String
    ''' <summary>
    ''' sProjAnalDesc takes an Integer index, like sFixedAssetAnalDesc and iRTDVATRates further
    ''' down. None of them declares a range.
    ''' </summary>
    Property sProjAnalDesc(ByVal x As Integer) As String
    Property sEmailDisableResolveName() As String
    Property sPrintCOPYWatermark() As String
    Property sAllowPartialShipTextEdit() As String
    Property sEnableProjectCostingVATSupport() As String
    Property sShowBSDStationery() As String
    Property sAllowInvoicingCompletedPOs() As String
    Property sAllowReceivingCompletedPOs() As String
    Property sPrintFrom611Dest() As String
    Property sRetailGrossPriceName() As String
    Property sRSSFeedURL() As String
    Property sSLRecAutoAlloc() As String
    Property sSLRecDefaultAllocOption() As String
    Property sSLRecOnDblClickOption() As String
    Property sPLPmtAutoAlloc() As String
    Property sPLPmtDefaultAllocOption() As String
    Property sPLPmtOnDblClickOption() As String
    Property sFixedAssetAnalDesc(ByVal x As Integer) As String
    Property sTASNav() As String
    Property sCISEnabled() As String
    Property sCISCoStatus() As String
    Property sCISUTR() As String
    Property sCISAORefPt1() As String
    Property sCISAORefPt2() As String
    Property sCISAORefPt3() As String
    Property sCISAORef() As String
    Property sCISERRefPt1() As String
    Property sCISERRefPt2() As String
    Property sCISERRef() As String
    Property sCISFixUpCent() As String
    Property sCISUnused() As String
    Property lCISNLLiability() As Integer
    Property sCISeSubUserID() As String
    Property sCISeSubPassword() As String
    Property sCISeSubForename() As String
    Property sCISeSubSurname() As String
    Property sCISeSubTelNo() As String
    Property sCISeSubEmail() As String
    Property sMappingOn() As String
    Property sLocateURL() As String
    Property sRouteURL() As String
    Property sEnableRCSL() As String
    Property cRCSLDeminimisLimit() As Decimal
    Property sSO611ShowProdDetails() As String
    Property sProtxEnabled() As String
    Property sProtxVendorID() As String
    Property sProtxEmail() As String
    Property sProtxCV2Enabled() As String
    Property sProtxCurrency() As String
    Property seVATUserID() As String
    Property seVATPassword() As String
    Property seVATForename() As String
    Property seVATSurname() As String
    Property seVATTelNo() As String
    Property seVATEmail() As String
    Property seVATBranchNo() As String
    Property seVATPostCode() As String
    Property sBackupWarningEnabled() As String
    Property sBackupAutoDocLib() As String
    Property iBackupWarningDays() As Short
    Property sDUNSNumber() As String
    Property sCISUseChqWriter() As String
    Property sShow052DblEntryAdj() As String
    Property sAddressCompressionMode() As String
    Property sCWODefPmtMethod() As String
    Property seVATECSLApplyStrictValidation() As String
    Property sVATScheme() As String
    Property iVATFlatRateAssets() As Short
    Property cVATFlatRateAssetThreshold() As Decimal
    ''' <summary>
    ''' iRTDVATRates returns Short for each Integer index.
    ''' </summary>
    Property iRTDVATRates(ByVal x As Integer) As Short
    Property sExcelIntegration() As String
    Property sCreditStop() As String
    Property sDisablePacioliLoginOverride() As String
    Property sCustDefValediction() As String
    Property sCustDefPrice() As String
    Property sCustDefStatements() As String
    Property sCustDefDynamicDiscount() As String
    Property sCustDefSendMail() As String
    Property sCustDefInactive() As String
    Property sCustDefVATtype() As String
    Property sCustDefRegistered() As String
    Property sSuppDefValediction() As String
    Property sSuppDefSendMail() As String
    Property sSuppDefInactive() As String
    Property sSuppDefVATtype() As String
    Property sSuppDefRegistered() As String
    Property sSuppDefSubcontractor() As String
    Property sProdDefType() As String
    Property sProdDefGoodsService() As String
    Property sProdDefVATrate() As String
    Property sProdDefDiscontinued() As String
    Property sProdDefCommission() As String
    Property iCollexBank() As Short
    Property sDisplayPmtInstructions() As String
    Property sDisplayOnProformas() As String
    Property sDisplayOnInvoices() As String
    Property sDisplayOnStatements() As String
    Property sEmailDocFormat() As String
    Property sEnableTransactions() As String
    Property sSLRememberNLDist() As String
    Property sPLRememberNLDist() As String
    Property sRecycleBinNotes() As String
    Property sSuppRemittancePaperType() As String
    Property sCustDefAlsoSupp() As String
    Property sCustDefContactType() As String
    Property sSuppDefAlsoCust() As String
    Property sSuppDefContactType() As String
    Property sProdDefIntrastat() As String
    Property sConfigurationRequired() As String
    Property iMultiFormBoxOption() As Short
    Property lTransactionLevel() As Integer
    Property iPrevProdMajorVer() As Short
    Property iPrevProdMinorVer() As Short
    Property dPrevProdUpgraded() As Integer
    Property sCustomerCaption() As String
    Property sCustomerCaptionPlural() As String
    Property sSOPrintCollate() As String
    Property sVATReturnStartWizard() As String
    Property sVATReturnAllowAdjustments() As String
    Property sUseQuickLogin() As String
    Property sEnableDynDisc() As String
    Property sHMRCRegistered() As String
    Property sHMRCsameCIS() As String
    Property sUseBackColour() As String
    Property lBackColour() As Integer
    Property sCustDefCashOnlyAcc() As String
    Property sSuppDefCashOnlyAcc() As String
    Property iSLDefDaysToPay() As Short
    Property iPLDefDaysToPay() As Short
    Property sECBFeedURL() As String
    Property sPrevProdID() As String
    Property sAutoCalcBBF() As String
    Property sPrintCoRegNo() As String
    Property sDisplayCurrencySymbol() As String
    Property sDocumentCurrencySymbol() As String
    Property sCanConsolidateCompany() As String
    Property sConsolidationPassword() As String
    Property sIncludeOnlyOnCheques() As String
    Property iCompanyYearEstablished() As Short
    Property iCompanyStatus() As Short
    Property iCompanyType() As Short
    ''' <summary>
    ''' sUnusedSpace is the last field property and is read/write like the rest.
    ''' </summary>
    Property sUnusedSpace() As String

    ''' <summary>
    ''' The members from here to the end have the same signatures as their counterparts in IMTACCAT,
    ''' differing only in types named after IMTACENT. Changes to one contract may need to be
    ''' mirrored in the other.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACENT
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' The Open defaults match IMTACCAT.Open. An optional FileName, OpenMode and TrxID are compiled
    ''' into each caller.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' IMTACENT declares only one key set, taking a single String named sName. There is no Key1
    ''' search or PopulateKey1 as in IMTACCAT.
    ''' </summary>
    Sub SearchByKey0(ByVal sName As String)
    Sub SearchByName(ByVal sName As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' The Find methods repeat the IMTACCAT pattern: each takes an optional btrLock defaulting to
    ''' btrLock.None and returns a Boolean.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' InsertFromSimilarTable takes the concrete MTACENT class rather than IMTACENT, which ties
    ''' callers of this member to that class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTACENT) As Boolean
    ''' <summary>
    ''' Zap, like every other table operation here, reports its outcome only as a Boolean.
    ''' </summary>
    Function Zap() As Boolean

End Interface
