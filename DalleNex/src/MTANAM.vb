''' <summary>
''' Wraps LedgerCodeTable behind IMTANAM. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTANAM : Implements IMTANAM
    ''' <summary>
    ''' DataFile is created once per instance in the constructor and never replaced. Open, the
    ''' Search and Populate key setters, the Find family, Update, Insert, Zap and Close all go
    ''' through this one object. Any key a Search or Populate call writes is therefore held here
    ''' until a later Find uses it, because the Find methods take no key argument of their own.
    ''' </summary>
    Dim DataFile As LedgerCodeTable
    ''' <summary>
    ''' Every property getter and setter dereferences this field, so it has to be assigned before
    ''' any property runs; the constructor sees to that. Open reassigns it too, as well as Find and
    ''' Insert. Update, Zap, Close and all the Search and Populate calls leave it pointing at the
    ''' same object as before.
    ''' </summary>
    Friend Record As AccountRecord
    ''' <summary>
    ''' The constructor builds the table object and takes its current record, but it never calls
    ''' Open. Until Open runs, the table has no DataPath, so the property setters can only be used
    ''' to fill Record, for example before Clone or before an Insert on an opened instance.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New LedgerCodeTable
            ' Binding Record here, before any Open, is what lets Clone write into a brand-new
            ' instance straight after New. It also lets a caller fill properties on a fresh
            ' instance without first opening or finding anything.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each scalar property below follows one pattern: the getter returns the named field of
    ''' whatever record Record points to at that moment, and the setter writes that field. Nothing
    ''' in these properties calls DataFile, so an assignment alone is not passed to the table;
    ''' Update or Insert is the step that involves DataFile. Because Open, Find and Insert reassign
    ''' Record, read values after those calls rather than holding on to an earlier record reference.
    ''' </summary>
    Public Property sSLCode() As String Implements IMTANAM.sSLCode
        Get
            ' The result is returned by assigning to the property name. No trimming, padding or
            ' case change is applied here, so callers see exactly what the record field holds,
            ' including any fixed-width padding the record may keep.
            sSLCode = Record.sSLCode
        End Get
        Set(ByVal Value As String)
            Record.sSLCode = Value
        End Set
    End Property
    Public Property sPLCode() As String Implements IMTANAM.sPLCode
        Get
            sPLCode = Record.sPLCode
        End Get
        Set(ByVal Value As String)
            Record.sPLCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting sName changes only the bound record. To look a record up by name, the value has to
    ''' go through SearchByName or SearchByKey8 and then a Find, because the Find methods read the
    ''' key from DataFile, not from this property.
    ''' </summary>
    Public Property sName() As String Implements IMTANAM.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sSLPostCode() As String Implements IMTANAM.sSLPostCode
        Get
            sSLPostCode = Record.sSLPostCode
        End Get
        Set(ByVal Value As String)
            Record.sSLPostCode = Value
        End Set
    End Property
    Public Property sPLPostCode() As String Implements IMTANAM.sPLPostCode
        Get
            sPLPostCode = Record.sPLPostCode
        End Get
        Set(ByVal Value As String)
            Record.sPLPostCode = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTANAM.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    Public Property sWebSite() As String Implements IMTANAM.sWebSite
        Get
            sWebSite = Record.sWebSite
        End Get
        Set(ByVal Value As String)
            Record.sWebSite = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed properties pass x to the record's own indexer unchanged, and this class does no
    ''' bounds check. The valid range of x, and what happens outside it, are decided entirely by the
    ''' record.
    ''' </summary>
    Public Property sSLContact(ByVal x As Integer) As String Implements IMTANAM.sSLContact
        Get
            sSLContact = Record.sSLContact(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLContact(x) = Value
        End Set
    End Property
    Public Property sSLSalute(ByVal x As Integer) As String Implements IMTANAM.sSLSalute
        Get
            sSLSalute = Record.sSLSalute(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLSalute(x) = Value
        End Set
    End Property
    Public Property sSLTel(ByVal x As Integer) As String Implements IMTANAM.sSLTel
        Get
            sSLTel = Record.sSLTel(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLTel(x) = Value
        End Set
    End Property
    Public Property sSLTelExt(ByVal x As Integer) As String Implements IMTANAM.sSLTelExt
        Get
            sSLTelExt = Record.sSLTelExt(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLTelExt(x) = Value
        End Set
    End Property
    Public Property sSLFax(ByVal x As Integer) As String Implements IMTANAM.sSLFax
        Get
            sSLFax = Record.sSLFax(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLFax(x) = Value
        End Set
    End Property
    Public Property sSLSaluteFlag(ByVal x As Integer) As String Implements IMTANAM.sSLSaluteFlag
        Get
            sSLSaluteFlag = Record.sSLSaluteFlag(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLSaluteFlag(x) = Value
        End Set
    End Property
    Public Property sSLEMail(ByVal x As Integer) As String Implements IMTANAM.sSLEMail
        Get
            sSLEMail = Record.sSLEMail(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLEMail(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' The sPL contact members from here to sPLEMail mirror the sSL group above member for member.
    ''' Each takes the same kind of x index and reads or writes a separate record field, so setting
    ''' one side never changes the other.
    ''' </summary>
    Public Property sPLContact(ByVal x As Integer) As String Implements IMTANAM.sPLContact
        Get
            sPLContact = Record.sPLContact(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLContact(x) = Value
        End Set
    End Property
    Public Property sPLSalute(ByVal x As Integer) As String Implements IMTANAM.sPLSalute
        Get
            sPLSalute = Record.sPLSalute(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLSalute(x) = Value
        End Set
    End Property
    Public Property sPLTel(ByVal x As Integer) As String Implements IMTANAM.sPLTel
        Get
            sPLTel = Record.sPLTel(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLTel(x) = Value
        End Set
    End Property
    Public Property sPLTelExt(ByVal x As Integer) As String Implements IMTANAM.sPLTelExt
        Get
            sPLTelExt = Record.sPLTelExt(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLTelExt(x) = Value
        End Set
    End Property
    Public Property sPLFax(ByVal x As Integer) As String Implements IMTANAM.sPLFax
        Get
            sPLFax = Record.sPLFax(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLFax(x) = Value
        End Set
    End Property
    Public Property sPLSaluteFlag(ByVal x As Integer) As String Implements IMTANAM.sPLSaluteFlag
        Get
            sPLSaluteFlag = Record.sPLSaluteFlag(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLSaluteFlag(x) = Value
        End Set
    End Property
    Public Property sPLEMail(ByVal x As Integer) As String Implements IMTANAM.sPLEMail
        Get
            sPLEMail = Record.sPLEMail(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLEMail(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Members with a d prefix are typed Integer, not Date, and the value passes through with no
    ''' conversion. A caller must therefore supply and interpret the number in whatever form the
    ''' record stores.
    ''' </summary>
    Public Property dStDate() As Integer Implements IMTANAM.dStDate
        Get
            dStDate = Record.dStDate
        End Get
        Set(ByVal Value As Integer)
            Record.dStDate = Value
        End Set
    End Property
    Public Property sPayVAT() As String Implements IMTANAM.sPayVAT
        Get
            sPayVAT = Record.sPayVAT
        End Get
        Set(ByVal Value As String)
            Record.sPayVAT = Value
        End Set
    End Property
    Public Property sGetStmt() As String Implements IMTANAM.sGetStmt
        Get
            sGetStmt = Record.sGetStmt
        End Get
        Set(ByVal Value As String)
            Record.sGetStmt = Value
        End Set
    End Property
    Public Property sCustType() As String Implements IMTANAM.sCustType
        Get
            sCustType = Record.sCustType
        End Get
        Set(ByVal Value As String)
            Record.sCustType = Value
        End Set
    End Property
    Public Property sDynamicDiscount() As String Implements IMTANAM.sDynamicDiscount
        Get
            sDynamicDiscount = Record.sDynamicDiscount
        End Get
        Set(ByVal Value As String)
            Record.sDynamicDiscount = Value
        End Set
    End Property
    Public Property sSalesPerson() As String Implements IMTANAM.sSalesPerson
        Get
            sSalesPerson = Record.sSalesPerson
        End Get
        Set(ByVal Value As String)
            Record.sSalesPerson = Value
        End Set
    End Property
    Public Property sSendMail() As String Implements IMTANAM.sSendMail
        Get
            sSendMail = Record.sSendMail
        End Get
        Set(ByVal Value As String)
            Record.sSendMail = Value
        End Set
    End Property
    ''' <summary>
    ''' Decimal values pass through unrounded in both directions. Any limit on scale or precision
    ''' comes from the record field, not from this property.
    ''' </summary>
    Public Property cSLCrLimit() As Decimal Implements IMTANAM.cSLCrLimit
        Get
            cSLCrLimit = Record.cSLCrLimit
        End Get
        Set(ByVal Value As Decimal)
            Record.cSLCrLimit = Value
        End Set
    End Property
    Public Property dSLOldInvDate() As Integer Implements IMTANAM.dSLOldInvDate
        Get
            dSLOldInvDate = Record.dSLOldInvDate
        End Get
        Set(ByVal Value As Integer)
            Record.dSLOldInvDate = Value
        End Set
    End Property
    Public Property cSLOldInvAmt() As Decimal Implements IMTANAM.cSLOldInvAmt
        Get
            cSLOldInvAmt = Record.cSLOldInvAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cSLOldInvAmt = Value
        End Set
    End Property
    Public Property dSLOldBatDate() As Integer Implements IMTANAM.dSLOldBatDate
        Get
            dSLOldBatDate = Record.dSLOldBatDate
        End Get
        Set(ByVal Value As Integer)
            Record.dSLOldBatDate = Value
        End Set
    End Property
    ''' <summary>
    ''' SalesOrderAmount is a stored field like the others. Nothing in this class adds it up from
    ''' orders, so it only changes when a caller assigns it.
    ''' </summary>
    Public Property SalesOrderAmount() As Decimal Implements IMTANAM.SalesOrderAmount
        Get
            SalesOrderAmount = Record.SalesOrderAmount
        End Get
        Set(ByVal Value As Decimal)
            Record.SalesOrderAmount = Value
        End Set
    End Property
    Public Property dSLLastSale() As Integer Implements IMTANAM.dSLLastSale
        Get
            dSLLastSale = Record.dSLLastSale
        End Get
        Set(ByVal Value As Integer)
            Record.dSLLastSale = Value
        End Set
    End Property
    Public Property dSLLastPmt() As Integer Implements IMTANAM.dSLLastPmt
        Get
            dSLLastPmt = Record.dSLLastPmt
        End Get
        Set(ByVal Value As Integer)
            Record.dSLLastPmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Both average-payment members are plain stored Integers. Neither is computed from the other
    ''' or from the dates above within this class, so keeping them consistent is up to the caller.
    ''' </summary>
    Public Property SalesAveragePaymentDays() As Integer Implements IMTANAM.SalesAveragePaymentDays
        Get
            SalesAveragePaymentDays = Record.SalesAveragePaymentDays
        End Get
        Set(ByVal Value As Integer)
            Record.SalesAveragePaymentDays = Value
        End Set
    End Property
    Public Property SalesAveragePaymentCalculated() As Integer Implements IMTANAM.SalesAveragePaymentCalculated
        Get
            SalesAveragePaymentCalculated = Record.SalesAveragePaymentCalculated
        End Get
        Set(ByVal Value As Integer)
            Record.SalesAveragePaymentCalculated = Value
        End Set
    End Property
    ''' <summary>
    ''' Single keeps about seven significant digits. A percentage such as 2.5 round-trips exactly,
    ''' but 0.1 is held as the nearest Single value, so compare these percentages with a tolerance
    ''' rather than with equality.
    ''' </summary>
    Public Property sngSLLUDiscPerc() As Single Implements IMTANAM.sngSLLUDiscPerc
        Get
            sngSLLUDiscPerc = Record.sngSLLUDiscPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngSLLUDiscPerc = Value
        End Set
    End Property
    Public Property sngSLStdDiscPerc() As Single Implements IMTANAM.sngSLStdDiscPerc
        Get
            sngSLStdDiscPerc = Record.sngSLStdDiscPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngSLStdDiscPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' Short limits these values to -32768 through 32767. A caller converting a larger Integer,
    ''' such as 40000, gets an OverflowException at the conversion, before this setter ever runs.
    ''' </summary>
    Public Property iSLLUDiscDays() As Short Implements IMTANAM.iSLLUDiscDays
        Get
            iSLLUDiscDays = Record.iSLLUDiscDays
        End Get
        Set(ByVal Value As Short)
            Record.iSLLUDiscDays = Value
        End Set
    End Property
    Public Property iSLStdDiscDays() As Short Implements IMTANAM.iSLStdDiscDays
        Get
            iSLStdDiscDays = Record.iSLStdDiscDays
        End Get
        Set(ByVal Value As Short)
            Record.iSLStdDiscDays = Value
        End Set
    End Property
    ''' <summary>
    ''' The cPL credit, invoice and batch members below mirror the cSL and dSL members above. Each
    ''' reads its own field, so updating one side leaves the other side untouched.
    ''' </summary>
    Public Property cPLCrLimit() As Decimal Implements IMTANAM.cPLCrLimit
        Get
            cPLCrLimit = Record.cPLCrLimit
        End Get
        Set(ByVal Value As Decimal)
            Record.cPLCrLimit = Value
        End Set
    End Property
    Public Property dPLOldInvDate() As Integer Implements IMTANAM.dPLOldInvDate
        Get
            dPLOldInvDate = Record.dPLOldInvDate
        End Get
        Set(ByVal Value As Integer)
            Record.dPLOldInvDate = Value
        End Set
    End Property
    Public Property cPLOldInvAmt() As Decimal Implements IMTANAM.cPLOldInvAmt
        Get
            cPLOldInvAmt = Record.cPLOldInvAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cPLOldInvAmt = Value
        End Set
    End Property
    Public Property dPLOldBatDate() As Integer Implements IMTANAM.dPLOldBatDate
        Get
            dPLOldBatDate = Record.dPLOldBatDate
        End Get
        Set(ByVal Value As Integer)
            Record.dPLOldBatDate = Value
        End Set
    End Property
    Public Property PurchaseOrderAmount() As Decimal Implements IMTANAM.PurchaseOrderAmount
        Get
            PurchaseOrderAmount = Record.PurchaseOrderAmount
        End Get
        Set(ByVal Value As Decimal)
            Record.PurchaseOrderAmount = Value
        End Set
    End Property
    Public Property dPLLastPurch() As Integer Implements IMTANAM.dPLLastPurch
        Get
            dPLLastPurch = Record.dPLLastPurch
        End Get
        Set(ByVal Value As Integer)
            Record.dPLLastPurch = Value
        End Set
    End Property
    Public Property dPLLastPmt() As Integer Implements IMTANAM.dPLLastPmt
        Get
            dPLLastPmt = Record.dPLLastPmt
        End Get
        Set(ByVal Value As Integer)
            Record.dPLLastPmt = Value
        End Set
    End Property
    Public Property PurchaseAveragePaymentCalculated() As Integer Implements IMTANAM.PurchaseAveragePaymentCalculated
        Get
            PurchaseAveragePaymentCalculated = Record.PurchaseAveragePaymentCalculated
        End Get
        Set(ByVal Value As Integer)
            Record.PurchaseAveragePaymentCalculated = Value
        End Set
    End Property
    Public Property PurchaseAveragePaymentDays() As Integer Implements IMTANAM.PurchaseAveragePaymentDays
        Get
            PurchaseAveragePaymentDays = Record.PurchaseAveragePaymentDays
        End Get
        Set(ByVal Value As Integer)
            Record.PurchaseAveragePaymentDays = Value
        End Set
    End Property
    Public Property sngPLLUDiscPerc() As Single Implements IMTANAM.sngPLLUDiscPerc
        Get
            sngPLLUDiscPerc = Record.sngPLLUDiscPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngPLLUDiscPerc = Value
        End Set
    End Property
    Public Property sngPLStdDiscPerc() As Single Implements IMTANAM.sngPLStdDiscPerc
        Get
            sngPLStdDiscPerc = Record.sngPLStdDiscPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngPLStdDiscPerc = Value
        End Set
    End Property
    Public Property iPLLUDiscDays() As Short Implements IMTANAM.iPLLUDiscDays
        Get
            iPLLUDiscDays = Record.iPLLUDiscDays
        End Get
        Set(ByVal Value As Short)
            Record.iPLLUDiscDays = Value
        End Set
    End Property
    Public Property iPLStdDiscDays() As Short Implements IMTANAM.iPLStdDiscDays
        Get
            iPLStdDiscDays = Record.iPLStdDiscDays
        End Get
        Set(ByVal Value As Short)
            Record.iPLStdDiscDays = Value
        End Set
    End Property
    ''' <summary>
    ''' The stop members (dStopDate, sStopWho, sOnStop, iStopDays) are separate fields. This class
    ''' sets none of them from another, so marking a record stopped means assigning each one the
    ''' caller needs.
    ''' </summary>
    Public Property dStopDate() As Integer Implements IMTANAM.dStopDate
        Get
            dStopDate = Record.dStopDate
        End Get
        Set(ByVal Value As Integer)
            Record.dStopDate = Value
        End Set
    End Property
    Public Property sStopWho() As String Implements IMTANAM.sStopWho
        Get
            sStopWho = Record.sStopWho
        End Get
        Set(ByVal Value As String)
            Record.sStopWho = Value
        End Set
    End Property
    Public Property sOnStop() As String Implements IMTANAM.sOnStop
        Get
            sOnStop = Record.sOnStop
        End Get
        Set(ByVal Value As String)
            Record.sOnStop = Value
        End Set
    End Property
    Public Property iStopDays() As Short Implements IMTANAM.iStopDays
        Get
            iStopDays = Record.iStopDays
        End Get
        Set(ByVal Value As Short)
            Record.iStopDays = Value
        End Set
    End Property
    Public Property sUseEPmt() As String Implements IMTANAM.sUseEPmt
        Get
            sUseEPmt = Record.sUseEPmt
        End Get
        Set(ByVal Value As String)
            Record.sUseEPmt = Value
        End Set
    End Property
    Public Property sBACSRef() As String Implements IMTANAM.sBACSRef
        Get
            sBACSRef = Record.sBACSRef
        End Get
        Set(ByVal Value As String)
            Record.sBACSRef = Value
        End Set
    End Property
    Public Property sBACSBeneficiary() As String Implements IMTANAM.sBACSBeneficiary
        Get
            sBACSBeneficiary = Record.sBACSBeneficiary
        End Get
        Set(ByVal Value As String)
            Record.sBACSBeneficiary = Value
        End Set
    End Property
    Public Property sBACSBankName() As String Implements IMTANAM.sBACSBankName
        Get
            sBACSBankName = Record.sBACSBankName
        End Get
        Set(ByVal Value As String)
            Record.sBACSBankName = Value
        End Set
    End Property
    Public Property sBACSSortCode() As String Implements IMTANAM.sBACSSortCode
        Get
            sBACSSortCode = Record.sBACSSortCode
        End Get
        Set(ByVal Value As String)
            Record.sBACSSortCode = Value
        End Set
    End Property
    Public Property sBACSBankAcct() As String Implements IMTANAM.sBACSBankAcct
        Get
            sBACSBankAcct = Record.sBACSBankAcct
        End Get
        Set(ByVal Value As String)
            Record.sBACSBankAcct = Value
        End Set
    End Property
    Public Property sBACSBuildSoc() As String Implements IMTANAM.sBACSBuildSoc
        Get
            sBACSBuildSoc = Record.sBACSBuildSoc
        End Get
        Set(ByVal Value As String)
            Record.sBACSBuildSoc = Value
        End Set
    End Property
    Public Property sCCNum() As String Implements IMTANAM.sCCNum
        Get
            sCCNum = Record.sCCNum
        End Get
        Set(ByVal Value As String)
            Record.sCCNum = Value
        End Set
    End Property
    ''' <summary>
    ''' CardIssueMonth breaks the prefix naming of its neighbours but follows the same pattern: a
    ''' Short passed straight to and from the record.
    ''' </summary>
    Public Property CardIssueMonth() As Short Implements IMTANAM.CardIssueMonth
        Get
            CardIssueMonth = Record.CardIssueMonth
        End Get
        Set(ByVal Value As Short)
            Record.CardIssueMonth = Value
        End Set
    End Property
    Public Property iCCIssYear() As Short Implements IMTANAM.iCCIssYear
        Get
            iCCIssYear = Record.iCCIssYear
        End Get
        Set(ByVal Value As Short)
            Record.iCCIssYear = Value
        End Set
    End Property
    Public Property iCCExpMth() As Short Implements IMTANAM.iCCExpMth
        Get
            iCCExpMth = Record.iCCExpMth
        End Get
        Set(ByVal Value As Short)
            Record.iCCExpMth = Value
        End Set
    End Property
    Public Property iCCExpYear() As Short Implements IMTANAM.iCCExpYear
        Get
            iCCExpYear = Record.iCCExpYear
        End Get
        Set(ByVal Value As Short)
            Record.iCCExpYear = Value
        End Set
    End Property
    Public Property iCCIssueNo() As Short Implements IMTANAM.iCCIssueNo
        Get
            iCCIssueNo = Record.iCCIssueNo
        End Get
        Set(ByVal Value As Short)
            Record.iCCIssueNo = Value
        End Set
    End Property
    Public Property sCCType() As String Implements IMTANAM.sCCType
        Get
            sCCType = Record.sCCType
        End Get
        Set(ByVal Value As String)
            Record.sCCType = Value
        End Set
    End Property
    Public Property sCCName() As String Implements IMTANAM.sCCName
        Get
            sCCName = Record.sCCName
        End Get
        Set(ByVal Value As String)
            Record.sCCName = Value
        End Set
    End Property
    Public Property sCCCName() As String Implements IMTANAM.sCCCName
        Get
            sCCCName = Record.sCCCName
        End Get
        Set(ByVal Value As String)
            Record.sCCCName = Value
        End Set
    End Property
    ''' <summary>
    ''' sCCAddr is indexed like the contact members. Each x selects one entry, and the record's
    ''' indexer decides the valid x values.
    ''' </summary>
    Public Property sCCAddr(ByVal x As Integer) As String Implements IMTANAM.sCCAddr
        Get
            sCCAddr = Record.sCCAddr(x)
        End Get
        Set(ByVal Value As String)
            Record.sCCAddr(x) = Value
        End Set
    End Property
    Public Property sCCPostCode() As String Implements IMTANAM.sCCPostCode
        Get
            sCCPostCode = Record.sCCPostCode
        End Get
        Set(ByVal Value As String)
            Record.sCCPostCode = Value
        End Set
    End Property
    Public Property sCCCountry() As String Implements IMTANAM.sCCCountry
        Get
            sCCCountry = Record.sCCCountry
        End Get
        Set(ByVal Value As String)
            Record.sCCCountry = Value
        End Set
    End Property
    Public Property sDUNSNumber() As String Implements IMTANAM.sDUNSNumber
        Get
            sDUNSNumber = Record.sDUNSNumber
        End Get
        Set(ByVal Value As String)
            Record.sDUNSNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' sFlag takes an index, so each x addresses its own string flag in the record; this class
    ''' gives no meaning to any particular x.
    ''' </summary>
    Public Property sFlag(ByVal x As Integer) As String Implements IMTANAM.sFlag
        Get
            sFlag = Record.sFlag(x)
        End Get
        Set(ByVal Value As String)
            Record.sFlag(x) = Value
        End Set
    End Property
    Public Property sIsVATRegd() As String Implements IMTANAM.sIsVATRegd
        Get
            sIsVATRegd = Record.sIsVATRegd
        End Get
        Set(ByVal Value As String)
            Record.sIsVATRegd = Value
        End Set
    End Property
    Public Property IsCis() As String Implements IMTANAM.IsCis
        Get
            IsCis = Record.IsCis
        End Get
        Set(ByVal Value As String)
            Record.IsCis = Value
        End Set
    End Property
    Public Property sSLAvgPmtDaysReset() As String Implements IMTANAM.sSLAvgPmtDaysReset
        Get
            sSLAvgPmtDaysReset = Record.sSLAvgPmtDaysReset
        End Get
        Set(ByVal Value As String)
            Record.sSLAvgPmtDaysReset = Value
        End Set
    End Property
    Public Property sPLAvgPmtDaysReset() As String Implements IMTANAM.sPLAvgPmtDaysReset
        Get
            sPLAvgPmtDaysReset = Record.sPLAvgPmtDaysReset
        End Get
        Set(ByVal Value As String)
            Record.sPLAvgPmtDaysReset = Value
        End Set
    End Property
    Public Property sEECCntryCode() As String Implements IMTANAM.sEECCntryCode
        Get
            sEECCntryCode = Record.sEECCntryCode
        End Get
        Set(ByVal Value As String)
            Record.sEECCntryCode = Value
        End Set
    End Property
    Public Property sVATNum() As String Implements IMTANAM.sVATNum
        Get
            sVATNum = Record.sVATNum
        End Get
        Set(ByVal Value As String)
            Record.sVATNum = Value
        End Set
    End Property
    Public Property SalesCategory() As String Implements IMTANAM.SalesCategory
        Get
            SalesCategory = Record.SalesCategory
        End Get
        Set(ByVal Value As String)
            Record.SalesCategory = Value
        End Set
    End Property
    Public Property PurchaseCategory() As String Implements IMTANAM.PurchaseCategory
        Get
            PurchaseCategory = Record.PurchaseCategory
        End Get
        Set(ByVal Value As String)
            Record.PurchaseCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' These four indexed members keep Integer and String entries per x. The Integer ones convert
    ''' implicitly from Short or Byte on the caller's side, but a Long narrows and can overflow.
    ''' </summary>
    Public Property lDefPLExpAcc(ByVal x As Integer) As Integer Implements IMTANAM.lDefPLExpAcc
        Get
            lDefPLExpAcc = Record.lDefPLExpAcc(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lDefPLExpAcc(x) = Value
        End Set
    End Property
    Public Property lDefSLIncAcc(ByVal x As Integer) As Integer Implements IMTANAM.lDefSLIncAcc
        Get
            lDefSLIncAcc = Record.lDefSLIncAcc(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lDefSLIncAcc(x) = Value
        End Set
    End Property
    Public Property sDefPLExpDep(ByVal x As Integer) As String Implements IMTANAM.sDefPLExpDep
        Get
            sDefPLExpDep = Record.sDefPLExpDep(x)
        End Get
        Set(ByVal Value As String)
            Record.sDefPLExpDep(x) = Value
        End Set
    End Property
    Public Property sDefSLIncDep(ByVal x As Integer) As String Implements IMTANAM.sDefSLIncDep
        Get
            sDefSLIncDep = Record.sDefSLIncDep(x)
        End Get
        Set(ByVal Value As String)
            Record.sDefSLIncDep(x) = Value
        End Set
    End Property
    Public Property sMarketCode() As String Implements IMTANAM.sMarketCode
        Get
            sMarketCode = Record.sMarketCode
        End Get
        Set(ByVal Value As String)
            Record.sMarketCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Year and Period are enum values handed to the record's indexer exactly as given, so each
    ''' pair selects the Decimal the record keeps for that combination. cCost and cPurch below take
    ''' the same pair of arguments.
    ''' </summary>
    Public Property cSales(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTANAM.cSales
        Get
            cSales = Record.cSales(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cSales(Year, Period) = Value
        End Set
    End Property
    Public Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTANAM.cCost
        Get
            cCost = Record.cCost(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCost(Year, Period) = Value
        End Set
    End Property
    Public Property cPurch(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTANAM.cPurch
        Get
            cPurch = Record.cPurch(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cPurch(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' cSLYtdSales is its own stored field and is not summed from cSales here. Setting one leaves
    ''' the other unchanged, and the same holds for cSLYtdCost and cPLYtdPurch.
    ''' </summary>
    Public Property cSLYtdSales() As Decimal Implements IMTANAM.cSLYtdSales
        Get
            cSLYtdSales = Record.cSLYtdSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cSLYtdSales = Value
        End Set
    End Property
    Public Property cSLYtdCost() As Decimal Implements IMTANAM.cSLYtdCost
        Get
            cSLYtdCost = Record.cSLYtdCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cSLYtdCost = Value
        End Set
    End Property
    Public Property cPLYtdPurch() As Decimal Implements IMTANAM.cPLYtdPurch
        Get
            cPLYtdPurch = Record.cPLYtdPurch
        End Get
        Set(ByVal Value As Decimal)
            Record.cPLYtdPurch = Value
        End Set
    End Property
    Public Property sLastUsedCurrency() As String Implements IMTANAM.sLastUsedCurrency
        Get
            sLastUsedCurrency = Record.sLastUsedCurrency
        End Get
        Set(ByVal Value As String)
            Record.sLastUsedCurrency = Value
        End Set
    End Property
    Public Property sLastProtxTrxId() As String Implements IMTANAM.sLastProtxTrxId
        Get
            sLastProtxTrxId = Record.sLastProtxTrxId
        End Get
        Set(ByVal Value As String)
            Record.sLastProtxTrxId = Value
        End Set
    End Property
    Public Property sLastProtxTrxCardNo() As String Implements IMTANAM.sLastProtxTrxCardNo
        Get
            sLastProtxTrxCardNo = Record.sLastProtxTrxCardNo
        End Get
        Set(ByVal Value As String)
            Record.sLastProtxTrxCardNo = Value
        End Set
    End Property
    Public Property sBACSBIC() As String Implements IMTANAM.sBACSBIC
        Get
            sBACSBIC = Record.sBACSBIC
        End Get
        Set(ByVal Value As String)
            Record.sBACSBIC = Value
        End Set
    End Property
    Public Property sBACSIBAN() As String Implements IMTANAM.sBACSIBAN
        Get
            sBACSIBAN = Record.sBACSIBAN
        End Get
        Set(ByVal Value As String)
            Record.sBACSIBAN = Value
        End Set
    End Property
    Public Property sInactiveSL() As String Implements IMTANAM.sInactiveSL
        Get
            sInactiveSL = Record.sInactiveSL
        End Get
        Set(ByVal Value As String)
            Record.sInactiveSL = Value
        End Set
    End Property
    Public Property sInactivePL() As String Implements IMTANAM.sInactivePL
        Get
            sInactivePL = Record.sInactivePL
        End Get
        Set(ByVal Value As String)
            Record.sInactivePL = Value
        End Set
    End Property
    Public Property sChargeODueInterest() As String Implements IMTANAM.sChargeODueInterest
        Get
            sChargeODueInterest = Record.sChargeODueInterest
        End Get
        Set(ByVal Value As String)
            Record.sChargeODueInterest = Value
        End Set
    End Property
    Public Property iCreditTerms() As Short Implements IMTANAM.iCreditTerms
        Get
            iCreditTerms = Record.iCreditTerms
        End Get
        Set(ByVal Value As Short)
            Record.iCreditTerms = Value
        End Set
    End Property
    Public Property sSLDefaultDelCode() As String Implements IMTANAM.sSLDefaultDelCode
        Get
            sSLDefaultDelCode = Record.sSLDefaultDelCode
        End Get
        Set(ByVal Value As String)
            Record.sSLDefaultDelCode = Value
        End Set
    End Property
    Public Property sSuppRefForUs() As String Implements IMTANAM.sSuppRefForUs
        Get
            sSuppRefForUs = Record.sSuppRefForUs
        End Get
        Set(ByVal Value As String)
            Record.sSuppRefForUs = Value
        End Set
    End Property
    Public Property iSLDefPmtMethod() As Short Implements IMTANAM.iSLDefPmtMethod
        Get
            iSLDefPmtMethod = Record.iSLDefPmtMethod
        End Get
        Set(ByVal Value As Short)
            Record.iSLDefPmtMethod = Value
        End Set
    End Property
    Public Property iPLDefPmtMethod() As Short Implements IMTANAM.iPLDefPmtMethod
        Get
            iPLDefPmtMethod = Record.iPLDefPmtMethod
        End Get
        Set(ByVal Value As Short)
            Record.iPLDefPmtMethod = Value
        End Set
    End Property
    Public Property sSLMobileNo(ByVal x As Integer) As String Implements IMTANAM.sSLMobileNo
        Get
            sSLMobileNo = Record.sSLMobileNo(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLMobileNo(x) = Value
        End Set
    End Property
    Public Property sPLMobileNo(ByVal x As Integer) As String Implements IMTANAM.sPLMobileNo
        Get
            sPLMobileNo = Record.sPLMobileNo(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLMobileNo(x) = Value
        End Set
    End Property
    Public Property sSLSkypeName(ByVal x As Integer) As String Implements IMTANAM.sSLSkypeName
        Get
            sSLSkypeName = Record.sSLSkypeName(x)
        End Get
        Set(ByVal Value As String)
            Record.sSLSkypeName(x) = Value
        End Set
    End Property
    Public Property sPLSkypeName(ByVal x As Integer) As String Implements IMTANAM.sPLSkypeName
        Get
            sPLSkypeName = Record.sPLSkypeName(x)
        End Get
        Set(ByVal Value As String)
            Record.sPLSkypeName(x) = Value
        End Set
    End Property
    Public Property sUnusedSpace() As String Implements IMTANAM.sUnusedSpace
        Get
            sUnusedSpace = Record.sUnusedSpace
        End Get
        Set(ByVal Value As String)
            Record.sUnusedSpace = Value
        End Set
    End Property
    ''' <summary>
    ''' dtLastUpdated is a Double, not a Date. Neither Update nor Insert in this class assigns it,
    ''' so it changes only when a caller sets it.
    ''' </summary>
    Public Property dtLastUpdated() As Double Implements IMTANAM.dtLastUpdated
        Get
            dtLastUpdated = Record.dtLastUpdated
        End Get
        Set(ByVal Value As Double)
            Record.dtLastUpdated = Value
        End Set
    End Property
    ''' <summary>
    ''' lUniqueID has the same Integer type that SearchByKey9 and SearchByUniqueID take. Nothing in
    ''' Insert assigns it, so any value it gets on insert comes from the caller or from DataFile.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTANAM.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTANAM.RecordLengthIsValid
        ' The first = assigns the function result and the second = compares, so the result is True
        ' only when the table's Length equals what Record.GetPosition returns. For example, Length
        ' 120 with GetPosition 120 gives True, while GetPosition 118 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTANAM.GetLastError
        ' Every other operation here returns only a Boolean or nothing. This forwarded code is
        ' therefore the only way a caller can get more detail than success or failure about the
        ' last table call.
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTANAM Implements IMTANAM.Clone
        ' The clone gets its own new LedgerCodeTable through New. Open has not been called on that
        ' table, so the clone carries the record data but none of this instance's open table or
        ' key state.
        Dim cloned As New MTANAM
        ' This line reaches the Friend field of another instance. It relies on the constructor
        ' having already bound cloned.Record, and CopyFrom fills the clone's buffer from this
        ' instance's buffer rather than sharing the buffer object.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTANAM.CRC
        ' The value returned is whatever Record.GetRecordLength gives. Nothing here computes a
        ' checksum over the field contents, so two records with different data but equal lengths
        ' return the same number.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTANAM.TableName
        Get
            ' TableName, Count and Length are read from DataFile on every call and never cached. A
            ' Count read before and after an Insert or Zap can therefore differ.
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTANAM.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTANAM.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTANAM.ReIndex
        ' ReIndex returns the table's Boolean result directly and leaves Record alone. Properties
        ' still read the same record object afterwards.
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTANAM.Open
        ' FileName defaults to an empty string, and OpenMode and TrxID default to their Normal and
        ' eTrxNone members. All four values are handed to OpenTable unchanged, with no checks
        ' here.
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
        ' Record is reassigned whether or not OpenTable succeeded. After a failed Open, the
        ' properties read whatever CurrentRecord then returns, not the record bound before the
        ' call.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTANAM.Close
        ' Close does not touch Record. The properties keep reading the last bound record after the
        ' table is closed, and any later Open will rebind it.
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Each key has two public names that make the same DataFile call; SearchByKey0 and
    ''' SearchBySLCode are identical. These calls only write a key value and return nothing, so a
    ''' search takes one of them followed by a Find, which supplies the result.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSLCode As String) Implements IMTANAM.SearchByKey0
        DataFile.WriteSlCode(sSLCode)
    End Sub
    Public Sub SearchBySLCode(ByVal sSLCode As String) Implements IMTANAM.SearchBySLCode
        DataFile.WriteSlCode(sSLCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTANAM.PopulateKey0
        ' PopulateKey0 passes no argument: the key comes from the fields of the record DataFile
        ' holds. For example, a caller can set sSLCode, call PopulateKey0 and then FindExact,
        ' instead of passing the code to SearchByKey0.
        DataFile.WriteSlCodeFromRecord()
    End Sub
    Public Sub SearchByKey1(ByVal sPLCode As String) Implements IMTANAM.SearchByKey1
        ' Key 1 is written from a code argument in the same way as key 0, through a separate
        ' DataFile method.
        DataFile.WritePlCode(sPLCode)
    End Sub
    Public Sub SearchByPLCode(ByVal sPLCode As String) Implements IMTANAM.SearchByPLCode
        DataFile.WritePlCode(sPLCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTANAM.PopulateKey1
        DataFile.WritePlCodeFromRecord()
    End Sub
    Public Sub SearchByKey2(ByVal sSLPostCode As String) Implements IMTANAM.SearchByKey2
        ' Key 2 and key 3 below take a single postcode string each. Their Populate forms read it
        ' from the record instead.
        DataFile.WriteSlPostCode(sSLPostCode)
    End Sub
    Public Sub SearchBySLPostCode(ByVal sSLPostCode As String) Implements IMTANAM.SearchBySLPostCode
        DataFile.WriteSlPostCode(sSLPostCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTANAM.PopulateKey2
        DataFile.WriteSlPostCodeFromRecord()
    End Sub
    Public Sub SearchByKey3(ByVal sPLPostCode As String) Implements IMTANAM.SearchByKey3
        DataFile.WritePlPostCode(sPLPostCode)
    End Sub
    Public Sub SearchByPLPostCode(ByVal sPLPostCode As String) Implements IMTANAM.SearchByPLPostCode
        DataFile.WritePlPostCode(sPLPostCode)
    End Sub
    Public Sub PopulateKey3() Implements IMTANAM.PopulateKey3
        DataFile.WritePlPostCodeFromRecord()
    End Sub
    Public Sub SearchByKey4(ByVal sSLCat As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey4
        ' The category comes first and the code second, in the same order as the method name.
        ' Swapping the arguments would send the code in as the category.
        DataFile.WriteSlCatAndCode(sSLCat, sSLCode)
    End Sub
    Public Sub SearchBySLCatSLCode(ByVal sSLCat As String, ByVal sSLCode As String) Implements IMTANAM.SearchBySLCatSLCode
        DataFile.WriteSlCatAndCode(sSLCat, sSLCode)
    End Sub
    Public Sub PopulateKey4() Implements IMTANAM.PopulateKey4
        DataFile.WriteSlCatAndCodeFromRecord()
    End Sub
    Public Sub SearchByKey5(ByVal sSalesPerson As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey5
        ' As with key 4, the order matters here: the sales person first, then the code.
        DataFile.WriteSalesPersonAndCode(sSalesPerson, sSLCode)
    End Sub
    Public Sub SearchBySalesPersonSLCode(ByVal sSalesPerson As String, ByVal sSLCode As String) Implements IMTANAM.SearchBySalesPersonSLCode
        DataFile.WriteSalesPersonAndCode(sSalesPerson, sSLCode)
    End Sub
    Public Sub PopulateKey5() Implements IMTANAM.PopulateKey5
        DataFile.WriteSalesPersonAndCodeFromRecord()
    End Sub
    Public Sub SearchByKey6(ByVal sMarketCode As String, ByVal sSLCode As String) Implements IMTANAM.SearchByKey6
        ' Key 6 pairs the market code with the code in that order. PopulateKey6 takes both values
        ' from the record together.
        DataFile.WriteMarketAndCode(sMarketCode, sSLCode)
    End Sub
    Public Sub SearchByMarketCodeSLCode(ByVal sMarketCode As String, ByVal sSLCode As String) Implements IMTANAM.SearchByMarketCodeSLCode
        DataFile.WriteMarketAndCode(sMarketCode, sSLCode)
    End Sub
    Public Sub PopulateKey6() Implements IMTANAM.PopulateKey6
        DataFile.WriteMarketAndCodeFromRecord()
    End Sub
    Public Sub SearchByKey7(ByVal sPLCat As String, ByVal sPLCode As String) Implements IMTANAM.SearchByKey7
        ' Key 7 is the purchase-side counterpart of key 4, again with the category before the
        ' code.
        DataFile.WritePlCatAndCode(sPLCat, sPLCode)
    End Sub
    Public Sub SearchByPLCatPLCode(ByVal sPLCat As String, ByVal sPLCode As String) Implements IMTANAM.SearchByPLCatPLCode
        DataFile.WritePlCatAndCode(sPLCat, sPLCode)
    End Sub
    Public Sub PopulateKey7() Implements IMTANAM.PopulateKey7
        DataFile.WritePlCatAndCodeFromRecord()
    End Sub
    Public Sub SearchByKey8(ByVal sName As String) Implements IMTANAM.SearchByKey8
        ' The name is passed as given; any matching rules, such as case or partial matches, come
        ' from DataFile and the Find that follows.
        DataFile.WriteName(sName)
    End Sub
    Public Sub SearchByName(ByVal sName As String) Implements IMTANAM.SearchByName
        DataFile.WriteName(sName)
    End Sub
    Public Sub PopulateKey8() Implements IMTANAM.PopulateKey8
        DataFile.WriteNameFromRecord()
    End Sub
    Public Sub SearchByKey9(ByVal lUniqueID As Integer) Implements IMTANAM.SearchByKey9
        ' Key 9 is the only key that takes an Integer rather than strings, matching the type of
        ' the lUniqueID property.
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTANAM.SearchByUniqueID
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey9() Implements IMTANAM.PopulateKey9
        DataFile.WriteUniqueIdFromRecord()
    End Sub
    ''' <summary>
    ''' LockType defaults to None, so a plain call asks for no lock. The Boolean from DataFile is
    ''' returned as is.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' Record is rebound after every Find, whatever the result. When a Find returns False, the
        ' properties read whatever CurrentRecord now holds, so check the Boolean before trusting
        ' them.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindLessOrEqual
        ' FindLessOrEqual and FindLessThan differ only in which DataFile method they call. Both
        ' use the key written by the last Search or Populate call and then rebind Record.
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindLast
        ' FindLast and FindFirst take no key value of their own. They still rebind Record, so any
        ' values set through properties on the previous record object are no longer the ones the
        ' properties show.
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindPrevious
        ' FindPrevious and FindNext take no key argument. Their starting point is whatever state
        ' DataFile kept from earlier calls on this instance.
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANAM.FindNearest
        ' FindNearest follows the same pattern as the others: the result comes from DataFile, and
        ' Record is then reassigned to the current record.
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTANAM.Update
        ' Update passes no record to DataFile and does not rebind Record. It works on what
        ' DataFile already has bound, and afterwards the properties still read the same record
        ' object as before the call.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTANAM.Insert
        ' Inserting this instance's own record goes through the same path as inserting another
        ' instance's record, so Table.Record.Clone and the rebind also apply when Table is Me.
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The parameter is typed MTANAM, not IMTANAM, because the method reads the Friend Record field
    ''' of the other instance. Any other IMTANAM implementation cannot be passed in.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTANAM) As Boolean Implements IMTANAM.InsertFromSimilarTable
        ' A clone of Table's record is bound, not Table.Record itself. The object DataFile binds
        ' for this insert is therefore distinct from the one Table's properties keep reading and
        ' writing.
        DataFile.BindRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Record is reassigned after the insert whatever its result. This instance's properties
        ' then read what DataFile holds, not the record object that was bound before the call.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTANAM.Zap
        ' Zap returns the table's Boolean and leaves Record unchanged. The properties go on
        ' reading the record bound before the call, even though Count may now differ.
        Zap = DataFile.Zap()
    End Function
End Class
