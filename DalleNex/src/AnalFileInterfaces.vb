' Declares ten interfaces in five pairs, one pair for each of the tables MTANAM, MTANCAT,
' MTANLDEP, MTANLDS and MTANOTES. In each pair, the table interface combines the record's field
' properties with table operations: Open and Close, key selection, positioned Find calls, Update,
' Insert, InsertFromSimilarTable, ReIndex and Zap. The matching Record interface repeats only the
' field properties and a Clone. The Find functions take no key values, only a lock type, so a
' SearchBy call must load the key before a Find can use it. Open, Close, ReIndex, Zap, the Find
' functions, Update and Insert return only a Boolean, and GetLastError supplies an Integer
' alongside that result.
Option Explicit On

#Region "ANAL File Base Definition"

#Region "IMTANAM.vb"

''' <summary>
''' Table contract for MTANAM. Its field section matches IMTANAMRecord member for member, and this
''' interface adds table operations and three key searches.
''' </summary>
Public Interface IMTANAM

#Region "Fields"

    Property sSLCode() As String
    Property sPLCode() As String
    Property sName() As String
    Property sSLPostCode() As String
    Property sPLPostCode() As String
    Property sCountry() As String
    Property sWebSite() As String
    ''' <summary>
    ''' Properties with an Integer parameter x are indexed slots, such as several contacts per
    ''' record. The contract does not state a valid range for x, so callers must keep to the bounds
    ''' the implementing class accepts.
    ''' </summary>
    Property sSLContact(ByVal x As Integer) As String
    Property sSLSalute(ByVal x As Integer) As String
    Property sSLTel(ByVal x As Integer) As String
    Property sSLTelExt(ByVal x As Integer) As String
    Property sSLFax(ByVal x As Integer) As String
    Property sSLSaluteFlag(ByVal x As Integer) As String
    Property sSLEMail(ByVal x As Integer) As String
    Property sPLContact(ByVal x As Integer) As String
    Property sPLSalute(ByVal x As Integer) As String
    Property sPLTel(ByVal x As Integer) As String
    Property sPLTelExt(ByVal x As Integer) As String
    Property sPLFax(ByVal x As Integer) As String
    Property sPLSaluteFlag(ByVal x As Integer) As String
    Property sPLEMail(ByVal x As Integer) As String
    ''' <summary>
    ''' Names starting with d are declared Integer here, not Date. Any conversion to or from a
    ''' calendar date happens outside this contract, and callers pass plain numbers.
    ''' </summary>
    Property dStDate() As Integer
    Property sPayVAT() As String
    Property sGetStmt() As String
    Property sCustType() As String
    Property sDynamicDiscount() As String
    Property sSalesPerson() As String
    Property sSendMail() As String
    ''' <summary>
    ''' Amounts prefixed c, and the order amounts, are Decimal. This keeps exact decimal arithmetic
    ''' across the interface, unlike the Single discount percentages below.
    ''' </summary>
    Property cSLCrLimit() As Decimal
    Property dSLOldInvDate() As Integer
    Property cSLOldInvAmt() As Decimal
    Property dSLOldBatDate() As Integer
    Property SalesOrderAmount() As Decimal
    Property dSLLastSale() As Integer
    Property dSLLastPmt() As Integer
    Property SalesAveragePaymentDays() As Integer
    Property SalesAveragePaymentCalculated() As Integer
    ''' <summary>
    ''' Discount percentages use Single, which is binary floating point. Comparing them for exact
    ''' equality with decimal literals may not behave as expected, so round them before doing money
    ''' arithmetic.
    ''' </summary>
    Property sngSLLUDiscPerc() As Single
    Property sngSLStdDiscPerc() As Single
    Property iSLLUDiscDays() As Short
    Property iSLStdDiscDays() As Short
    Property cPLCrLimit() As Decimal
    Property dPLOldInvDate() As Integer
    Property cPLOldInvAmt() As Decimal
    Property dPLOldBatDate() As Integer
    Property PurchaseOrderAmount() As Decimal
    Property dPLLastPurch() As Integer
    Property dPLLastPmt() As Integer
    Property PurchaseAveragePaymentCalculated() As Integer
    Property PurchaseAveragePaymentDays() As Integer
    Property sngPLLUDiscPerc() As Single
    Property sngPLStdDiscPerc() As Single
    Property iPLLUDiscDays() As Short
    Property iPLStdDiscDays() As Short
    Property dStopDate() As Integer
    Property sStopWho() As String
    Property sOnStop() As String
    Property iStopDays() As Short
    Property sUseEPmt() As String
    Property sBACSRef() As String
    Property sBACSBeneficiary() As String
    Property sBACSBankName() As String
    Property sBACSSortCode() As String
    Property sBACSBankAcct() As String
    Property sBACSBuildSoc() As String
    Property sCCNum() As String
    ''' <summary>
    ''' CardIssueMonth and the iCC members beside it are Short. Two-digit or four-digit year forms
    ''' fit either way, and the interface does not fix which one is used.
    ''' </summary>
    Property CardIssueMonth() As Short
    Property iCCIssYear() As Short
    Property iCCExpMth() As Short
    Property iCCExpYear() As Short
    Property iCCIssueNo() As Short
    Property sCCType() As String
    Property sCCName() As String
    Property sCCCName() As String
    Property sCCAddr(ByVal x As Integer) As String
    Property sCCPostCode() As String
    Property sCCCountry() As String
    Property sDUNSNumber() As String
    Property sFlag(ByVal x As Integer) As String
    Property sIsVATRegd() As String
    Property IsCis() As String
    Property sSLAvgPmtDaysReset() As String
    Property sPLAvgPmtDaysReset() As String
    Property sEECCntryCode() As String
    Property sVATNum() As String
    Property SalesCategory() As String
    Property PurchaseCategory() As String
    Property lDefPLExpAcc(ByVal x As Integer) As Integer
    Property lDefSLIncAcc(ByVal x As Integer) As Integer
    Property sDefPLExpDep(ByVal x As Integer) As String
    Property sDefSLIncDep(ByVal x As Integer) As String
    Property sMarketCode() As String
    ''' <summary>
    ''' cSales, cCost and cPurch are two-dimensional indexed properties addressed by a
    ''' tasAccountingYear and a tasAccountingPeriod. Each year and period pair names its own Decimal
    ''' slot, and the scalar YTD properties below are separate members that these slots do not feed
    ''' through this contract.
    ''' </summary>
    Property cSales(
            ByVal Year As tasAccountingYear,
            ByVal Period As tasAccountingPeriod
                    ) As Decimal
    Property cCost(
            ByVal Year As tasAccountingYear,
            ByVal Period As tasAccountingPeriod
                    ) As Decimal
    Property cPurch(
            ByVal Year As tasAccountingYear,
            ByVal Period As tasAccountingPeriod
                    ) As Decimal
    Property cSLYtdSales() As Decimal
    Property cSLYtdCost() As Decimal
    Property cPLYtdPurch() As Decimal
    Property sLastUsedCurrency() As String
    Property sLastProtxTrxId() As String
    Property sLastProtxTrxCardNo() As String
    Property sBACSBIC() As String
    Property sBACSIBAN() As String
    Property sInactiveSL() As String
    Property sInactivePL() As String
    Property sChargeODueInterest() As String
    Property iCreditTerms() As Short
    Property sSLDefaultDelCode() As String
    Property sSuppRefForUs() As String
    Property iSLDefPmtMethod() As Short
    Property iPLDefPmtMethod() As Short
    Property sSLMobileNo(ByVal x As Integer) As String
    Property sPLMobileNo(ByVal x As Integer) As String
    Property sSLSkypeName(ByVal x As Integer) As String
    Property sPLSkypeName(ByVal x As Integer) As String
    Property sUnusedSpace() As String
    ''' <summary>
    ''' dtLastUpdated is a Double rather than an Integer like the other d fields. It can therefore
    ''' carry a fractional part, which matches the dtDateTime key field in IMTANOTES.
    ''' </summary>
    Property dtLastUpdated() As Double
    Property lUniqueID() As Integer

#End Region 'Fields

#Region "Methods"

    ''' <summary>
    ''' RecordLengthIsValid, GetLastError and CRC take no arguments, so each reports on state the
    ''' implementing object already holds. No buffer or record is passed in.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone on the table interface returns IMTANAM, the full table contract, not IMTANAMRecord. A
    ''' clone therefore exposes Open, Find and the other table operations as well as the fields.
    ''' </summary>
    Function Clone() As IMTANAM
    Function CRC() As Integer

#End Region 'Methods

#Region "Properties"

    ''' <summary>
    ''' TableName, Count and Length are read-only. Callers can inspect them but cannot set them
    ''' through this interface.
    ''' </summary>
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region 'Properties

#Region "Class Methods"

    ''' <summary>
    ''' ReIndex takes no arguments and reports only success or failure as a Boolean.
    ''' </summary>
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName defaults to an empty string, OpenMode to btrOpen.Normal
    ''' and TrxID to TransactionIds.eTrxNone, so a call such as Open(path) uses all three defaults.
    ''' </summary>
    Function Open(
        ByVal DataPath As String,
        Optional ByVal FileName As String = "",
        Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
        Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone
                ) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Each key comes as a set of three members: SearchByKeyN, a named SearchBy twin with the same
    ''' parameters, and PopulateKeyN with none. For key 0, both SearchByKey0 and SearchBySLCode take
    ''' one String, sSLCode.
    ''' </summary>
    Sub SearchByKey0(ByVal sSLCode As String)
    Sub SearchBySLCode(ByVal sSLCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPLCode As String)
    Sub SearchByPLCode(ByVal sPLCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sSLPostCode As String)
    Sub SearchBySLPostCode(ByVal sSLPostCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sPLPostCode As String)
    Sub SearchByPLPostCode(ByVal sPLPostCode As String)
    Sub PopulateKey3()
    ''' <summary>
    ''' Composite keys take their parts in the order declared. For key 4 that is the category first,
    ''' then sSLCode, so a search by sales code alone is not possible through this key.
    ''' </summary>
    Sub SearchByKey4(ByVal sSLCat As String,
        ByVal sSLCode As String)
    Sub SearchBySLCatSLCode(ByVal sSLCat As String,
        ByVal sSLCode As String)
    Sub PopulateKey4()
    ''' <summary>
    ''' Keys 5 and 6 also end in sSLCode, after sSalesPerson or sMarketCode. Sales-side keys 4, 5
    ''' and 6 all end with the same field.
    ''' </summary>
    Sub SearchByKey5(ByVal sSalesPerson As String,
        ByVal sSLCode As String)
    Sub SearchBySalesPersonSLCode(ByVal sSalesPerson As String,
        ByVal sSLCode As String)
    Sub PopulateKey5()
    Sub SearchByKey6(ByVal sMarketCode As String,
        ByVal sSLCode As String)
    Sub SearchByMarketCodeSLCode(ByVal sMarketCode As String,
        ByVal sSLCode As String)
    Sub PopulateKey6()
    ''' <summary>
    ''' Key 7 is the purchase-side counterpart of key 4. It pairs a category with sPLCode instead of
    ''' sSLCode.
    ''' </summary>
    Sub SearchByKey7(ByVal sPLCat As String,
        ByVal sPLCode As String)
    Sub SearchByPLCatPLCode(ByVal sPLCat As String,
        ByVal sPLCode As String)
    Sub PopulateKey7()
    Sub SearchByKey8(ByVal sName As String)
    Sub SearchByName(ByVal sName As String)
    Sub PopulateKey8()
    ''' <summary>
    ''' Key 9 is the only MTANAM key taking a non-string value. It searches on the Integer
    ''' lUniqueID, which is also a settable field above.
    ''' </summary>
    Sub SearchByKey9(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey9()
    ''' <summary>
    ''' Every Find function takes only an optional btrLock, defaulting to btrLock.None, and returns
    ''' a Boolean. The key they position on therefore has to be set up first by a SearchBy or
    ''' PopulateKey call.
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
    ''' Update and Insert take no arguments, so they act on field values already set on the object
    ''' through the properties above.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' InsertFromSimilarTable takes the concrete class MTANAM, not an interface. Every implementer
    ''' and caller of this contract therefore depends on that class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANAM) As Boolean

#End Region 'Class Methods

    ''' <summary>
    ''' Zap sits outside the Class Methods region but is part of the same interface. Like the others
    ''' it returns only a Boolean.
    ''' </summary>
    Function Zap() As Boolean
End Interface 'IMTANAM
#End Region 'IMTANAM.vb

#Region "IMTANAMRecord.vb"

''' <summary>
''' Record-only contract for MTANAM. It carries the same field properties as IMTANAM, with no table
''' operations. The compiler does not link the two field lists, so a field added to one must be
''' added to the other by hand to keep them parallel.
''' </summary>
Public Interface IMTANAMRecord

#Region "Fields"
    Property sSLCode() As String
    Property sPLCode() As String
    Property sName() As String
    Property sSLPostCode() As String
    Property sPLPostCode() As String
    Property sCountry() As String
    Property sWebSite() As String
    ''' <summary>
    ''' These indexed contact properties mirror the IMTANAM ones, with the same Integer index x and
    ''' no declared range.
    ''' </summary>
    Property sSLContact(ByVal x As Integer) As String
    Property sSLSalute(ByVal x As Integer) As String
    Property sSLTel(ByVal x As Integer) As String
    Property sSLTelExt(ByVal x As Integer) As String
    Property sSLFax(ByVal x As Integer) As String
    Property sSLSaluteFlag(ByVal x As Integer) As String
    Property sSLEMail(ByVal x As Integer) As String
    Property sPLContact(ByVal x As Integer) As String
    Property sPLSalute(ByVal x As Integer) As String
    Property sPLTel(ByVal x As Integer) As String
    Property sPLTelExt(ByVal x As Integer) As String
    Property sPLFax(ByVal x As Integer) As String
    Property sPLSaluteFlag(ByVal x As Integer) As String
    Property sPLEMail(ByVal x As Integer) As String
    Property dStDate() As Integer
    Property sPayVAT() As String
    Property sGetStmt() As String
    Property sCustType() As String
    Property sDynamicDiscount() As String
    Property sSalesPerson() As String
    Property sSendMail() As String
    Property cSLCrLimit() As Decimal
    Property dSLOldInvDate() As Integer
    Property cSLOldInvAmt() As Decimal
    Property dSLOldBatDate() As Integer
    Property SalesOrderAmount() As Decimal
    Property dSLLastSale() As Integer
    Property dSLLastPmt() As Integer
    Property SalesAveragePaymentDays() As Integer
    Property SalesAveragePaymentCalculated() As Integer
    Property sngSLLUDiscPerc() As Single
    Property sngSLStdDiscPerc() As Single
    Property iSLLUDiscDays() As Short
    Property iSLStdDiscDays() As Short
    Property cPLCrLimit() As Decimal
    Property dPLOldInvDate() As Integer
    Property cPLOldInvAmt() As Decimal
    Property dPLOldBatDate() As Integer
    Property PurchaseOrderAmount() As Decimal
    Property dPLLastPurch() As Integer
    Property dPLLastPmt() As Integer
    Property PurchaseAveragePaymentCalculated() As Integer
    Property PurchaseAveragePaymentDays() As Integer
    Property sngPLLUDiscPerc() As Single
    Property sngPLStdDiscPerc() As Single
    Property iPLLUDiscDays() As Short
    Property iPLStdDiscDays() As Short
    Property dStopDate() As Integer
    Property sStopWho() As String
    Property sOnStop() As String
    Property iStopDays() As Short
    Property sUseEPmt() As String
    Property sBACSRef() As String
    Property sBACSBeneficiary() As String
    Property sBACSBankName() As String
    Property sBACSSortCode() As String
    Property sBACSBankAcct() As String
    Property sBACSBuildSoc() As String
    Property sCCNum() As String
    Property CardIssueMonth() As Short
    Property iCCIssYear() As Short
    Property iCCExpMth() As Short
    Property iCCExpYear() As Short
    Property iCCIssueNo() As Short
    Property sCCType() As String
    Property sCCName() As String
    Property sCCCName() As String
    Property sCCAddr(ByVal x As Integer) As String
    Property sCCPostCode() As String
    Property sCCCountry() As String
    Property sDUNSNumber() As String
    Property sFlag(ByVal x As Integer) As String
    Property sIsVATRegd() As String
    Property IsCis() As String
    Property sSLAvgPmtDaysReset() As String
    Property sPLAvgPmtDaysReset() As String
    Property sEECCntryCode() As String
    Property sVATNum() As String
    Property SalesCategory() As String
    Property PurchaseCategory() As String
    Property lDefPLExpAcc(ByVal x As Integer) As Integer
    Property lDefSLIncAcc(ByVal x As Integer) As Integer
    Property sDefPLExpDep(ByVal x As Integer) As String
    Property sDefSLIncDep(ByVal x As Integer) As String
    Property sMarketCode() As String
    ''' <summary>
    ''' The year and period indexed amounts appear here too. A record object therefore holds the
    ''' full grid of sales, cost and purchase slots, not just the YTD totals.
    ''' </summary>
    Property cSales(
            ByVal Year As tasAccountingYear,
            ByVal Period As tasAccountingPeriod
                    ) As Decimal
    Property cCost(
            ByVal Year As tasAccountingYear,
            ByVal Period As tasAccountingPeriod
                    ) As Decimal
    Property cPurch(
            ByVal Year As tasAccountingYear,
            ByVal Period As tasAccountingPeriod
                    ) As Decimal
    Property cSLYtdSales() As Decimal
    Property cSLYtdCost() As Decimal
    Property cPLYtdPurch() As Decimal
    Property sLastUsedCurrency() As String
    Property sLastProtxTrxId() As String
    Property sLastProtxTrxCardNo() As String
    Property sBACSBIC() As String
    Property sBACSIBAN() As String
    Property sInactiveSL() As String
    Property sInactivePL() As String
    Property sChargeODueInterest() As String
    Property iCreditTerms() As Short
    Property sSLDefaultDelCode() As String
    Property sSuppRefForUs() As String
    Property iSLDefPmtMethod() As Short
    Property iPLDefPmtMethod() As Short
    Property sSLMobileNo(ByVal x As Integer) As String
    Property sPLMobileNo(ByVal x As Integer) As String
    Property sSLSkypeName(ByVal x As Integer) As String
    Property sPLSkypeName(ByVal x As Integer) As String
    Property sUnusedSpace() As String
    Property dtLastUpdated() As Double
    ''' <summary>
    ''' lUniqueID is the last field in both MTANAM interfaces, matching the field that key 9
    ''' searches on.
    ''' </summary>
    Property lUniqueID() As Integer

#End Region 'Fields

#Region "Methods"

    ''' <summary>
    ''' Clone here returns IMTANAMRecord, so copies of a record stay within the record-only
    ''' contract.
    ''' </summary>
    Function Clone() As IMTANAMRecord
#End Region 'Methods

End Interface 'IMTANAMRecord
#End Region 'IMTANAMRecord.vb

#Region "IMTANCAT.vb"

''' <summary>
''' Table contract for MTANCAT, with five fields and three keys. The field is named CategoryCode
''' while the key parameters call it sCat.
''' </summary>
Public Interface IMTANCAT

#Region "Fields"

    Property sParent() As String
    Property iReportOrder() As Short
    Property CategoryCode() As String
    Property sDesc() As String
    ''' <summary>
    ''' lNLAccounts is a single Integer, not an indexed property, unlike the indexed account members
    ''' on IMTANAM.
    ''' </summary>
    Property lNLAccounts() As Integer

#End Region 'Fields

#Region "Methods"

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANCAT
    Function CRC() As Integer

#End Region 'Methods

#Region "Properties"

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region 'Properties

#Region "Class Methods"

    Function ReIndex() As Boolean
    Function Open(
        ByVal DataPath As String,
        Optional ByVal FileName As String = "",
        Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
        Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone
                ) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0 and SearchByCat share the one-String signature, sCat, and PopulateKey0 takes no
    ''' arguments.
    ''' </summary>
    Sub SearchByKey0(ByVal sCat As String)
    Sub SearchByCat(ByVal sCat As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 orders by sParent first and sCat second. Finds on this key group categories under the
    ''' same parent.
    ''' </summary>
    Sub SearchByKey1(ByVal sParent As String,
        ByVal sCat As String)
    Sub SearchByParentCat(ByVal sParent As String,
        ByVal sCat As String)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 starts with the Short iReportOrder and then sCat. The key order follows iReportOrder
    ''' first and uses sCat only to separate equal report orders.
    ''' </summary>
    Sub SearchByKey2(ByVal iReportOrder As Short,
        ByVal sCat As String)
    Sub SearchByReportOrderCat(ByVal iReportOrder As Short,
        ByVal sCat As String)
    Sub PopulateKey2()
    ''' <summary>
    ''' These Find functions have the same shape as in IMTANAM: an optional btrLock defaulting to
    ''' None and a Boolean result.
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
    ''' InsertFromSimilarTable takes the concrete MTANCAT class, in the same way as the MTANAM
    ''' version.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANCAT) As Boolean

#End Region 'Class Methods

    Function Zap() As Boolean
End Interface 'IMTANCAT
#End Region 'IMTANCAT.vb

#Region "IMTANCATRecord.vb"

''' <summary>
''' Record-only counterpart of IMTANCAT, holding the same five fields in the same order, plus Clone.
''' </summary>
Public Interface IMTANCATRecord

#Region "Fields"
    Property sParent() As String
    Property iReportOrder() As Short
    Property CategoryCode() As String
    Property sDesc() As String
    Property lNLAccounts() As Integer

#End Region 'Fields

#Region "Methods"

    ''' <summary>
    ''' Clone returns IMTANCATRecord, the record contract, rather than the table interface.
    ''' </summary>
    Function Clone() As IMTANCATRecord
#End Region 'Methods

End Interface 'IMTANCATRecord
#End Region 'IMTANCATRecord.vb

#Region "IMTANLDEP.vb"

''' <summary>
''' Table contract for MTANLDEP. It has two String fields and a single key on sNLDept.
''' </summary>
Public Interface IMTANLDEP

#Region "Fields"

    Property sNLDept() As String
    Property sDescription() As String

#End Region 'Fields

#Region "Methods"

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANLDEP
    Function CRC() As Integer

#End Region 'Methods

#Region "Properties"

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region 'Properties

#Region "Class Methods"

    Function ReIndex() As Boolean
    Function Open(
        ByVal DataPath As String,
        Optional ByVal FileName As String = "",
        Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
        Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone
                ) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 is the only key this table declares. SearchByKey0 and SearchByNLDept take the same
    ''' single String.
    ''' </summary>
    Sub SearchByKey0(ByVal sNLDept As String)
    Sub SearchByNLDept(ByVal sNLDept As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' With just one key, every Find call on this table positions by sNLDept.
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
    ''' InsertFromSimilarTable takes the concrete MTANLDEP class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANLDEP) As Boolean

#End Region 'Class Methods

    Function Zap() As Boolean
End Interface 'IMTANLDEP
#End Region 'IMTANLDEP.vb

#Region "IMTANLDEPRecord.vb"

''' <summary>
''' Record-only counterpart of IMTANLDEP, with the same two fields plus Clone.
''' </summary>
Public Interface IMTANLDEPRecord

#Region "Fields"
    Property sNLDept() As String
    Property sDescription() As String

#End Region 'Fields

#Region "Methods"

    ''' <summary>
    ''' Clone returns IMTANLDEPRecord.
    ''' </summary>
    Function Clone() As IMTANLDEPRecord
#End Region 'Methods

End Interface 'IMTANLDEPRecord
#End Region 'IMTANLDEPRecord.vb

#Region "IMTANLDS.vb"

''' <summary>
''' Table contract for MTANLDS. The String field sNLDept is indexed by an Integer, so one record
''' carries several sNLDept values under one sType and sCode pair.
''' </summary>
Public Interface IMTANLDS

#Region "Fields"

    Property sType() As String
    Property sCode() As String
    Property sDesc() As String
    ''' <summary>
    ''' sNLDept here takes an Integer index with no declared range, unlike the scalar sNLDept key
    ''' field of IMTANLDEP.
    ''' </summary>
    Property sNLDept(ByVal x As Integer) As String
    Property sUnused() As String

#End Region 'Fields

#Region "Methods"

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANLDS
    Function CRC() As Integer

#End Region 'Methods

#Region "Properties"

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region 'Properties

#Region "Class Methods"

    Function ReIndex() As Boolean
    Function Open(
        ByVal DataPath As String,
        Optional ByVal FileName As String = "",
        Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
        Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone
                ) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Key 0 is composite, with sType first and sCode second. SearchByTypeCode takes the same two
    ''' Strings in the same order.
    ''' </summary>
    Sub SearchByKey0(ByVal sType As String,
        ByVal sCode As String)
    Sub SearchByTypeCode(ByVal sType As String,
        ByVal sCode As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' All Find functions here use the single composite key above, with an optional btrLock
    ''' defaulting to None.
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
    ''' InsertFromSimilarTable takes the concrete MTANLDS class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANLDS) As Boolean

#End Region 'Class Methods

    Function Zap() As Boolean
End Interface 'IMTANLDS
#End Region 'IMTANLDS.vb

#Region "IMTANLDSRecord.vb"

''' <summary>
''' Record-only counterpart of IMTANLDS, including the indexed sNLDept property, plus Clone.
''' </summary>
Public Interface IMTANLDSRecord

#Region "Fields"
    Property sType() As String
    Property sCode() As String
    Property sDesc() As String
    Property sNLDept(ByVal x As Integer) As String
    Property sUnused() As String

#End Region 'Fields

#Region "Methods"

    ''' <summary>
    ''' Clone returns IMTANLDSRecord.
    ''' </summary>
    Function Clone() As IMTANLDSRecord
#End Region 'Methods

End Interface 'IMTANLDSRecord
#End Region 'IMTANLDSRecord.vb

#Region "IMTANOTES.vb"

''' <summary>
''' Table contract for MTANOTES. Its three keys are an Integer lNoteID, a type, batch and date-time
''' triple, and a code and date-time pair.
''' </summary>
Public Interface IMTANOTES

#Region "Fields"

    Property lNoteID() As Integer
    Property sType() As String
    Property lBatch() As Integer
    ''' <summary>
    ''' dtDateTime is a Double, so a key value can include a fractional part. Exact-match searches
    ''' must supply the same Double to match.
    ''' </summary>
    Property dtDateTime() As Double
    Property sCode() As String
    Property NoteAuthor() As String
    Property sNote() As String

#End Region 'Fields

#Region "Methods"

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTANOTES
    Function CRC() As Integer

#End Region 'Methods

#Region "Properties"

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region 'Properties

#Region "Class Methods"

    Function ReIndex() As Boolean
    Function Open(
        ByVal DataPath As String,
        Optional ByVal FileName As String = "",
        Optional ByVal OpenMode As btrOpen = btrOpen.Normal,
        Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone
                ) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0 and SearchByNoteID both take only the Integer lNoteID.
    ''' </summary>
    Sub SearchByKey0(ByVal lNoteID As Integer)
    Sub SearchByNoteID(ByVal lNoteID As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 has three parts, sType, lBatch and dtDateTime, in that order. Notes of one type and
    ''' batch sort by dtDateTime within the key.
    ''' </summary>
    Sub SearchByKey1(ByVal sType As String,
        ByVal lBatch As Integer,
        ByVal dtDateTime As Double)
    ''' <summary>
    ''' SearchByTypeBatchtDateTime is the named twin of SearchByKey1, with identical parameters.
    ''' </summary>
    Sub SearchByTypeBatchtDateTime(ByVal sType As String,
        ByVal lBatch As Integer,
        ByVal dtDateTime As Double)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 orders by sCode and then dtDateTime, so the notes for one code sort by dtDateTime
    ''' within that code.
    ''' </summary>
    Sub SearchByKey2(ByVal sCode As String,
        ByVal dtDateTime As Double)
    Sub SearchByCodetDateTime(ByVal sCode As String,
        ByVal dtDateTime As Double)
    Sub PopulateKey2()
    ''' <summary>
    ''' The Find functions keep the same signature as in the other tables, with an optional btrLock
    ''' defaulting to None and a Boolean result.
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
    ''' InsertFromSimilarTable takes the concrete MTANOTES class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTANOTES) As Boolean

#End Region 'Class Methods

    Function Zap() As Boolean
End Interface 'IMTANOTES
#End Region 'IMTANOTES.vb

#Region "IMTANOTESRecord.vb"

''' <summary>
''' Record-only counterpart of IMTANOTES, with the seven fields in the same order plus Clone.
''' </summary>
Public Interface IMTANOTESRecord

#Region "Fields"
    Property lNoteID() As Integer
    Property sType() As String
    Property lBatch() As Integer
    Property dtDateTime() As Double
    Property sCode() As String
    Property NoteAuthor() As String
    Property sNote() As String

#End Region 'Fields

#Region "Methods"

    ''' <summary>
    ''' Clone returns IMTANOTESRecord, keeping copies within the record-only contract.
    ''' </summary>
    Function Clone() As IMTANOTESRecord
#End Region 'Methods

End Interface 'IMTANOTESRecord
#End Region 'IMTANOTESRecord.vb

#End Region 'ANAL File Base Definition
