''' <summary>
''' Wraps DataTableFile behind IMTACENT. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTACENT : Implements IMTACENT
    ''' <summary>
    ''' Every storage operation goes through this one DataTableFile. It is created in the
    ''' constructor and never reassigned, so Open, each Find, Insert, Update, Zap and the read-only
    ''' size properties all act on the same file object.
    ''' </summary>
    Dim DataFile As DataTableFile
    ''' <summary>
    ''' Properties never cache values. Each one reaches through this field at call time, so
    ''' whichever record object is bound at that moment is the one read or written.
    ''' </summary>
    Friend Record As CompanyRecord
    ''' <summary>
    ''' Builds a wrapper whose properties work at once. Open is not called here, so tying the
    ''' instance to a data path is left to a separate call to Open.
    ''' </summary>
    Public Sub New()
        Try
            ' The file object has to exist before GetRecord can be called on it. Swapping these
            ' two lines would dereference Nothing.
            DataFile = New DataTableFile
            ' This is the first binding of Record. Until a Find or Insert runs, the properties
            ' read and write the record the new file object hands out.
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            ' Any failure from creating the file object or fetching its record reaches the caller
            ' as the same exception object, and no instance is returned.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' This is the pattern every scalar property here follows. The Get assigns to the property
    ''' name, which in Visual Basic sets the return value. The Set writes Value straight into
    ''' Record, with no trimming, length check or Nothing check in this class.
    ''' </summary>
    Public Property sName() As String Implements IMTACENT.sName
        Get
            ' Reads Record when called. After any Find, this returns the newly bound record's
            ' value, not the one from before the search.
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            ' Changes only the bound record object. This setter makes no DataFile call.
            Record.sName = Value
        End Set
    End Property
    ''' <summary>
    ''' Same pass-through as sName. No format or case rule is applied to the string here.
    ''' </summary>
    Public Property sPostCode() As String Implements IMTACENT.sPostCode
        Get
            sPostCode = Record.sPostCode
        End Get
        Set(ByVal Value As String)
            Record.sPostCode = Value
        End Set
    End Property
    ''' <summary>
    ''' This class keeps no link between this value and sECCntry or iCountryCode. Setting one leaves
    ''' the others as they were.
    ''' </summary>
    Public Property sCountry() As String Implements IMTACENT.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as a String, and this class strips nothing. Leading zeros and embedded spaces in the
    ''' value given are passed on unchanged.
    ''' </summary>
    Public Property sTelNo() As String Implements IMTACENT.sTelNo
        Get
            sTelNo = Record.sTelNo
        End Get
        Set(ByVal Value As String)
            Record.sTelNo = Value
        End Set
    End Property
    ''' <summary>
    ''' Writes only its own record member. It is independent of sTelNo, even though both are strings
    ''' of the same kind.
    ''' </summary>
    Public Property sFax() As String Implements IMTACENT.sFax
        Get
            sFax = Record.sFax
        End Get
        Set(ByVal Value As String)
            Record.sFax = Value
        End Set
    End Property
    ''' <summary>
    ''' No address checking happens at this layer. An empty string is forwarded to the record
    ''' exactly like any other value.
    ''' </summary>
    Public Property sEMail() As String Implements IMTACENT.sEMail
        Get
            sEMail = Record.sEMail
        End Get
        Set(ByVal Value As String)
            Record.sEMail = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain String pass-through. The value is not parsed or checked as an address here.
    ''' </summary>
    Public Property sWWW() As String Implements IMTACENT.sWWW
        Get
            sWWW = Record.sWWW
        End Get
        Set(ByVal Value As String)
            Record.sWWW = Value
        End Set
    End Property
    ''' <summary>
    ''' A separate record member from sCountry. The wrapper never derives one from the other.
    ''' </summary>
    Public Property sECCntry() As String Implements IMTACENT.sECCntry
        Get
            sECCntry = Record.sECCntry
        End Get
        Set(ByVal Value As String)
            Record.sECCntry = Value
        End Set
    End Property
    ''' <summary>
    ''' Forwarded unchanged. Whether the value is well formed is not checked by this class.
    ''' </summary>
    Public Property sCoVatNum() As String Implements IMTACENT.sCoVatNum
        Get
            sCoVatNum = Record.sCoVatNum
        End Get
        Set(ByVal Value As String)
            Record.sCoVatNum = Value
        End Set
    End Property
    ''' <summary>
    ''' A single String per record. Unlike the ...Closed properties, it takes no (Year, Period)
    ''' keys.
    ''' </summary>
    Public Property sPeriod13() As String Implements IMTACENT.sPeriod13
        Get
            sPeriod13 = Record.sPeriod13
        End Get
        Set(ByVal Value As String)
            Record.sPeriod13 = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sDefDept. This class does not check the two against each other.
    ''' </summary>
    Public Property sOneDept() As String Implements IMTACENT.sOneDept
        Get
            sOneDept = Record.sOneDept
        End Get
        Set(ByVal Value As String)
            Record.sOneDept = Value
        End Set
    End Property
    ''' <summary>
    ''' No cross-check with sOneDept is made here. Either can be set without the other.
    ''' </summary>
    Public Property sDefDept() As String Implements IMTACENT.sDefDept
        Get
            sDefDept = Record.sDefDept
        End Get
        Set(ByVal Value As String)
            Record.sDefDept = Value
        End Set
    End Property
    ''' <summary>
    ''' Short-typed, so it holds -32768 to 32767. Converting a larger value such as 40000 with
    ''' CShort throws OverflowException before the setter runs, and the record keeps its old value.
    ''' </summary>
    Public Property iLockDelay() As Short Implements IMTACENT.iLockDelay
        Get
            iLockDelay = Record.iLockDelay
        End Get
        Set(ByVal Value As Short)
            Record.iLockDelay = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sECCntry. Each setter touches only its own record member.
    ''' </summary>
    Public Property sECCompany() As String Implements IMTACENT.sECCompany
        Get
            sECCompany = Record.sECCompany
        End Get
        Set(ByVal Value As String)
            Record.sECCompany = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through. Its content is neither interpreted nor validated in this class.
    ''' </summary>
    Public Property sAgeDayMonth() As String Implements IMTACENT.sAgeDayMonth
        Get
            sAgeDayMonth = Record.sAgeDayMonth
        End Get
        Set(ByVal Value As String)
            Record.sAgeDayMonth = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed pass-through. x goes to Record.iSLAged unchanged, so the valid range and what
    ''' happens outside it are whatever that indexer enforces. Nothing here clamps x.
    ''' </summary>
    Public Property iSLAged(ByVal x As Integer) As Short Implements IMTACENT.iSLAged
        Get
            ' Reading iSLAged(x) costs one index into the current Record. Calling it for x = 0, 1,
            ' 2 in turn reads three elements of the same bound record.
            iSLAged = Record.iSLAged(x)
        End Get
        Set(ByVal Value As Short)
            ' Writes one element only. The other indices of the same array keep their values.
            Record.iSLAged(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Works like iSLAged but on Record.iPLAged, a different record member. Writing index 2 here
    ''' does not touch iSLAged(2).
    ''' </summary>
    Public Property iPLAged(ByVal x As Integer) As Short Implements IMTACENT.iPLAged
        Get
            iPLAged = Record.iPLAged(x)
        End Get
        Set(ByVal Value As Short)
            Record.iPLAged(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' An Integer, not a Date. Whatever day encoding the record uses passes through with no
    ''' conversion, so callers must supply and read values in that same encoding.
    ''' </summary>
    Public Property dFiscalEnd() As Integer Implements IMTACENT.dFiscalEnd
        Get
            dFiscalEnd = Record.dFiscalEnd
        End Get
        Set(ByVal Value As Integer)
            Record.dFiscalEnd = Value
        End Set
    End Property
    ''' <summary>
    ''' Two-key indexer. The Year and Period values are forwarded as a pair to Record.dFinPerSt. A
    ''' Visual Basic enum variable can hold a value that is not a declared member, and such a value
    ''' reaches the record unchecked.
    ''' </summary>
    Public Property dFinPerSt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Integer Implements IMTACENT.dFinPerSt
        Get
            ' The (Year, Period) pair picks one cell. Changing only Period moves along the same
            ' year's row of values.
            dFinPerSt = Record.dFinPerSt(Year, Period)
        End Get
        Set(ByVal Value As Integer)
            Record.dFinPerSt(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same (Year, Period) keys as dFinPerSt. This class does not check that an end value
    ''' is not earlier than its matching start value.
    ''' </summary>
    Public Property dFinPerEd(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Integer Implements IMTACENT.dFinPerEd
        Get
            dFinPerEd = Record.dFinPerEd(Year, Period)
        End Get
        Set(ByVal Value As Integer)
            Record.dFinPerEd(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' A per-period String addressed by the same (Year, Period) pair as dFinPerSt. Each of the four
    ''' ...Closed properties maps to its own record member.
    ''' </summary>
    Public Property sNLClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String Implements IMTACENT.sNLClosed
        Get
            sNLClosed = Record.sNLClosed(Year, Period)
        End Get
        Set(ByVal Value As String)
            Record.sNLClosed(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate storage from sNLClosed. Setting a period here leaves the other ...Closed values for
    ''' that period untouched.
    ''' </summary>
    Public Property sSLClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String Implements IMTACENT.sSLClosed
        Get
            sSLClosed = Record.sSLClosed(Year, Period)
        End Get
        Set(ByVal Value As String)
            Record.sSLClosed(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Same two-key pass-through as sSLClosed, backed by Record.sPLClosed.
    ''' </summary>
    Public Property sPLClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String Implements IMTACENT.sPLClosed
        Get
            sPLClosed = Record.sPLClosed(Year, Period)
        End Get
        Set(ByVal Value As String)
            Record.sPLClosed(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the four ...Closed indexers. Like the others, it checks neither key.
    ''' </summary>
    Public Property sCBClosed(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As String Implements IMTACENT.sCBClosed
        Get
            sCBClosed = Record.sCBClosed(Year, Period)
        End Get
        Set(ByVal Value As String)
            Record.sCBClosed(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' One of three separate date Integers, with dSLDate and dPLDate. Setting one does not move the
    ''' others.
    ''' </summary>
    Public Property dNLDate() As Integer Implements IMTACENT.dNLDate
        Get
            dNLDate = Record.dNLDate
        End Get
        Set(ByVal Value As Integer)
            Record.dNLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through. No check ties it to dNLDate or dPLDate.
    ''' </summary>
    Public Property dSLDate() As Integer Implements IMTACENT.dSLDate
        Get
            dSLDate = Record.dSLDate
        End Get
        Set(ByVal Value As Integer)
            Record.dSLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Same handling as dSLDate, on its own record member.
    ''' </summary>
    Public Property dPLDate() As Integer Implements IMTACENT.dPLDate
        Get
            dPLDate = Record.dPLDate
        End Get
        Set(ByVal Value As Integer)
            Record.dPLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' An Integer stored as given. This class does not check that it refers to anything that exists
    ''' elsewhere.
    ''' </summary>
    Public Property lSLAcct() As Integer Implements IMTACENT.lSLAcct
        Get
            lSLAcct = Record.lSLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lSLAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Pass-through Integer. Zero and negative values are forwarded exactly like any other value.
    ''' </summary>
    Public Property lOpenBalAcct() As Integer Implements IMTACENT.lOpenBalAcct
        Get
            lOpenBalAcct = Record.lOpenBalAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lOpenBalAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of lSLAcct. No pairing between the two is enforced here.
    ''' </summary>
    Public Property lPLAcct() As Integer Implements IMTACENT.lPLAcct
        Get
            lPLAcct = Record.lPLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lPLAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored and returned without interpretation. The wrapper attaches no meaning to any
    ''' particular value.
    ''' </summary>
    Public Property lUnusedAcct() As Integer Implements IMTACENT.lUnusedAcct
        Get
            lUnusedAcct = Record.lUnusedAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lUnusedAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain Integer pass-through on the bound record.
    ''' </summary>
    Public Property lSuspenseAcct() As Integer Implements IMTACENT.lSuspenseAcct
        Get
            lSuspenseAcct = Record.lSuspenseAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lSuspenseAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' No relation to lProfitBFAcct is kept by this class. Each is set on its own.
    ''' </summary>
    Public Property lRetEarnAcct() As Integer Implements IMTACENT.lRetEarnAcct
        Get
            lRetEarnAcct = Record.lRetEarnAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lRetEarnAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate member. Changing lRetEarnAcct does not change this value.
    ''' </summary>
    Public Property lProfitBFAcct() As Integer Implements IMTACENT.lProfitBFAcct
        Get
            lProfitBFAcct = Record.lProfitBFAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lProfitBFAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through. Its counterpart lDiscTakenPLAcct is a different record member.
    ''' </summary>
    Public Property lDiscGivenSLAcct() As Integer Implements IMTACENT.lDiscGivenSLAcct
        Get
            lDiscGivenSLAcct = Record.lDiscGivenSLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lDiscGivenSLAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of lDiscGivenSLAcct.
    ''' </summary>
    Public Property lDiscTakenPLAcct() As Integer Implements IMTACENT.lDiscTakenPLAcct
        Get
            lDiscTakenPLAcct = Record.lDiscTakenPLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lDiscTakenPLAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through with no range check.
    ''' </summary>
    Public Property lStockAdjAcct() As Integer Implements IMTACENT.lStockAdjAcct
        Get
            lStockAdjAcct = Record.lStockAdjAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lStockAdjAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer stored as given. No check is made against lCOGSAcct or lStockAcct.
    ''' </summary>
    Public Property lSalesAcct() As Integer Implements IMTACENT.lSalesAcct
        Get
            lSalesAcct = Record.lSalesAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lSalesAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent record member. Setting it does not touch lSalesAcct.
    ''' </summary>
    Public Property lCOGSAcct() As Integer Implements IMTACENT.lCOGSAcct
        Get
            lCOGSAcct = Record.lCOGSAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lCOGSAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain pass-through like the other ...Acct integers.
    ''' </summary>
    Public Property lStockAcct() As Integer Implements IMTACENT.lStockAcct
        Get
            lStockAcct = Record.lStockAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lStockAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored without validation.
    ''' </summary>
    Public Property lWriteOffAcct() As Integer Implements IMTACENT.lWriteOffAcct
        Get
            lWriteOffAcct = Record.lWriteOffAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lWriteOffAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next three bank-related Integers are four separate record members.
    ''' </summary>
    Public Property lBankInterestRecAcct() As Integer Implements IMTACENT.lBankInterestRecAcct
        Get
            lBankInterestRecAcct = Record.lBankInterestRecAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lBankInterestRecAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of lBankInterestRecAcct.
    ''' </summary>
    Public Property lBankInterestPayAcct() As Integer Implements IMTACENT.lBankInterestPayAcct
        Get
            lBankInterestPayAcct = Record.lBankInterestPayAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lBankInterestPayAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through with no range rule.
    ''' </summary>
    Public Property lBankChargesPayAcct() As Integer Implements IMTACENT.lBankChargesPayAcct
        Get
            lBankChargesPayAcct = Record.lBankChargesPayAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lBankChargesPayAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the four bank-related Integers. It is handled the same way.
    ''' </summary>
    Public Property lBankChqBookDutyAcct() As Integer Implements IMTACENT.lBankChqBookDutyAcct
        Get
            lBankChqBookDutyAcct = Record.lBankChqBookDutyAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lBankChqBookDutyAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through.
    ''' </summary>
    Public Property lPLInvSuspense() As Integer Implements IMTACENT.lPLInvSuspense
        Get
            lPLInvSuspense = Record.lPLInvSuspense
        End Get
        Set(ByVal Value As Integer)
            Record.lPLInvSuspense = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property lODueInterestAcct() As Integer Implements IMTACENT.lODueInterestAcct
        Get
            lODueInterestAcct = Record.lODueInterestAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lODueInterestAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of lProtxDebitCardChargesAcct.
    ''' </summary>
    Public Property lProtxCreditCardCommissionsAcct() As Integer Implements IMTACENT.lProtxCreditCardCommissionsAcct
        Get
            lProtxCreditCardCommissionsAcct = Record.lProtxCreditCardCommissionsAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lProtxCreditCardCommissionsAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate member from lProtxCreditCardCommissionsAcct. No link between them is kept here.
    ''' </summary>
    Public Property lProtxDebitCardChargesAcct() As Integer Implements IMTACENT.lProtxDebitCardChargesAcct
        Get
            lProtxDebitCardChargesAcct = Record.lProtxDebitCardChargesAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lProtxDebitCardChargesAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Read and written as a whole Integer. This class never increments it.
    ''' </summary>
    Public Property lLastBackupBatchNo() As Integer Implements IMTACENT.lLastBackupBatchNo
        Get
            lLastBackupBatchNo = Record.lLastBackupBatchNo
        End Get
        Set(ByVal Value As Integer)
            Record.lLastBackupBatchNo = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed Integer. x is forwarded to Record.lSLDiscSplit unchecked, so range behaviour belongs
    ''' to the record.
    ''' </summary>
    Public Property lSLDiscSplit(ByVal x As Integer) As Integer Implements IMTACENT.lSLDiscSplit
        Get
            lSLDiscSplit = Record.lSLDiscSplit(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lSLDiscSplit(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' A separate array from lSLDiscSplit. The same index here and there addresses different
    ''' storage.
    ''' </summary>
    Public Property lPLDiscSplit(ByVal x As Integer) As Integer Implements IMTACENT.lPLDiscSplit
        Get
            lPLDiscSplit = Record.lPLDiscSplit(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lPLDiscSplit(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' No increment happens in this class. Reading returns the stored value and writing replaces
    ''' it. Any change, such as going from 1041 to 1042, is a read followed by an assign made by the
    ''' caller.
    ''' </summary>
    Public Property lNextBatch() As Integer Implements IMTACENT.lNextBatch
        Get
            ' Each read reflects the record bound now. After a Find, a value read earlier may
            ' differ from the current one.
            lNextBatch = Record.lNextBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lNextBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Same read-and-replace handling as lNextBatch. Advancing the value is the caller's job.
    ''' </summary>
    Public Property lNextSLInvNum() As Integer Implements IMTACENT.lNextSLInvNum
        Get
            lNextSLInvNum = Record.lNextSLInvNum
        End Get
        Set(ByVal Value As Integer)
            Record.lNextSLInvNum = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through. This class does not keep it in step with lNextSLInvNum.
    ''' </summary>
    Public Property lNextSLDispNum() As Integer Implements IMTACENT.lNextSLDispNum
        Get
            lNextSLDispNum = Record.lNextSLDispNum
        End Get
        Set(ByVal Value As Integer)
            Record.lNextSLDispNum = Value
        End Set
    End Property
    ''' <summary>
    ''' Read and replaced as a whole. There is no increment here.
    ''' </summary>
    Public Property lNextSONum() As Integer Implements IMTACENT.lNextSONum
        Get
            lNextSONum = Record.lNextSONum
        End Get
        Set(ByVal Value As Integer)
            Record.lNextSONum = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of lNextSONum. Each has its own record member.
    ''' </summary>
    Public Property lNextPONum() As Integer Implements IMTACENT.lNextPONum
        Get
            lNextPONum = Record.lNextPONum
        End Get
        Set(ByVal Value As Integer)
            Record.lNextPONum = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through. Any step from one value to the next is done by the caller.
    ''' </summary>
    Public Property lNextRecTrxID() As Integer Implements IMTACENT.lNextRecTrxID
        Get
            lNextRecTrxID = Record.lNextRecTrxID
        End Get
        Set(ByVal Value As Integer)
            Record.lNextRecTrxID = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored and returned as given.
    ''' </summary>
    Public Property lNextTrad() As Integer Implements IMTACENT.lNextTrad
        Get
            lNextTrad = Record.lNextTrad
        End Get
        Set(ByVal Value As Integer)
            Record.lNextTrad = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent Integer. It is not tied to sUseGMV by any code here.
    ''' </summary>
    Public Property lNextGMV() As Integer Implements IMTACENT.lNextGMV
        Get
            lNextGMV = Record.lNextGMV
        End Get
        Set(ByVal Value As Integer)
            Record.lNextGMV = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain Integer pass-through.
    ''' </summary>
    Public Property lQuickJnlCount() As Integer Implements IMTACENT.lQuickJnlCount
        Get
            lQuickJnlCount = Record.lQuickJnlCount
        End Get
        Set(ByVal Value As Integer)
            Record.lQuickJnlCount = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored without checks.
    ''' </summary>
    Public Property lLastUpgradeBatch() As Integer Implements IMTACENT.lLastUpgradeBatch
        Get
            lLastUpgradeBatch = Record.lLastUpgradeBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lLastUpgradeBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through. The wrapper does not look up what it refers to.
    ''' </summary>
    Public Property lAccountantID() As Integer Implements IMTACENT.lAccountantID
        Get
            lAccountantID = Record.lAccountantID
        End Get
        Set(ByVal Value As Integer)
            Record.lAccountantID = Value
        End Set
    End Property
    ''' <summary>
    ''' Short index value. Assigning one outside the Short range fails at conversion.
    ''' </summary>
    Public Property iProtxHoldingBankAcctIndex() As Short Implements IMTACENT.iProtxHoldingBankAcctIndex
        Get
            iProtxHoldingBankAcctIndex = Record.iProtxHoldingBankAcctIndex
        End Get
        Set(ByVal Value As Short)
            Record.iProtxHoldingBankAcctIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next four iDefVAT... values are five separate Short members. None is derived
    ''' from another.
    ''' </summary>
    Public Property iDefVATRCSL() As Short Implements IMTACENT.iDefVATRCSL
        Get
            iDefVATRCSL = Record.iDefVATRCSL
        End Get
        Set(ByVal Value As Short)
            Record.iDefVATRCSL = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of iDefVATRCSL.
    ''' </summary>
    Public Property iDefVATStd() As Short Implements IMTACENT.iDefVATStd
        Get
            iDefVATStd = Record.iDefVATStd
        End Get
        Set(ByVal Value As Short)
            Record.iDefVATStd = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iDefVATZero() As Short Implements IMTACENT.iDefVATZero
        Get
            iDefVATZero = Record.iDefVATZero
        End Get
        Set(ByVal Value As Short)
            Record.iDefVATZero = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through with no range rule here.
    ''' </summary>
    Public Property iDefVATExempt() As Short Implements IMTACENT.iDefVATExempt
        Get
            iDefVATExempt = Record.iDefVATExempt
        End Get
        Set(ByVal Value As Short)
            Record.iDefVATExempt = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the five iDefVAT... Shorts. It is written independently.
    ''' </summary>
    Public Property iDefVATOScope() As Short Implements IMTACENT.iDefVATOScope
        Get
            iDefVATOScope = Record.iDefVATOScope
        End Get
        Set(ByVal Value As Short)
            Record.iDefVATOScope = Value
        End Set
    End Property
    ''' <summary>
    ''' Single holds about seven significant digits. A value such as 0.1 is kept as its nearest
    ''' binary approximation and reads back as 0.100000001490116 when widened to Double.
    ''' </summary>
    Public Property sngVATTol() As Single Implements IMTACENT.sngVATTol
        Get
            sngVATTol = Record.sngVATTol
        End Get
        Set(ByVal Value As Single)
            Record.sngVATTol = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through. No link to sShowVAT or sLineVAT is kept here.
    ''' </summary>
    Public Property sUseVAT() As String Implements IMTACENT.sUseVAT
        Get
            sUseVAT = Record.sUseVAT
        End Get
        Set(ByVal Value As String)
            Record.sUseVAT = Value
        End Set
    End Property
    ''' <summary>
    ''' String stored as given.
    ''' </summary>
    Public Property sLastAudWho() As String Implements IMTACENT.sLastAudWho
        Get
            sLastAudWho = Record.sLastAudWho
        End Get
        Set(ByVal Value As String)
            Record.sLastAudWho = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer date value, passed through with no conversion.
    ''' </summary>
    Public Property dLastAudDate() As Integer Implements IMTACENT.dLastAudDate
        Get
            dLastAudDate = Record.dLastAudDate
        End Get
        Set(ByVal Value As Integer)
            Record.dLastAudDate = Value
        End Set
    End Property
    ''' <summary>
    ''' This is the start of a begin/end pair with lLstAudEndAcct. This class does not check that
    ''' begin is not greater than end.
    ''' </summary>
    Public Property lLstAudBegAcct() As Integer Implements IMTACENT.lLstAudBegAcct
        Get
            lLstAudBegAcct = Record.lLstAudBegAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lLstAudBegAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of lLstAudBegAcct.
    ''' </summary>
    Public Property lLstAudEndAcct() As Integer Implements IMTACENT.lLstAudEndAcct
        Get
            lLstAudEndAcct = Record.lLstAudEndAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lLstAudEndAcct = Value
        End Set
    End Property
    ''' <summary>
    ''' Like the account pair above, this batch pair is two free-standing Integers with no ordering
    ''' check.
    ''' </summary>
    Public Property lLstAudBegBatch() As Integer Implements IMTACENT.lLstAudBegBatch
        Get
            lLstAudBegBatch = Record.lLstAudBegBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lLstAudBegBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' The end half of the pair. Setting it does not adjust lLstAudBegBatch.
    ''' </summary>
    Public Property lLstAudEndBatch() As Integer Implements IMTACENT.lLstAudEndBatch
        Get
            lLstAudEndBatch = Record.lLstAudEndBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lLstAudEndBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sInvPostStockCost() As String Implements IMTACENT.sInvPostStockCost
        Get
            sInvPostStockCost = Record.sInvPostStockCost
        End Get
        Set(ByVal Value As String)
            Record.sInvPostStockCost = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sShowMargin() As String Implements IMTACENT.sShowMargin
        Get
            sShowMargin = Record.sShowMargin
        End Get
        Set(ByVal Value As String)
            Record.sShowMargin = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sInvPrtCWOInfo and sCWODefPmtMethod.
    ''' </summary>
    Public Property sCWO() As String Implements IMTACENT.sCWO
        Get
            sCWO = Record.sCWO
        End Get
        Set(ByVal Value As String)
            Record.sCWO = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCashAcc() As String Implements IMTACENT.sCashAcc
        Get
            sCashAcc = Record.sCashAcc
        End Get
        Set(ByVal Value As String)
            Record.sCashAcc = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate member from sUseVAT and sLineVAT.
    ''' </summary>
    Public Property sShowVAT() As String Implements IMTACENT.sShowVAT
        Get
            sShowVAT = Record.sShowVAT
        End Get
        Set(ByVal Value As String)
            Record.sShowVAT = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sLineVAT() As String Implements IMTACENT.sLineVAT
        Get
            sLineVAT = Record.sLineVAT
        End Get
        Set(ByVal Value As String)
            Record.sLineVAT = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. It is not tied to sUseChqWriter here.
    ''' </summary>
    Public Property sChqTextType() As String Implements IMTACENT.sChqTextType
        Get
            sChqTextType = Record.sChqTextType
        End Get
        Set(ByVal Value As String)
            Record.sChqTextType = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sCISUseChqWriter, which is its own record member.
    ''' </summary>
    Public Property sUseChqWriter() As String Implements IMTACENT.sUseChqWriter
        Get
            sUseChqWriter = Record.sUseChqWriter
        End Get
        Set(ByVal Value As String)
            Record.sUseChqWriter = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next three ...Mode strings are four separate members, one each for NL, SL, PL
    ''' and CB.
    ''' </summary>
    Public Property sNLMode() As String Implements IMTACENT.sNLMode
        Get
            sNLMode = Record.sNLMode
        End Get
        Set(ByVal Value As String)
            Record.sNLMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sNLMode.
    ''' </summary>
    Public Property sSLMode() As String Implements IMTACENT.sSLMode
        Get
            sSLMode = Record.sSLMode
        End Get
        Set(ByVal Value As String)
            Record.sSLMode = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sPLMode() As String Implements IMTACENT.sPLMode
        Get
            sPLMode = Record.sPLMode
        End Get
        Set(ByVal Value As String)
            Record.sPLMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the four ...Mode strings.
    ''' </summary>
    Public Property sCBMode() As String Implements IMTACENT.sCBMode
        Get
            sCBMode = Record.sCBMode
        End Get
        Set(ByVal Value As String)
            Record.sCBMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sPOCostingType and sAssemblyCost.
    ''' </summary>
    Public Property sCostType() As String Implements IMTACENT.sCostType
        Get
            sCostType = Record.sCostType
        End Get
        Set(ByVal Value As String)
            Record.sCostType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sNegBackAlt() As String Implements IMTACENT.sNegBackAlt
        Get
            sNegBackAlt = Record.sNegBackAlt
        End Get
        Set(ByVal Value As String)
            Record.sNegBackAlt = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sIrishSDisc() As String Implements IMTACENT.sIrishSDisc
        Get
            sIrishSDisc = Record.sIrishSDisc
        End Get
        Set(ByVal Value As String)
            Record.sIrishSDisc = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDefSlsp() As String Implements IMTACENT.sDefSlsp
        Get
            sDefSlsp = Record.sDefSlsp
        End Get
        Set(ByVal Value As String)
            Record.sDefSlsp = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sCanConsolidateCompany and sConsolRePost.
    ''' </summary>
    Public Property sConsolidated() As String Implements IMTACENT.sConsolidated
        Get
            sConsolidated = Record.sConsolidated
        End Get
        Set(ByVal Value As String)
            Record.sConsolidated = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sPOPrtNow.
    ''' </summary>
    Public Property sPrtNow() As String Implements IMTACENT.sPrtNow
        Get
            sPrtNow = Record.sPrtNow
        End Get
        Set(ByVal Value As String)
            Record.sPrtNow = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sMRP() As String Implements IMTACENT.sMRP
        Get
            sMRP = Record.sMRP
        End Get
        Set(ByVal Value As String)
            Record.sMRP = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored without validation.
    ''' </summary>
    Public Property sSOForceMarketCode() As String Implements IMTACENT.sSOForceMarketCode
        Get
            sSOForceMarketCode = Record.sSOForceMarketCode
        End Get
        Set(ByVal Value As String)
            Record.sSOForceMarketCode = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next two are three separate String members, one per ledger.
    ''' </summary>
    Public Property sSetNLDate() As String Implements IMTACENT.sSetNLDate
        Get
            sSetNLDate = Record.sSetNLDate
        End Get
        Set(ByVal Value As String)
            Record.sSetNLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sSetNLDate.
    ''' </summary>
    Public Property sSetSLDate() As String Implements IMTACENT.sSetSLDate
        Get
            sSetSLDate = Record.sSetSLDate
        End Get
        Set(ByVal Value As String)
            Record.sSetSLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the three sSet...Date strings.
    ''' </summary>
    Public Property sSetPLDate() As String Implements IMTACENT.sSetPLDate
        Get
            sSetPLDate = Record.sSetPLDate
        End Get
        Set(ByVal Value As String)
            Record.sSetPLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sShowCueCards() As String Implements IMTACENT.sShowCueCards
        Get
            sShowCueCards = Record.sShowCueCards
        End Get
        Set(ByVal Value As String)
            Record.sShowCueCards = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sEnterMovesBetweenFields() As String Implements IMTACENT.sEnterMovesBetweenFields
        Get
            sEnterMovesBetweenFields = Record.sEnterMovesBetweenFields
        End Get
        Set(ByVal Value As String)
            Record.sEnterMovesBetweenFields = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next two warning settings are three separate members. Changing one leaves the
    ''' others as they were.
    ''' </summary>
    Public Property sWarnOnSave() As String Implements IMTACENT.sWarnOnSave
        Get
            sWarnOnSave = Record.sWarnOnSave
        End Get
        Set(ByVal Value As String)
            Record.sWarnOnSave = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sWarnOnSave.
    ''' </summary>
    Public Property sWarnOnEdit() As String Implements IMTACENT.sWarnOnEdit
        Get
            sWarnOnEdit = Record.sWarnOnEdit
        End Get
        Set(ByVal Value As String)
            Record.sWarnOnEdit = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the three sWarnOn... strings covering save, edit and delete.
    ''' </summary>
    Public Property sWarnOnDelete() As String Implements IMTACENT.sWarnOnDelete
        Get
            sWarnOnDelete = Record.sWarnOnDelete
        End Get
        Set(ByVal Value As String)
            Record.sWarnOnDelete = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sShow2DecInSummary() As String Implements IMTACENT.sShow2DecInSummary
        Get
            sShow2DecInSummary = Record.sShow2DecInSummary
        End Get
        Set(ByVal Value As String)
            Record.sShow2DecInSummary = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sQuickReports() As String Implements IMTACENT.sQuickReports
        Get
            sQuickReports = Record.sQuickReports
        End Get
        Set(ByVal Value As String)
            Record.sQuickReports = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sUserWelcomed() As String Implements IMTACENT.sUserWelcomed
        Get
            sUserWelcomed = Record.sUserWelcomed
        End Get
        Set(ByVal Value As String)
            Record.sUserWelcomed = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to sngIR35AllowPerc by this class.
    ''' </summary>
    Public Property sUseIR35() As String Implements IMTACENT.sUseIR35
        Get
            sUseIR35 = Record.sUseIR35
        End Get
        Set(ByVal Value As String)
            Record.sUseIR35 = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDispLists() As String Implements IMTACENT.sDispLists
        Get
            sDispLists = Record.sDispLists
        End Get
        Set(ByVal Value As String)
            Record.sDispLists = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of lRptRefresh.
    ''' </summary>
    Public Property sAutoRefresh() As String Implements IMTACENT.sAutoRefresh
        Get
            sAutoRefresh = Record.sAutoRefresh
        End Get
        Set(ByVal Value As String)
            Record.sAutoRefresh = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDisplayToolBar() As String Implements IMTACENT.sDisplayToolBar
        Get
            sDisplayToolBar = Record.sDisplayToolBar
        End Get
        Set(ByVal Value As String)
            Record.sDisplayToolBar = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sEnableSysEvents() As String Implements IMTACENT.sEnableSysEvents
        Get
            sEnableSysEvents = Record.sEnableSysEvents
        End Get
        Set(ByVal Value As String)
            Record.sEnableSysEvents = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sShow052DblEntryAdj.
    ''' </summary>
    Public Property sShowFullDblEntryInDrillDown() As String Implements IMTACENT.sShowFullDblEntryInDrillDown
        Get
            sShowFullDblEntryInDrillDown = Record.sShowFullDblEntryInDrillDown
        End Get
        Set(ByVal Value As String)
            Record.sShowFullDblEntryInDrillDown = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. The wrapper applies no date logic based on it.
    ''' </summary>
    Public Property sCentury() As String Implements IMTACENT.sCentury
        Get
            sCentury = Record.sCentury
        End Get
        Set(ByVal Value As String)
            Record.sCentury = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through. This class does not use it to format any of the Integer dates.
    ''' </summary>
    Public Property sDateStyle() As String Implements IMTACENT.sDateStyle
        Get
            sDateStyle = Record.sDateStyle
        End Get
        Set(ByVal Value As String)
            Record.sDateStyle = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given and not applied anywhere in this class.
    ''' </summary>
    Public Property sDelim() As String Implements IMTACENT.sDelim
        Get
            sDelim = Record.sDelim
        End Get
        Set(ByVal Value As String)
            Record.sDelim = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sFinYearType() As String Implements IMTACENT.sFinYearType
        Get
            sFinYearType = Record.sFinYearType
        End Get
        Set(ByVal Value As String)
            Record.sFinYearType = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sPrintHeadType() As String Implements IMTACENT.sPrintHeadType
        Get
            sPrintHeadType = Record.sPrintHeadType
        End Get
        Set(ByVal Value As String)
            Record.sPrintHeadType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sIsSampleData() As String Implements IMTACENT.sIsSampleData
        Get
            sIsSampleData = Record.sIsSampleData
        End Get
        Set(ByVal Value As String)
            Record.sIsSampleData = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sUsePlus4Tab() As String Implements IMTACENT.sUsePlus4Tab
        Get
            sUsePlus4Tab = Record.sUsePlus4Tab
        End Get
        Set(ByVal Value As String)
            Record.sUsePlus4Tab = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sEnableSounds() As String Implements IMTACENT.sEnableSounds
        Get
            sEnableSounds = Record.sEnableSounds
        End Get
        Set(ByVal Value As String)
            Record.sEnableSounds = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sShowToDoOnStartUp() As String Implements IMTACENT.sShowToDoOnStartUp
        Get
            sShowToDoOnStartUp = Record.sShowToDoOnStartUp
        End Get
        Set(ByVal Value As String)
            Record.sShowToDoOnStartUp = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sSLRecAutoAlloc and sPLPmtAutoAlloc.
    ''' </summary>
    Public Property sAutoAllocInvPmt() As String Implements IMTACENT.sAutoAllocInvPmt
        Get
            sAutoAllocInvPmt = Record.sAutoAllocInvPmt
        End Get
        Set(ByVal Value As String)
            Record.sAutoAllocInvPmt = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through, separate from sIrishShowAltCurrency.
    ''' </summary>
    Public Property sIrishBaseCurrency() As String Implements IMTACENT.sIrishBaseCurrency
        Get
            sIrishBaseCurrency = Record.sIrishBaseCurrency
        End Get
        Set(ByVal Value As String)
            Record.sIrishBaseCurrency = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sIrishBaseCurrency.
    ''' </summary>
    Public Property sIrishShowAltCurrency() As String Implements IMTACENT.sIrishShowAltCurrency
        Get
            sIrishShowAltCurrency = Record.sIrishShowAltCurrency
        End Get
        Set(ByVal Value As String)
            Record.sIrishShowAltCurrency = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sAutoDeleteOrdersOnPosting() As String Implements IMTACENT.sAutoDeleteOrdersOnPosting
        Get
            sAutoDeleteOrdersOnPosting = Record.sAutoDeleteOrdersOnPosting
        End Get
        Set(ByVal Value As String)
            Record.sAutoDeleteOrdersOnPosting = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sStartFullScreen() As String Implements IMTACENT.sStartFullScreen
        Get
            sStartFullScreen = Record.sStartFullScreen
        End Get
        Set(ByVal Value As String)
            Record.sStartFullScreen = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate member from sPOAnaProdCode.
    ''' </summary>
    Public Property sSOAnaProdCode() As String Implements IMTACENT.sSOAnaProdCode
        Get
            sSOAnaProdCode = Record.sSOAnaProdCode
        End Get
        Set(ByVal Value As String)
            Record.sSOAnaProdCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sSOAnaProdCode.
    ''' </summary>
    Public Property sPOAnaProdCode() As String Implements IMTACENT.sPOAnaProdCode
        Get
            sPOAnaProdCode = Record.sPOAnaProdCode
        End Get
        Set(ByVal Value As String)
            Record.sPOAnaProdCode = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sAutoFixTB() As String Implements IMTACENT.sAutoFixTB
        Get
            sAutoFixTB = Record.sAutoFixTB
        End Get
        Set(ByVal Value As String)
            Record.sAutoFixTB = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to lNextGMV by this class.
    ''' </summary>
    Public Property sUseGMV() As String Implements IMTACENT.sUseGMV
        Get
            sUseGMV = Record.sUseGMV
        End Get
        Set(ByVal Value As String)
            Record.sUseGMV = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sBOCost() As String Implements IMTACENT.sBOCost
        Get
            sBOCost = Record.sBOCost
        End Get
        Set(ByVal Value As String)
            Record.sBOCost = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sSendXMLasHTML.
    ''' </summary>
    Public Property sXMLOrders() As String Implements IMTACENT.sXMLOrders
        Get
            sXMLOrders = Record.sXMLOrders
        End Get
        Set(ByVal Value As String)
            Record.sXMLOrders = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSendXMLasHTML() As String Implements IMTACENT.sSendXMLasHTML
        Get
            sSendXMLasHTML = Record.sSendXMLasHTML
        End Get
        Set(ByVal Value As String)
            Record.sSendXMLasHTML = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDiscExt() As String Implements IMTACENT.sDiscExt
        Get
            sDiscExt = Record.sDiscExt
        End Get
        Set(ByVal Value As String)
            Record.sDiscExt = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sShowDiscProd() As String Implements IMTACENT.sShowDiscProd
        Get
            sShowDiscProd = Record.sShowDiscProd
        End Get
        Set(ByVal Value As String)
            Record.sShowDiscProd = Value
        End Set
    End Property
    ''' <summary>
    ''' Short copy count. Values beyond 32767 cannot be converted into it.
    ''' </summary>
    Public Property iSONumCopies() As Short Implements IMTACENT.iSONumCopies
        Get
            iSONumCopies = Record.iSONumCopies
        End Get
        Set(ByVal Value As Short)
            Record.iSONumCopies = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of iSONumCopies.
    ''' </summary>
    Public Property iPONumCopies() As Short Implements IMTACENT.iPONumCopies
        Get
            iPONumCopies = Record.iPONumCopies
        End Get
        Set(ByVal Value As Short)
            Record.iPONumCopies = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed String. x is forwarded to Record.sPriceName unchanged, with no bounds check here.
    ''' </summary>
    Public Property sPriceName(ByVal x As Integer) As String Implements IMTACENT.sPriceName
        Get
            ' Each index is a separate entry. Reading sPriceName(1) and sPriceName(2) returns two
            ' independent strings from the same record.
            sPriceName = Record.sPriceName(x)
        End Get
        Set(ByVal Value As String)
            Record.sPriceName(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through. This class does not apply it when rounding any value.
    ''' </summary>
    Public Property iPriceDecPlaces() As Short Implements IMTACENT.iPriceDecPlaces
        Get
            iPriceDecPlaces = Record.iPriceDecPlaces
        End Get
        Set(ByVal Value As Short)
            Record.iPriceDecPlaces = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts a run of sInv... settings, each held in its own record member.
    ''' </summary>
    Public Property sInvDefaultType() As String Implements IMTACENT.sInvDefaultType
        Get
            sInvDefaultType = Record.sInvDefaultType
        End Get
        Set(ByVal Value As String)
            Record.sInvDefaultType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sInvAllowDisc() As String Implements IMTACENT.sInvAllowDisc
        Get
            sInvAllowDisc = Record.sInvAllowDisc
        End Get
        Set(ByVal Value As String)
            Record.sInvAllowDisc = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sInvAutoPost() As String Implements IMTACENT.sInvAutoPost
        Get
            sInvAutoPost = Record.sInvAutoPost
        End Get
        Set(ByVal Value As String)
            Record.sInvAutoPost = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sInvPrtBoxes() As String Implements IMTACENT.sInvPrtBoxes
        Get
            sInvPrtBoxes = Record.sInvPrtBoxes
        End Get
        Set(ByVal Value As String)
            Record.sInvPrtBoxes = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sCWO.
    ''' </summary>
    Public Property sInvPrtCWOInfo() As String Implements IMTACENT.sInvPrtCWOInfo
        Get
            sInvPrtCWOInfo = Record.sInvPrtCWOInfo
        End Get
        Set(ByVal Value As String)
            Record.sInvPrtCWOInfo = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sInvPrtGoodsItemCodes.
    ''' </summary>
    Public Property sInvPrtServItemCodes() As String Implements IMTACENT.sInvPrtServItemCodes
        Get
            sInvPrtServItemCodes = Record.sInvPrtServItemCodes
        End Get
        Set(ByVal Value As String)
            Record.sInvPrtServItemCodes = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sInvPrtGoodsVATRates.
    ''' </summary>
    Public Property sInvPrtServVATRates() As String Implements IMTACENT.sInvPrtServVATRates
        Get
            sInvPrtServVATRates = Record.sInvPrtServVATRates
        End Get
        Set(ByVal Value As String)
            Record.sInvPrtServVATRates = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sInvPrtGoodsItemCodes() As String Implements IMTACENT.sInvPrtGoodsItemCodes
        Get
            sInvPrtGoodsItemCodes = Record.sInvPrtGoodsItemCodes
        End Get
        Set(ByVal Value As String)
            Record.sInvPrtGoodsItemCodes = Value
        End Set
    End Property
    ''' <summary>
    ''' Short value. This class does not use it to lay out anything.
    ''' </summary>
    Public Property iInvPrtLinesPerPage() As Short Implements IMTACENT.iInvPrtLinesPerPage
        Get
            iInvPrtLinesPerPage = Record.iInvPrtLinesPerPage
        End Get
        Set(ByVal Value As Short)
            Record.iInvPrtLinesPerPage = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sInvPrtServVATRates.
    ''' </summary>
    Public Property sInvPrtGoodsVATRates() As String Implements IMTACENT.sInvPrtGoodsVATRates
        Get
            sInvPrtGoodsVATRates = Record.sInvPrtGoodsVATRates
        End Get
        Set(ByVal Value As String)
            Record.sInvPrtGoodsVATRates = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sCurrEuroSymbol and sDisplayCurrencySymbol.
    ''' </summary>
    Public Property sCurrLocalSymbol() As String Implements IMTACENT.sCurrLocalSymbol
        Get
            sCurrLocalSymbol = Record.sCurrLocalSymbol
        End Get
        Set(ByVal Value As String)
            Record.sCurrLocalSymbol = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCurrEuroSymbol() As String Implements IMTACENT.sCurrEuroSymbol
        Get
            sCurrEuroSymbol = Record.sCurrEuroSymbol
        End Get
        Set(ByVal Value As String)
            Record.sCurrEuroSymbol = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next two sCurrShow... strings are three separate members.
    ''' </summary>
    Public Property sCurrShowSOOrders() As String Implements IMTACENT.sCurrShowSOOrders
        Get
            sCurrShowSOOrders = Record.sCurrShowSOOrders
        End Get
        Set(ByVal Value As String)
            Record.sCurrShowSOOrders = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sCurrShowSOOrders.
    ''' </summary>
    Public Property sCurrShowSLStmt() As String Implements IMTACENT.sCurrShowSLStmt
        Get
            sCurrShowSLStmt = Record.sCurrShowSLStmt
        End Get
        Set(ByVal Value As String)
            Record.sCurrShowSLStmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the three sCurrShow... strings.
    ''' </summary>
    Public Property sCurrShowPLRemit() As String Implements IMTACENT.sCurrShowPLRemit
        Get
            sCurrShowPLRemit = Record.sCurrShowPLRemit
        End Get
        Set(ByVal Value As String)
            Record.sCurrShowPLRemit = Value
        End Set
    End Property
    ''' <summary>
    ''' Short day count stored as given. No positive-value rule is enforced here.
    ''' </summary>
    Public Property iStmtBBFDays() As Short Implements IMTACENT.iStmtBBFDays
        Get
            iStmtBBFDays = Record.iStmtBBFDays
        End Get
        Set(ByVal Value As Short)
            Record.iStmtBBFDays = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the sStmt... group. Each string has its own member.
    ''' </summary>
    Public Property sStmtAgeType() As String Implements IMTACENT.sStmtAgeType
        Get
            sStmtAgeType = Record.sStmtAgeType
        End Get
        Set(ByVal Value As String)
            Record.sStmtAgeType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sStmtAgeMonthIdent() As String Implements IMTACENT.sStmtAgeMonthIdent
        Get
            sStmtAgeMonthIdent = Record.sStmtAgeMonthIdent
        End Get
        Set(ByVal Value As String)
            Record.sStmtAgeMonthIdent = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sStmtIncZBalTrx() As String Implements IMTACENT.sStmtIncZBalTrx
        Get
            sStmtIncZBalTrx = Record.sStmtIncZBalTrx
        End Get
        Set(ByVal Value As String)
            Record.sStmtIncZBalTrx = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sStmtIncCustPmts() As String Implements IMTACENT.sStmtIncCustPmts
        Get
            sStmtIncCustPmts = Record.sStmtIncCustPmts
        End Get
        Set(ByVal Value As String)
            Record.sStmtIncCustPmts = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sStmtIncCRBal() As String Implements IMTACENT.sStmtIncCRBal
        Get
            sStmtIncCRBal = Record.sStmtIncCRBal
        End Get
        Set(ByVal Value As String)
            Record.sStmtIncCRBal = Value
        End Set
    End Property
    ''' <summary>
    ''' Not tied to cStmtLowBalAmt here. Setting one does not change the other.
    ''' </summary>
    Public Property sStmtExcLowBal() As String Implements IMTACENT.sStmtExcLowBal
        Get
            sStmtExcLowBal = Record.sStmtExcLowBal
        End Get
        Set(ByVal Value As String)
            Record.sStmtExcLowBal = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sStmtShowAsBBF() As String Implements IMTACENT.sStmtShowAsBBF
        Get
            sStmtShowAsBBF = Record.sStmtShowAsBBF
        End Get
        Set(ByVal Value As String)
            Record.sStmtShowAsBBF = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sStmtReserved() As String Implements IMTACENT.sStmtReserved
        Get
            sStmtReserved = Record.sStmtReserved
        End Get
        Set(ByVal Value As String)
            Record.sStmtReserved = Value
        End Set
    End Property
    ''' <summary>
    ''' Decimal keeps base-ten values exact in this class. No conversion is done on the way to or
    ''' from the record.
    ''' </summary>
    Public Property cStmtLowBalAmt() As Decimal Implements IMTACENT.cStmtLowBalAmt
        Get
            cStmtLowBalAmt = Record.cStmtLowBalAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cStmtLowBalAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed Short forwarded to Record.iStmtAgeDays. This class does not check that the entries
    ''' rise with x.
    ''' </summary>
    Public Property iStmtAgeDays(ByVal x As Integer) As Short Implements IMTACENT.iStmtAgeDays
        Get
            iStmtAgeDays = Record.iStmtAgeDays(x)
        End Get
        Set(ByVal Value As Short)
            Record.iStmtAgeDays(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sBankRecGroupPmt.
    ''' </summary>
    Public Property sBankRecGroupRec() As String Implements IMTACENT.sBankRecGroupRec
        Get
            sBankRecGroupRec = Record.sBankRecGroupRec
        End Get
        Set(ByVal Value As String)
            Record.sBankRecGroupRec = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sBankRecGroupPmt() As String Implements IMTACENT.sBankRecGroupPmt
        Get
            sBankRecGroupPmt = Record.sBankRecGroupPmt
        End Get
        Set(ByVal Value As String)
            Record.sBankRecGroupPmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sBankRecAutoSort() As String Implements IMTACENT.sBankRecAutoSort
        Get
            sBankRecAutoSort = Record.sBankRecAutoSort
        End Get
        Set(ByVal Value As String)
            Record.sBankRecAutoSort = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next three sRemind... strings pair with the iRemind...Days Shorts below, but
    ''' this class does not keep them in step.
    ''' </summary>
    Public Property sRemindToDoStatus() As String Implements IMTACENT.sRemindToDoStatus
        Get
            sRemindToDoStatus = Record.sRemindToDoStatus
        End Get
        Set(ByVal Value As String)
            Record.sRemindToDoStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sRemindSalesInv() As String Implements IMTACENT.sRemindSalesInv
        Get
            sRemindSalesInv = Record.sRemindSalesInv
        End Get
        Set(ByVal Value As String)
            Record.sRemindSalesInv = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sRemindPurchInv() As String Implements IMTACENT.sRemindPurchInv
        Get
            sRemindPurchInv = Record.sRemindPurchInv
        End Get
        Set(ByVal Value As String)
            Record.sRemindPurchInv = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sRemindRecurTrn() As String Implements IMTACENT.sRemindRecurTrn
        Get
            sRemindRecurTrn = Record.sRemindRecurTrn
        End Get
        Set(ByVal Value As String)
            Record.sRemindRecurTrn = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sCostType.
    ''' </summary>
    Public Property sAssemblyCost() As String Implements IMTACENT.sAssemblyCost
        Get
            sAssemblyCost = Record.sAssemblyCost
        End Get
        Set(ByVal Value As String)
            Record.sAssemblyCost = Value
        End Set
    End Property
    ''' <summary>
    ''' Short day count. Setting it does not change sRemindToDoStatus.
    ''' </summary>
    Public Property iRemindToDoDays() As Short Implements IMTACENT.iRemindToDoDays
        Get
            iRemindToDoDays = Record.iRemindToDoDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindToDoDays = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iRemindSalesDays() As Short Implements IMTACENT.iRemindSalesDays
        Get
            iRemindSalesDays = Record.iRemindSalesDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindSalesDays = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iRemindPurchDays() As Short Implements IMTACENT.iRemindPurchDays
        Get
            iRemindPurchDays = Record.iRemindPurchDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindPurchDays = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the four iRemind...Days Shorts.
    ''' </summary>
    Public Property iRemindRecurDays() As Short Implements IMTACENT.iRemindRecurDays
        Get
            iRemindRecurDays = Record.iRemindRecurDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindRecurDays = Value
        End Set
    End Property
    ''' <summary>
    ''' Single precision applies. A value such as 12.5 is exact in binary, while 12.3 reads back as
    ''' 12.30000019 when widened to Double.
    ''' </summary>
    Public Property sngIR35AllowPerc() As Single Implements IMTACENT.sngIR35AllowPerc
        Get
            sngIR35AllowPerc = Record.sngIR35AllowPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngIR35AllowPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iVATReporting() As Short Implements IMTACENT.iVATReporting
        Get
            iVATReporting = Record.iVATReporting
        End Get
        Set(ByVal Value As Short)
            Record.iVATReporting = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property iODStop() As Short Implements IMTACENT.iODStop
        Get
            iODStop = Record.iODStop
        End Get
        Set(ByVal Value As Short)
            Record.iODStop = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through with no lower bound here.
    ''' </summary>
    Public Property lRptRefresh() As Integer Implements IMTACENT.lRptRefresh
        Get
            lRptRefresh = Record.lRptRefresh
        End Get
        Set(ByVal Value As Integer)
            Record.lRptRefresh = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed Short. x is passed unchecked to Record.i625Defaults.
    ''' </summary>
    Public Property i625Defaults(ByVal x As Integer) As Short Implements IMTACENT.i625Defaults
        Get
            i625Defaults = Record.i625Defaults(x)
        End Get
        Set(ByVal Value As Short)
            Record.i625Defaults(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Short count stored as given. This class does not compare it with anything.
    ''' </summary>
    Public Property iNumUsers() As Short Implements IMTACENT.iNumUsers
        Get
            iNumUsers = Record.iNumUsers
        End Get
        Set(ByVal Value As Short)
            Record.iNumUsers = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through.
    ''' </summary>
    Public Property lSerial() As Integer Implements IMTACENT.lSerial
        Get
            lSerial = Record.lSerial
        End Get
        Set(ByVal Value As Integer)
            Record.lSerial = Value
        End Set
    End Property
    ''' <summary>
    ''' String returned exactly as stored.
    ''' </summary>
    Public Property sHashNum() As String Implements IMTACENT.sHashNum
        Get
            sHashNum = Record.sHashNum
        End Get
        Set(ByVal Value As String)
            Record.sHashNum = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer date value with no conversion here.
    ''' </summary>
    Public Property dExpires() As Integer Implements IMTACENT.dExpires
        Get
            dExpires = Record.dExpires
        End Get
        Set(ByVal Value As Integer)
            Record.dExpires = Value
        End Set
    End Property
    ''' <summary>
    ''' Decimal pass-through. No accumulation happens in this class.
    ''' </summary>
    Public Property cCurTurnOver() As Decimal Implements IMTACENT.cCurTurnOver
        Get
            cCurTurnOver = Record.cCurTurnOver
        End Get
        Set(ByVal Value As Decimal)
            Record.cCurTurnOver = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sUnlocking() As String Implements IMTACENT.sUnlocking
        Get
            sUnlocking = Record.sUnlocking
        End Get
        Set(ByVal Value As String)
            Record.sUnlocking = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sLiName() As String Implements IMTACENT.sLiName
        Get
            sLiName = Record.sLiName
        End Get
        Set(ByVal Value As String)
            Record.sLiName = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sMultiBooks() As String Implements IMTACENT.sMultiBooks
        Get
            sMultiBooks = Record.sMultiBooks
        End Get
        Set(ByVal Value As String)
            Record.sMultiBooks = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sLevel() As String Implements IMTACENT.sLevel
        Get
            sLevel = Record.sLevel
        End Get
        Set(ByVal Value As String)
            Record.sLevel = Value
        End Set
    End Property
    ''' <summary>
    ''' String stored as given. The wrapper neither generates nor checks its format.
    ''' </summary>
    Public Property sGUID() As String Implements IMTACENT.sGUID
        Get
            sGUID = Record.sGUID
        End Get
        Set(ByVal Value As String)
            Record.sGUID = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sClientID() As String Implements IMTACENT.sClientID
        Get
            sClientID = Record.sClientID
        End Get
        Set(ByVal Value As String)
            Record.sClientID = Value
        End Set
    End Property
    ''' <summary>
    ''' Short stored as given. It is independent of sCountry and sECCntry.
    ''' </summary>
    Public Property iCountryCode() As Short Implements IMTACENT.iCountryCode
        Get
            iCountryCode = Record.iCountryCode
        End Get
        Set(ByVal Value As Short)
            Record.iCountryCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sDataVer. Neither is compared with the other here.
    ''' </summary>
    Public Property sProgVer() As String Implements IMTACENT.sProgVer
        Get
            sProgVer = Record.sProgVer
        End Get
        Set(ByVal Value As String)
            Record.sProgVer = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDataVer() As String Implements IMTACENT.sDataVer
        Get
            sDataVer = Record.sDataVer
        End Get
        Set(ByVal Value As String)
            Record.sDataVer = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer date value with no conversion.
    ''' </summary>
    Public Property dLastBackup() As Integer Implements IMTACENT.dLastBackup
        Get
            dLastBackup = Record.dLastBackup
        End Get
        Set(ByVal Value As Integer)
            Record.dLastBackup = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through.
    ''' </summary>
    Public Property lCompID() As Integer Implements IMTACENT.lCompID
        Get
            lCompID = Record.lCompID
        End Get
        Set(ByVal Value As Integer)
            Record.lCompID = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sConsolRePost.
    ''' </summary>
    Public Property dLastConsol() As Integer Implements IMTACENT.dLastConsol
        Get
            dLastConsol = Record.dLastConsol
        End Get
        Set(ByVal Value As Integer)
            Record.dLastConsol = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through.
    ''' </summary>
    Public Property lLastConvBatch() As Integer Implements IMTACENT.lLastConvBatch
        Get
            lLastConvBatch = Record.lLastConvBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lLastConvBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next two lLastEuroConv... values are three separate Integers.
    ''' </summary>
    Public Property lLastEuroConvBatch() As Integer Implements IMTACENT.lLastEuroConvBatch
        Get
            lLastEuroConvBatch = Record.lLastEuroConvBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lLastEuroConvBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of lLastEuroConvBatch.
    ''' </summary>
    Public Property lLastEuroConvSONum() As Integer Implements IMTACENT.lLastEuroConvSONum
        Get
            lLastEuroConvSONum = Record.lLastEuroConvSONum
        End Get
        Set(ByVal Value As Integer)
            Record.lLastEuroConvSONum = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the three lLastEuroConv... Integers.
    ''' </summary>
    Public Property lLastEuroConvPONum() As Integer Implements IMTACENT.lLastEuroConvPONum
        Get
            lLastEuroConvPONum = Record.lLastEuroConvPONum
        End Get
        Set(ByVal Value As Integer)
            Record.lLastEuroConvPONum = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sConsolRePost() As String Implements IMTACENT.sConsolRePost
        Get
            sConsolRePost = Record.sConsolRePost
        End Get
        Set(ByVal Value As String)
            Record.sConsolRePost = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sConvertedFrom() As String Implements IMTACENT.sConvertedFrom
        Get
            sConvertedFrom = Record.sConvertedFrom
        End Get
        Set(ByVal Value As String)
            Record.sConvertedFrom = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the sBackUpHD... group of four separate strings.
    ''' </summary>
    Public Property sBackUpHDAuto() As String Implements IMTACENT.sBackUpHDAuto
        Get
            sBackUpHDAuto = Record.sBackUpHDAuto
        End Get
        Set(ByVal Value As String)
            Record.sBackUpHDAuto = Value
        End Set
    End Property
    ''' <summary>
    ''' String stored as given. This class does not check that the path exists.
    ''' </summary>
    Public Property sBackUpHDPath() As String Implements IMTACENT.sBackUpHDPath
        Get
            sBackUpHDPath = Record.sBackUpHDPath
        End Get
        Set(ByVal Value As String)
            Record.sBackUpHDPath = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sBackUpHDPrompt() As String Implements IMTACENT.sBackUpHDPrompt
        Get
            sBackUpHDPrompt = Record.sBackUpHDPrompt
        End Get
        Set(ByVal Value As String)
            Record.sBackUpHDPrompt = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sBackUpFDCompress.
    ''' </summary>
    Public Property sBackUpHDCompress() As String Implements IMTACENT.sBackUpHDCompress
        Get
            sBackUpHDCompress = Record.sBackUpHDCompress
        End Get
        Set(ByVal Value As String)
            Record.sBackUpHDCompress = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of the sBackUpHD... strings.
    ''' </summary>
    Public Property sBackUpFDAuto() As String Implements IMTACENT.sBackUpFDAuto
        Get
            sBackUpFDAuto = Record.sBackUpFDAuto
        End Get
        Set(ByVal Value As String)
            Record.sBackUpFDAuto = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sFixECVatRet() As String Implements IMTACENT.sFixECVatRet
        Get
            sFixECVatRet = Record.sFixECVatRet
        End Get
        Set(ByVal Value As String)
            Record.sFixECVatRet = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCheckBlankAddress() As String Implements IMTACENT.sCheckBlankAddress
        Get
            sCheckBlankAddress = Record.sCheckBlankAddress
        End Get
        Set(ByVal Value As String)
            Record.sCheckBlankAddress = Value
        End Set
    End Property
    ''' <summary>
    ''' Short day count with no range rule here.
    ''' </summary>
    Public Property iBackUpFDDays() As Short Implements IMTACENT.iBackUpFDDays
        Get
            iBackUpFDDays = Record.iBackUpFDDays
        End Get
        Set(ByVal Value As Short)
            Record.iBackUpFDDays = Value
        End Set
    End Property
    ''' <summary>
    ''' String stored as given.
    ''' </summary>
    Public Property sBackUpFDDrive() As String Implements IMTACENT.sBackUpFDDrive
        Get
            sBackUpFDDrive = Record.sBackUpFDDrive
        End Get
        Set(ByVal Value As String)
            Record.sBackUpFDDrive = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sBackUpHDCompress.
    ''' </summary>
    Public Property sBackUpFDCompress() As String Implements IMTACENT.sBackUpFDCompress
        Get
            sBackUpFDCompress = Record.sBackUpFDCompress
        End Get
        Set(ByVal Value As String)
            Record.sBackUpFDCompress = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through. This class does not limit it to any set of values.
    ''' </summary>
    Public Property iFirstDayOfWeek() As Short Implements IMTACENT.iFirstDayOfWeek
        Get
            iFirstDayOfWeek = Record.iFirstDayOfWeek
        End Get
        Set(ByVal Value As Short)
            Record.iFirstDayOfWeek = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from iInvPrtLinesPerPage.
    ''' </summary>
    Public Property iRemPrtLinesPerPage() As Short Implements IMTACENT.iRemPrtLinesPerPage
        Get
            iRemPrtLinesPerPage = Record.iRemPrtLinesPerPage
        End Get
        Set(ByVal Value As Short)
            Record.iRemPrtLinesPerPage = Value
        End Set
    End Property
    ''' <summary>
    ''' The interface name and the record member differ here. This property reads and writes
    ''' Record.sShowDRANOVANForms, so a search for a record member named sShowTASForms finds
    ''' nothing.
    ''' </summary>
    Public Property sShowTASForms() As String Implements IMTACENT.sShowTASForms
        Get
            ' Reads the sShowDRANOVANForms member, not one named after this property.
            sShowTASForms = Record.sShowDRANOVANForms
        End Get
        Set(ByVal Value As String)
            ' Writes into sShowDRANOVANForms. Any code reading that record member directly sees
            ' this value.
            Record.sShowDRANOVANForms = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike sShowTASForms, this maps to a record member with the same name.
    ''' </summary>
    Public Property sShowSageForms() As String Implements IMTACENT.sShowSageForms
        Get
            sShowSageForms = Record.sShowSageForms
        End Get
        Set(ByVal Value As String)
            Record.sShowSageForms = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sShowIntrastat() As String Implements IMTACENT.sShowIntrastat
        Get
            sShowIntrastat = Record.sShowIntrastat
        End Get
        Set(ByVal Value As String)
            Record.sShowIntrastat = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sEuroFieldsSet() As String Implements IMTACENT.sEuroFieldsSet
        Get
            sEuroFieldsSet = Record.sEuroFieldsSet
        End Get
        Set(ByVal Value As String)
            Record.sEuroFieldsSet = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDefInvContact() As String Implements IMTACENT.sDefInvContact
        Get
            sDefInvContact = Record.sDefInvContact
        End Get
        Set(ByVal Value As String)
            Record.sDefInvContact = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sPLAgeType and sStmtAgeType.
    ''' </summary>
    Public Property sSLAgeType() As String Implements IMTACENT.sSLAgeType
        Get
            sSLAgeType = Record.sSLAgeType
        End Get
        Set(ByVal Value As String)
            Record.sSLAgeType = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sSLAgeType.
    ''' </summary>
    Public Property sPLAgeType() As String Implements IMTACENT.sPLAgeType
        Get
            sPLAgeType = Record.sPLAgeType
        End Get
        Set(ByVal Value As String)
            Record.sPLAgeType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sUseOldRecon() As String Implements IMTACENT.sUseOldRecon
        Get
            sUseOldRecon = Record.sUseOldRecon
        End Get
        Set(ByVal Value As String)
            Record.sUseOldRecon = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-and-replace Integer with no increment here, like lNextBatch.
    ''' </summary>
    Public Property lNextNoteID() As Integer Implements IMTACENT.lNextNoteID
        Get
            lNextNoteID = Record.lNextNoteID
        End Get
        Set(ByVal Value As Integer)
            Record.lNextNoteID = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate counter member from lNextNoteID.
    ''' </summary>
    Public Property lNextCallID() As Integer Implements IMTACENT.lNextCallID
        Get
            lNextCallID = Record.lNextCallID
        End Get
        Set(ByVal Value As Integer)
            Record.lNextCallID = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sStmtPaperType and sSuppRemittancePaperType.
    ''' </summary>
    Public Property sInvPaperType() As String Implements IMTACENT.sInvPaperType
        Get
            sInvPaperType = Record.sInvPaperType
        End Get
        Set(ByVal Value As String)
            Record.sInvPaperType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sStmtPaperType() As String Implements IMTACENT.sStmtPaperType
        Get
            sStmtPaperType = Record.sStmtPaperType
        End Get
        Set(ByVal Value As String)
            Record.sStmtPaperType = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sPrtNow.
    ''' </summary>
    Public Property sPOPrtNow() As String Implements IMTACENT.sPOPrtNow
        Get
            sPOPrtNow = Record.sPOPrtNow
        End Get
        Set(ByVal Value As String)
            Record.sPOPrtNow = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sMultiDisc.
    ''' </summary>
    Public Property sOverallDisc() As String Implements IMTACENT.sOverallDisc
        Get
            sOverallDisc = Record.sOverallDisc
        End Get
        Set(ByVal Value As String)
            Record.sOverallDisc = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to sEnableProjectCostingVATSupport by this class.
    ''' </summary>
    Public Property sEnableProjectCosting() As String Implements IMTACENT.sEnableProjectCosting
        Get
            sEnableProjectCosting = Record.sEnableProjectCosting
        End Get
        Set(ByVal Value As String)
            Record.sEnableProjectCosting = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sMultiDisc() As String Implements IMTACENT.sMultiDisc
        Get
            sMultiDisc = Record.sMultiDisc
        End Get
        Set(ByVal Value As String)
            Record.sMultiDisc = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the ODue group, spread across String, Decimal and Short members.
    ''' </summary>
    Public Property sODueOperationMode() As String Implements IMTACENT.sODueOperationMode
        Get
            sODueOperationMode = Record.sODueOperationMode
        End Get
        Set(ByVal Value As String)
            Record.sODueOperationMode = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sODuePrintNoticeOn() As String Implements IMTACENT.sODuePrintNoticeOn
        Get
            sODuePrintNoticeOn = Record.sODuePrintNoticeOn
        End Get
        Set(ByVal Value As String)
            Record.sODuePrintNoticeOn = Value
        End Set
    End Property
    ''' <summary>
    ''' Decimal stored exactly as given, with no lower-bound check.
    ''' </summary>
    Public Property cODueMinOSBal() As Decimal Implements IMTACENT.cODueMinOSBal
        Get
            cODueMinOSBal = Record.cODueMinOSBal
        End Get
        Set(ByVal Value As Decimal)
            Record.cODueMinOSBal = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iODueDefTerms() As Short Implements IMTACENT.iODueDefTerms
        Get
            iODueDefTerms = Record.iODueDefTerms
        End Get
        Set(ByVal Value As Short)
            Record.iODueDefTerms = Value
        End Set
    End Property
    ''' <summary>
    ''' String stored as given. No length limit is applied in this class.
    ''' </summary>
    Public Property sODueNoticeText() As String Implements IMTACENT.sODueNoticeText
        Get
            sODueNoticeText = Record.sODueNoticeText
        End Get
        Set(ByVal Value As String)
            Record.sODueNoticeText = Value
        End Set
    End Property
    ''' <summary>
    ''' Single precision, about seven significant digits. 15.0 is exact, while 15.1 is approximated.
    ''' </summary>
    Public Property sngMinMargPerc() As Single Implements IMTACENT.sngMinMargPerc
        Get
            sngMinMargPerc = Record.sngMinMargPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngMinMargPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sOpBalDef() As String Implements IMTACENT.sOpBalDef
        Get
            sOpBalDef = Record.sOpBalDef
        End Get
        Set(ByVal Value As String)
            Record.sOpBalDef = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sCostType.
    ''' </summary>
    Public Property sPOCostingType() As String Implements IMTACENT.sPOCostingType
        Get
            sPOCostingType = Record.sPOCostingType
        End Get
        Set(ByVal Value As String)
            Record.sPOCostingType = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sReptDefNoteType() As String Implements IMTACENT.sReptDefNoteType
        Get
            sReptDefNoteType = Record.sReptDefNoteType
        End Get
        Set(ByVal Value As String)
            Record.sReptDefNoteType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sIntelliRange() As String Implements IMTACENT.sIntelliRange
        Get
            sIntelliRange = Record.sIntelliRange
        End Get
        Set(ByVal Value As String)
            Record.sIntelliRange = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sPrintCoRegNo. Setting the number does not change whether it is printed.
    ''' </summary>
    Public Property sCoRegNum() As String Implements IMTACENT.sCoRegNum
        Get
            sCoRegNum = Record.sCoRegNum
        End Get
        Set(ByVal Value As String)
            Record.sCoRegNum = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sPODescPrintMode() As String Implements IMTACENT.sPODescPrintMode
        Get
            sPODescPrintMode = Record.sPODescPrintMode
        End Get
        Set(ByVal Value As String)
            Record.sPODescPrintMode = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next five sDocEmailAddr... strings are six separate members, one per document
    ''' kind.
    ''' </summary>
    Public Property sDocEmailAddrQuo() As String Implements IMTACENT.sDocEmailAddrQuo
        Get
            sDocEmailAddrQuo = Record.sDocEmailAddrQuo
        End Get
        Set(ByVal Value As String)
            Record.sDocEmailAddrQuo = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDocEmailAddrPro() As String Implements IMTACENT.sDocEmailAddrPro
        Get
            sDocEmailAddrPro = Record.sDocEmailAddrPro
        End Get
        Set(ByVal Value As String)
            Record.sDocEmailAddrPro = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDocEmailAddrAck() As String Implements IMTACENT.sDocEmailAddrAck
        Get
            sDocEmailAddrAck = Record.sDocEmailAddrAck
        End Get
        Set(ByVal Value As String)
            Record.sDocEmailAddrAck = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDocEmailAddrInv() As String Implements IMTACENT.sDocEmailAddrInv
        Get
            sDocEmailAddrInv = Record.sDocEmailAddrInv
        End Get
        Set(ByVal Value As String)
            Record.sDocEmailAddrInv = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDocEmailAddrStm() As String Implements IMTACENT.sDocEmailAddrStm
        Get
            sDocEmailAddrStm = Record.sDocEmailAddrStm
        End Get
        Set(ByVal Value As String)
            Record.sDocEmailAddrStm = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the six sDocEmailAddr... strings.
    ''' </summary>
    Public Property sDocEmailAddrPur() As String Implements IMTACENT.sDocEmailAddrPur
        Get
            sDocEmailAddrPur = Record.sDocEmailAddrPur
        End Get
        Set(ByVal Value As String)
            Record.sDocEmailAddrPur = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sAutoStockOption() As String Implements IMTACENT.sAutoStockOption
        Get
            sAutoStockOption = Record.sAutoStockOption
        End Get
        Set(ByVal Value As String)
            Record.sAutoStockOption = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sExplodeAssembly() As String Implements IMTACENT.sExplodeAssembly
        Get
            sExplodeAssembly = Record.sExplodeAssembly
        End Get
        Set(ByVal Value As String)
            Record.sExplodeAssembly = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sFixECVatRet.
    ''' </summary>
    Public Property sFixVatECSLDate() As String Implements IMTACENT.sFixVatECSLDate
        Get
            sFixVatECSLDate = Record.sFixVatECSLDate
        End Get
        Set(ByVal Value As String)
            Record.sFixVatECSLDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to sngMinMargPerc by this class.
    ''' </summary>
    Public Property sWarnOnLowMargin() As String Implements IMTACENT.sWarnOnLowMargin
        Get
            sWarnOnLowMargin = Record.sWarnOnLowMargin
        End Get
        Set(ByVal Value As String)
            Record.sWarnOnLowMargin = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed String. x goes unchecked to Record.sProjAnalDesc.
    ''' </summary>
    Public Property sProjAnalDesc(ByVal x As Integer) As String Implements IMTACENT.sProjAnalDesc
        Get
            sProjAnalDesc = Record.sProjAnalDesc(x)
        End Get
        Set(ByVal Value As String)
            Record.sProjAnalDesc(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sEmailDisableResolveName() As String Implements IMTACENT.sEmailDisableResolveName
        Get
            sEmailDisableResolveName = Record.sEmailDisableResolveName
        End Get
        Set(ByVal Value As String)
            Record.sEmailDisableResolveName = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sPrintCOPYWatermark() As String Implements IMTACENT.sPrintCOPYWatermark
        Get
            sPrintCOPYWatermark = Record.sPrintCOPYWatermark
        End Get
        Set(ByVal Value As String)
            Record.sPrintCOPYWatermark = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sAllowPartialShipTextEdit() As String Implements IMTACENT.sAllowPartialShipTextEdit
        Get
            sAllowPartialShipTextEdit = Record.sAllowPartialShipTextEdit
        End Get
        Set(ByVal Value As String)
            Record.sAllowPartialShipTextEdit = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sEnableProjectCosting.
    ''' </summary>
    Public Property sEnableProjectCostingVATSupport() As String Implements IMTACENT.sEnableProjectCostingVATSupport
        Get
            sEnableProjectCostingVATSupport = Record.sEnableProjectCostingVATSupport
        End Get
        Set(ByVal Value As String)
            Record.sEnableProjectCostingVATSupport = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sShowBSDStationery() As String Implements IMTACENT.sShowBSDStationery
        Get
            sShowBSDStationery = Record.sShowBSDStationery
        End Get
        Set(ByVal Value As String)
            Record.sShowBSDStationery = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sAllowReceivingCompletedPOs.
    ''' </summary>
    Public Property sAllowInvoicingCompletedPOs() As String Implements IMTACENT.sAllowInvoicingCompletedPOs
        Get
            sAllowInvoicingCompletedPOs = Record.sAllowInvoicingCompletedPOs
        End Get
        Set(ByVal Value As String)
            Record.sAllowInvoicingCompletedPOs = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sAllowInvoicingCompletedPOs.
    ''' </summary>
    Public Property sAllowReceivingCompletedPOs() As String Implements IMTACENT.sAllowReceivingCompletedPOs
        Get
            sAllowReceivingCompletedPOs = Record.sAllowReceivingCompletedPOs
        End Get
        Set(ByVal Value As String)
            Record.sAllowReceivingCompletedPOs = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sPrintFrom611Dest() As String Implements IMTACENT.sPrintFrom611Dest
        Get
            sPrintFrom611Dest = Record.sPrintFrom611Dest
        End Get
        Set(ByVal Value As String)
            Record.sPrintFrom611Dest = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. It is not tied to any sPriceName entry here.
    ''' </summary>
    Public Property sRetailGrossPriceName() As String Implements IMTACENT.sRetailGrossPriceName
        Get
            sRetailGrossPriceName = Record.sRetailGrossPriceName
        End Get
        Set(ByVal Value As String)
            Record.sRetailGrossPriceName = Value
        End Set
    End Property
    ''' <summary>
    ''' String stored as given. No request is made from this class.
    ''' </summary>
    Public Property sRSSFeedURL() As String Implements IMTACENT.sRSSFeedURL
        Get
            sRSSFeedURL = Record.sRSSFeedURL
        End Get
        Set(ByVal Value As String)
            Record.sRSSFeedURL = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next two sSLRec... strings are three separate members.
    ''' </summary>
    Public Property sSLRecAutoAlloc() As String Implements IMTACENT.sSLRecAutoAlloc
        Get
            sSLRecAutoAlloc = Record.sSLRecAutoAlloc
        End Get
        Set(ByVal Value As String)
            Record.sSLRecAutoAlloc = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSLRecDefaultAllocOption() As String Implements IMTACENT.sSLRecDefaultAllocOption
        Get
            sSLRecDefaultAllocOption = Record.sSLRecDefaultAllocOption
        End Get
        Set(ByVal Value As String)
            Record.sSLRecDefaultAllocOption = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the three sSLRec... strings.
    ''' </summary>
    Public Property sSLRecOnDblClickOption() As String Implements IMTACENT.sSLRecOnDblClickOption
        Get
            sSLRecOnDblClickOption = Record.sSLRecOnDblClickOption
        End Get
        Set(ByVal Value As String)
            Record.sSLRecOnDblClickOption = Value
        End Set
    End Property
    ''' <summary>
    ''' Counterpart group to sSLRec..., backed by its own three members.
    ''' </summary>
    Public Property sPLPmtAutoAlloc() As String Implements IMTACENT.sPLPmtAutoAlloc
        Get
            sPLPmtAutoAlloc = Record.sPLPmtAutoAlloc
        End Get
        Set(ByVal Value As String)
            Record.sPLPmtAutoAlloc = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sPLPmtDefaultAllocOption() As String Implements IMTACENT.sPLPmtDefaultAllocOption
        Get
            sPLPmtDefaultAllocOption = Record.sPLPmtDefaultAllocOption
        End Get
        Set(ByVal Value As String)
            Record.sPLPmtDefaultAllocOption = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the three sPLPmt... strings.
    ''' </summary>
    Public Property sPLPmtOnDblClickOption() As String Implements IMTACENT.sPLPmtOnDblClickOption
        Get
            sPLPmtOnDblClickOption = Record.sPLPmtOnDblClickOption
        End Get
        Set(ByVal Value As String)
            Record.sPLPmtOnDblClickOption = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed String, separate from sProjAnalDesc. The same x addresses different storage.
    ''' </summary>
    Public Property sFixedAssetAnalDesc(ByVal x As Integer) As String Implements IMTACENT.sFixedAssetAnalDesc
        Get
            sFixedAssetAnalDesc = Record.sFixedAssetAnalDesc(x)
        End Get
        Set(ByVal Value As String)
            Record.sFixedAssetAnalDesc(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' The interface name and the record member differ here. This property is backed by
    ''' Record.sDRANOVANNav, not a member named sTASNav.
    ''' </summary>
    Public Property sTASNav() As String Implements IMTACENT.sTASNav
        Get
            ' Reads sDRANOVANNav.
            sTASNav = Record.sDRANOVANNav
        End Get
        Set(ByVal Value As String)
            ' Writes sDRANOVANNav.
            Record.sDRANOVANNav = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the sCIS... group, which continues to sCISeSubEmail.
    ''' </summary>
    Public Property sCISEnabled() As String Implements IMTACENT.sCISEnabled
        Get
            sCISEnabled = Record.sCISEnabled
        End Get
        Set(ByVal Value As String)
            Record.sCISEnabled = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCISCoStatus() As String Implements IMTACENT.sCISCoStatus
        Get
            sCISCoStatus = Record.sCISCoStatus
        End Get
        Set(ByVal Value As String)
            Record.sCISCoStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. The format is not checked here.
    ''' </summary>
    Public Property sCISUTR() As String Implements IMTACENT.sCISUTR
        Get
            sCISUTR = Record.sCISUTR
        End Get
        Set(ByVal Value As String)
            Record.sCISUTR = Value
        End Set
    End Property
    ''' <summary>
    ''' The first of three parts. This class does not join them into sCISAORef.
    ''' </summary>
    Public Property sCISAORefPt1() As String Implements IMTACENT.sCISAORefPt1
        Get
            sCISAORefPt1 = Record.sCISAORefPt1
        End Get
        Set(ByVal Value As String)
            Record.sCISAORefPt1 = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCISAORefPt2() As String Implements IMTACENT.sCISAORefPt2
        Get
            sCISAORefPt2 = Record.sCISAORefPt2
        End Get
        Set(ByVal Value As String)
            Record.sCISAORefPt2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Last part. sCISAORef is still a separate member.
    ''' </summary>
    Public Property sCISAORefPt3() As String Implements IMTACENT.sCISAORefPt3
        Get
            sCISAORefPt3 = Record.sCISAORefPt3
        End Get
        Set(ByVal Value As String)
            Record.sCISAORefPt3 = Value
        End Set
    End Property
    ''' <summary>
    ''' Held in its own member. Setting the three parts does not update this value.
    ''' </summary>
    Public Property sCISAORef() As String Implements IMTACENT.sCISAORef
        Get
            sCISAORef = Record.sCISAORef
        End Get
        Set(ByVal Value As String)
            Record.sCISAORef = Value
        End Set
    End Property
    ''' <summary>
    ''' The first of two parts. They are not combined into sCISERRef by this class.
    ''' </summary>
    Public Property sCISERRefPt1() As String Implements IMTACENT.sCISERRefPt1
        Get
            sCISERRefPt1 = Record.sCISERRefPt1
        End Get
        Set(ByVal Value As String)
            Record.sCISERRefPt1 = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCISERRefPt2() As String Implements IMTACENT.sCISERRefPt2
        Get
            sCISERRefPt2 = Record.sCISERRefPt2
        End Get
        Set(ByVal Value As String)
            Record.sCISERRefPt2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate member. Changing sCISERRefPt1 or sCISERRefPt2 leaves it as it was.
    ''' </summary>
    Public Property sCISERRef() As String Implements IMTACENT.sCISERRef
        Get
            sCISERRef = Record.sCISERRef
        End Get
        Set(ByVal Value As String)
            Record.sCISERRef = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCISFixUpCent() As String Implements IMTACENT.sCISFixUpCent
        Get
            sCISFixUpCent = Record.sCISFixUpCent
        End Get
        Set(ByVal Value As String)
            Record.sCISFixUpCent = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCISUnused() As String Implements IMTACENT.sCISUnused
        Get
            sCISUnused = Record.sCISUnused
        End Get
        Set(ByVal Value As String)
            Record.sCISUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer pass-through.
    ''' </summary>
    Public Property lCISNLLiability() As Integer Implements IMTACENT.lCISNLLiability
        Get
            lCISNLLiability = Record.lCISNLLiability
        End Get
        Set(ByVal Value As Integer)
            Record.lCISNLLiability = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the sCISeSub... group, separate from the seVAT... group.
    ''' </summary>
    Public Property sCISeSubUserID() As String Implements IMTACENT.sCISeSubUserID
        Get
            sCISeSubUserID = Record.sCISeSubUserID
        End Get
        Set(ByVal Value As String)
            Record.sCISeSubUserID = Value
        End Set
    End Property
    ''' <summary>
    ''' The String is returned exactly as stored. This class applies no encoding or masking.
    ''' </summary>
    Public Property sCISeSubPassword() As String Implements IMTACENT.sCISeSubPassword
        Get
            sCISeSubPassword = Record.sCISeSubPassword
        End Get
        Set(ByVal Value As String)
            Record.sCISeSubPassword = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCISeSubForename() As String Implements IMTACENT.sCISeSubForename
        Get
            sCISeSubForename = Record.sCISeSubForename
        End Get
        Set(ByVal Value As String)
            Record.sCISeSubForename = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCISeSubSurname() As String Implements IMTACENT.sCISeSubSurname
        Get
            sCISeSubSurname = Record.sCISeSubSurname
        End Get
        Set(ByVal Value As String)
            Record.sCISeSubSurname = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCISeSubTelNo() As String Implements IMTACENT.sCISeSubTelNo
        Get
            sCISeSubTelNo = Record.sCISeSubTelNo
        End Get
        Set(ByVal Value As String)
            Record.sCISeSubTelNo = Value
        End Set
    End Property
    ''' <summary>
    ''' Last of the sCISeSub... strings.
    ''' </summary>
    Public Property sCISeSubEmail() As String Implements IMTACENT.sCISeSubEmail
        Get
            sCISeSubEmail = Record.sCISeSubEmail
        End Get
        Set(ByVal Value As String)
            Record.sCISeSubEmail = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sMappingOn() As String Implements IMTACENT.sMappingOn
        Get
            sMappingOn = Record.sMappingOn
        End Get
        Set(ByVal Value As String)
            Record.sMappingOn = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. No request is made from this class.
    ''' </summary>
    Public Property sLocateURL() As String Implements IMTACENT.sLocateURL
        Get
            sLocateURL = Record.sLocateURL
        End Get
        Set(ByVal Value As String)
            Record.sLocateURL = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through, separate from sLocateURL.
    ''' </summary>
    Public Property sRouteURL() As String Implements IMTACENT.sRouteURL
        Get
            sRouteURL = Record.sRouteURL
        End Get
        Set(ByVal Value As String)
            Record.sRouteURL = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to iDefVATRCSL or cRCSLDeminimisLimit by this class.
    ''' </summary>
    Public Property sEnableRCSL() As String Implements IMTACENT.sEnableRCSL
        Get
            sEnableRCSL = Record.sEnableRCSL
        End Get
        Set(ByVal Value As String)
            Record.sEnableRCSL = Value
        End Set
    End Property
    ''' <summary>
    ''' Decimal stored as given.
    ''' </summary>
    Public Property cRCSLDeminimisLimit() As Decimal Implements IMTACENT.cRCSLDeminimisLimit
        Get
            cRCSLDeminimisLimit = Record.cRCSLDeminimisLimit
        End Get
        Set(ByVal Value As Decimal)
            Record.cRCSLDeminimisLimit = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSO611ShowProdDetails() As String Implements IMTACENT.sSO611ShowProdDetails
        Get
            sSO611ShowProdDetails = Record.sSO611ShowProdDetails
        End Get
        Set(ByVal Value As String)
            Record.sSO611ShowProdDetails = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the sProtx... group of string settings.
    ''' </summary>
    Public Property sProtxEnabled() As String Implements IMTACENT.sProtxEnabled
        Get
            sProtxEnabled = Record.sProtxEnabled
        End Get
        Set(ByVal Value As String)
            Record.sProtxEnabled = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sProtxVendorID() As String Implements IMTACENT.sProtxVendorID
        Get
            sProtxVendorID = Record.sProtxVendorID
        End Get
        Set(ByVal Value As String)
            Record.sProtxVendorID = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sProtxEmail() As String Implements IMTACENT.sProtxEmail
        Get
            sProtxEmail = Record.sProtxEmail
        End Get
        Set(ByVal Value As String)
            Record.sProtxEmail = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sProtxCV2Enabled() As String Implements IMTACENT.sProtxCV2Enabled
        Get
            sProtxCV2Enabled = Record.sProtxCV2Enabled
        End Get
        Set(ByVal Value As String)
            Record.sProtxCV2Enabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sProtxCurrency() As String Implements IMTACENT.sProtxCurrency
        Get
            sProtxCurrency = Record.sProtxCurrency
        End Get
        Set(ByVal Value As String)
            Record.sProtxCurrency = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the seVAT... group, separate from the sCISeSub... members.
    ''' </summary>
    Public Property seVATUserID() As String Implements IMTACENT.seVATUserID
        Get
            seVATUserID = Record.seVATUserID
        End Get
        Set(ByVal Value As String)
            Record.seVATUserID = Value
        End Set
    End Property
    ''' <summary>
    ''' The String is forwarded unchanged in both directions, with no masking at this layer.
    ''' </summary>
    Public Property seVATPassword() As String Implements IMTACENT.seVATPassword
        Get
            seVATPassword = Record.seVATPassword
        End Get
        Set(ByVal Value As String)
            Record.seVATPassword = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property seVATForename() As String Implements IMTACENT.seVATForename
        Get
            seVATForename = Record.seVATForename
        End Get
        Set(ByVal Value As String)
            Record.seVATForename = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property seVATSurname() As String Implements IMTACENT.seVATSurname
        Get
            seVATSurname = Record.seVATSurname
        End Get
        Set(ByVal Value As String)
            Record.seVATSurname = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property seVATTelNo() As String Implements IMTACENT.seVATTelNo
        Get
            seVATTelNo = Record.seVATTelNo
        End Get
        Set(ByVal Value As String)
            Record.seVATTelNo = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property seVATEmail() As String Implements IMTACENT.seVATEmail
        Get
            seVATEmail = Record.seVATEmail
        End Get
        Set(ByVal Value As String)
            Record.seVATEmail = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property seVATBranchNo() As String Implements IMTACENT.seVATBranchNo
        Get
            seVATBranchNo = Record.seVATBranchNo
        End Get
        Set(ByVal Value As String)
            Record.seVATBranchNo = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sPostCode. Neither is copied into the other here.
    ''' </summary>
    Public Property seVATPostCode() As String Implements IMTACENT.seVATPostCode
        Get
            seVATPostCode = Record.seVATPostCode
        End Get
        Set(ByVal Value As String)
            Record.seVATPostCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to iBackupWarningDays here.
    ''' </summary>
    Public Property sBackupWarningEnabled() As String Implements IMTACENT.sBackupWarningEnabled
        Get
            sBackupWarningEnabled = Record.sBackupWarningEnabled
        End Get
        Set(ByVal Value As String)
            Record.sBackupWarningEnabled = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sBackupAutoDocLib() As String Implements IMTACENT.sBackupAutoDocLib
        Get
            sBackupAutoDocLib = Record.sBackupAutoDocLib
        End Get
        Set(ByVal Value As String)
            Record.sBackupAutoDocLib = Value
        End Set
    End Property
    ''' <summary>
    ''' Short day count stored as given.
    ''' </summary>
    Public Property iBackupWarningDays() As Short Implements IMTACENT.iBackupWarningDays
        Get
            iBackupWarningDays = Record.iBackupWarningDays
        End Get
        Set(ByVal Value As Short)
            Record.iBackupWarningDays = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDUNSNumber() As String Implements IMTACENT.sDUNSNumber
        Get
            sDUNSNumber = Record.sDUNSNumber
        End Get
        Set(ByVal Value As String)
            Record.sDUNSNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate member from sUseChqWriter.
    ''' </summary>
    Public Property sCISUseChqWriter() As String Implements IMTACENT.sCISUseChqWriter
        Get
            sCISUseChqWriter = Record.sCISUseChqWriter
        End Get
        Set(ByVal Value As String)
            Record.sCISUseChqWriter = Value
        End Set
    End Property
    ''' <summary>
    ''' Independent of sShowFullDblEntryInDrillDown.
    ''' </summary>
    Public Property sShow052DblEntryAdj() As String Implements IMTACENT.sShow052DblEntryAdj
        Get
            sShow052DblEntryAdj = Record.sShow052DblEntryAdj
        End Get
        Set(ByVal Value As String)
            Record.sShow052DblEntryAdj = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sAddressCompressionMode() As String Implements IMTACENT.sAddressCompressionMode
        Get
            sAddressCompressionMode = Record.sAddressCompressionMode
        End Get
        Set(ByVal Value As String)
            Record.sAddressCompressionMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCWODefPmtMethod() As String Implements IMTACENT.sCWODefPmtMethod
        Get
            sCWODefPmtMethod = Record.sCWODefPmtMethod
        End Get
        Set(ByVal Value As String)
            Record.sCWODefPmtMethod = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property seVATECSLApplyStrictValidation() As String Implements IMTACENT.seVATECSLApplyStrictValidation
        Get
            seVATECSLApplyStrictValidation = Record.seVATECSLApplyStrictValidation
        End Get
        Set(ByVal Value As String)
            Record.seVATECSLApplyStrictValidation = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to iVATFlatRateAssets or cVATFlatRateAssetThreshold here.
    ''' </summary>
    Public Property sVATScheme() As String Implements IMTACENT.sVATScheme
        Get
            sVATScheme = Record.sVATScheme
        End Get
        Set(ByVal Value As String)
            Record.sVATScheme = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iVATFlatRateAssets() As Short Implements IMTACENT.iVATFlatRateAssets
        Get
            iVATFlatRateAssets = Record.iVATFlatRateAssets
        End Get
        Set(ByVal Value As Short)
            Record.iVATFlatRateAssets = Value
        End Set
    End Property
    ''' <summary>
    ''' Decimal stored exactly as given.
    ''' </summary>
    Public Property cVATFlatRateAssetThreshold() As Decimal Implements IMTACENT.cVATFlatRateAssetThreshold
        Get
            cVATFlatRateAssetThreshold = Record.cVATFlatRateAssetThreshold
        End Get
        Set(ByVal Value As Decimal)
            Record.cVATFlatRateAssetThreshold = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed Short. x goes to Record.iRTDVATRates without a check.
    ''' </summary>
    Public Property iRTDVATRates(ByVal x As Integer) As Short Implements IMTACENT.iRTDVATRates
        Get
            iRTDVATRates = Record.iRTDVATRates(x)
        End Get
        Set(ByVal Value As Short)
            Record.iRTDVATRates(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sExcelIntegration() As String Implements IMTACENT.sExcelIntegration
        Get
            sExcelIntegration = Record.sExcelIntegration
        End Get
        Set(ByVal Value As String)
            Record.sExcelIntegration = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCreditStop() As String Implements IMTACENT.sCreditStop
        Get
            sCreditStop = Record.sCreditStop
        End Get
        Set(ByVal Value As String)
            Record.sCreditStop = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDisablePacioliLoginOverride() As String Implements IMTACENT.sDisablePacioliLoginOverride
        Get
            sDisablePacioliLoginOverride = Record.sDisablePacioliLoginOverride
        End Get
        Set(ByVal Value As String)
            Record.sDisablePacioliLoginOverride = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the sCustDef... group, which continues with sSuppDef... for the supplier side.
    ''' </summary>
    Public Property sCustDefValediction() As String Implements IMTACENT.sCustDefValediction
        Get
            sCustDefValediction = Record.sCustDefValediction
        End Get
        Set(ByVal Value As String)
            Record.sCustDefValediction = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCustDefPrice() As String Implements IMTACENT.sCustDefPrice
        Get
            sCustDefPrice = Record.sCustDefPrice
        End Get
        Set(ByVal Value As String)
            Record.sCustDefPrice = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCustDefStatements() As String Implements IMTACENT.sCustDefStatements
        Get
            sCustDefStatements = Record.sCustDefStatements
        End Get
        Set(ByVal Value As String)
            Record.sCustDefStatements = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to sEnableDynDisc here.
    ''' </summary>
    Public Property sCustDefDynamicDiscount() As String Implements IMTACENT.sCustDefDynamicDiscount
        Get
            sCustDefDynamicDiscount = Record.sCustDefDynamicDiscount
        End Get
        Set(ByVal Value As String)
            Record.sCustDefDynamicDiscount = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCustDefSendMail() As String Implements IMTACENT.sCustDefSendMail
        Get
            sCustDefSendMail = Record.sCustDefSendMail
        End Get
        Set(ByVal Value As String)
            Record.sCustDefSendMail = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCustDefInactive() As String Implements IMTACENT.sCustDefInactive
        Get
            sCustDefInactive = Record.sCustDefInactive
        End Get
        Set(ByVal Value As String)
            Record.sCustDefInactive = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCustDefVATtype() As String Implements IMTACENT.sCustDefVATtype
        Get
            sCustDefVATtype = Record.sCustDefVATtype
        End Get
        Set(ByVal Value As String)
            Record.sCustDefVATtype = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCustDefRegistered() As String Implements IMTACENT.sCustDefRegistered
        Get
            sCustDefRegistered = Record.sCustDefRegistered
        End Get
        Set(ByVal Value As String)
            Record.sCustDefRegistered = Value
        End Set
    End Property
    ''' <summary>
    ''' The supplier counterpart of sCustDefValediction, in its own member.
    ''' </summary>
    Public Property sSuppDefValediction() As String Implements IMTACENT.sSuppDefValediction
        Get
            sSuppDefValediction = Record.sSuppDefValediction
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefValediction = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSuppDefSendMail() As String Implements IMTACENT.sSuppDefSendMail
        Get
            sSuppDefSendMail = Record.sSuppDefSendMail
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefSendMail = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sSuppDefInactive() As String Implements IMTACENT.sSuppDefInactive
        Get
            sSuppDefInactive = Record.sSuppDefInactive
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefInactive = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSuppDefVATtype() As String Implements IMTACENT.sSuppDefVATtype
        Get
            sSuppDefVATtype = Record.sSuppDefVATtype
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefVATtype = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sSuppDefRegistered() As String Implements IMTACENT.sSuppDefRegistered
        Get
            sSuppDefRegistered = Record.sSuppDefRegistered
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefRegistered = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSuppDefSubcontractor() As String Implements IMTACENT.sSuppDefSubcontractor
        Get
            sSuppDefSubcontractor = Record.sSuppDefSubcontractor
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefSubcontractor = Value
        End Set
    End Property
    ''' <summary>
    ''' This starts the sProdDef... group.
    ''' </summary>
    Public Property sProdDefType() As String Implements IMTACENT.sProdDefType
        Get
            sProdDefType = Record.sProdDefType
        End Get
        Set(ByVal Value As String)
            Record.sProdDefType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sProdDefGoodsService() As String Implements IMTACENT.sProdDefGoodsService
        Get
            sProdDefGoodsService = Record.sProdDefGoodsService
        End Get
        Set(ByVal Value As String)
            Record.sProdDefGoodsService = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given. It is not tied to the iDefVAT... Shorts here.
    ''' </summary>
    Public Property sProdDefVATrate() As String Implements IMTACENT.sProdDefVATrate
        Get
            sProdDefVATrate = Record.sProdDefVATrate
        End Get
        Set(ByVal Value As String)
            Record.sProdDefVATrate = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sProdDefDiscontinued() As String Implements IMTACENT.sProdDefDiscontinued
        Get
            sProdDefDiscontinued = Record.sProdDefDiscontinued
        End Get
        Set(ByVal Value As String)
            Record.sProdDefDiscontinued = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sProdDefCommission() As String Implements IMTACENT.sProdDefCommission
        Get
            sProdDefCommission = Record.sProdDefCommission
        End Get
        Set(ByVal Value As String)
            Record.sProdDefCommission = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iCollexBank() As Short Implements IMTACENT.iCollexBank
        Get
            iCollexBank = Record.iCollexBank
        End Get
        Set(ByVal Value As Short)
            Record.iCollexBank = Value
        End Set
    End Property
    ''' <summary>
    ''' The display settings that follow are each held in their own String member.
    ''' </summary>
    Public Property sDisplayPmtInstructions() As String Implements IMTACENT.sDisplayPmtInstructions
        Get
            sDisplayPmtInstructions = Record.sDisplayPmtInstructions
        End Get
        Set(ByVal Value As String)
            Record.sDisplayPmtInstructions = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDisplayOnProformas() As String Implements IMTACENT.sDisplayOnProformas
        Get
            sDisplayOnProformas = Record.sDisplayOnProformas
        End Get
        Set(ByVal Value As String)
            Record.sDisplayOnProformas = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDisplayOnInvoices() As String Implements IMTACENT.sDisplayOnInvoices
        Get
            sDisplayOnInvoices = Record.sDisplayOnInvoices
        End Get
        Set(ByVal Value As String)
            Record.sDisplayOnInvoices = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sDisplayOnStatements() As String Implements IMTACENT.sDisplayOnStatements
        Get
            sDisplayOnStatements = Record.sDisplayOnStatements
        End Get
        Set(ByVal Value As String)
            Record.sDisplayOnStatements = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sEmailDocFormat() As String Implements IMTACENT.sEmailDocFormat
        Get
            sEmailDocFormat = Record.sEmailDocFormat
        End Get
        Set(ByVal Value As String)
            Record.sEmailDocFormat = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to lTransactionLevel here.
    ''' </summary>
    Public Property sEnableTransactions() As String Implements IMTACENT.sEnableTransactions
        Get
            sEnableTransactions = Record.sEnableTransactions
        End Get
        Set(ByVal Value As String)
            Record.sEnableTransactions = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sPLRememberNLDist.
    ''' </summary>
    Public Property sSLRememberNLDist() As String Implements IMTACENT.sSLRememberNLDist
        Get
            sSLRememberNLDist = Record.sSLRememberNLDist
        End Get
        Set(ByVal Value As String)
            Record.sSLRememberNLDist = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sSLRememberNLDist.
    ''' </summary>
    Public Property sPLRememberNLDist() As String Implements IMTACENT.sPLRememberNLDist
        Get
            sPLRememberNLDist = Record.sPLRememberNLDist
        End Get
        Set(ByVal Value As String)
            Record.sPLRememberNLDist = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sRecycleBinNotes() As String Implements IMTACENT.sRecycleBinNotes
        Get
            sRecycleBinNotes = Record.sRecycleBinNotes
        End Get
        Set(ByVal Value As String)
            Record.sRecycleBinNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sSuppRemittancePaperType() As String Implements IMTACENT.sSuppRemittancePaperType
        Get
            sSuppRemittancePaperType = Record.sSuppRemittancePaperType
        End Get
        Set(ByVal Value As String)
            Record.sSuppRemittancePaperType = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sSuppDefAlsoCust. This class keeps no mirror between them.
    ''' </summary>
    Public Property sCustDefAlsoSupp() As String Implements IMTACENT.sCustDefAlsoSupp
        Get
            sCustDefAlsoSupp = Record.sCustDefAlsoSupp
        End Get
        Set(ByVal Value As String)
            Record.sCustDefAlsoSupp = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sCustDefContactType() As String Implements IMTACENT.sCustDefContactType
        Get
            sCustDefContactType = Record.sCustDefContactType
        End Get
        Set(ByVal Value As String)
            Record.sCustDefContactType = Value
        End Set
    End Property
    ''' <summary>
    ''' Written independently of sCustDefAlsoSupp.
    ''' </summary>
    Public Property sSuppDefAlsoCust() As String Implements IMTACENT.sSuppDefAlsoCust
        Get
            sSuppDefAlsoCust = Record.sSuppDefAlsoCust
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefAlsoCust = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sSuppDefContactType() As String Implements IMTACENT.sSuppDefContactType
        Get
            sSuppDefContactType = Record.sSuppDefContactType
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefContactType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sProdDefIntrastat() As String Implements IMTACENT.sProdDefIntrastat
        Get
            sProdDefIntrastat = Record.sProdDefIntrastat
        End Get
        Set(ByVal Value As String)
            Record.sProdDefIntrastat = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sConfigurationRequired() As String Implements IMTACENT.sConfigurationRequired
        Get
            sConfigurationRequired = Record.sConfigurationRequired
        End Get
        Set(ByVal Value As String)
            Record.sConfigurationRequired = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iMultiFormBoxOption() As Short Implements IMTACENT.iMultiFormBoxOption
        Get
            iMultiFormBoxOption = Record.iMultiFormBoxOption
        End Get
        Set(ByVal Value As Short)
            Record.iMultiFormBoxOption = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer stored as given.
    ''' </summary>
    Public Property lTransactionLevel() As Integer Implements IMTACENT.lTransactionLevel
        Get
            lTransactionLevel = Record.lTransactionLevel
        End Get
        Set(ByVal Value As Integer)
            Record.lTransactionLevel = Value
        End Set
    End Property
    ''' <summary>
    ''' Major and minor are two separate Shorts. Setting one leaves the other unchanged.
    ''' </summary>
    Public Property iPrevProdMajorVer() As Short Implements IMTACENT.iPrevProdMajorVer
        Get
            iPrevProdMajorVer = Record.iPrevProdMajorVer
        End Get
        Set(ByVal Value As Short)
            Record.iPrevProdMajorVer = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iPrevProdMinorVer() As Short Implements IMTACENT.iPrevProdMinorVer
        Get
            iPrevProdMinorVer = Record.iPrevProdMinorVer
        End Get
        Set(ByVal Value As Short)
            Record.iPrevProdMinorVer = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer date value with no conversion.
    ''' </summary>
    Public Property dPrevProdUpgraded() As Integer Implements IMTACENT.dPrevProdUpgraded
        Get
            dPrevProdUpgraded = Record.dPrevProdUpgraded
        End Get
        Set(ByVal Value As Integer)
            Record.dPrevProdUpgraded = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sCustomerCaptionPlural. The plural is not derived from the singular here.
    ''' </summary>
    Public Property sCustomerCaption() As String Implements IMTACENT.sCustomerCaption
        Get
            sCustomerCaption = Record.sCustomerCaption
        End Get
        Set(ByVal Value As String)
            Record.sCustomerCaption = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sCustomerCaptionPlural() As String Implements IMTACENT.sCustomerCaptionPlural
        Get
            sCustomerCaptionPlural = Record.sCustomerCaptionPlural
        End Get
        Set(ByVal Value As String)
            Record.sCustomerCaptionPlural = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSOPrintCollate() As String Implements IMTACENT.sSOPrintCollate
        Get
            sSOPrintCollate = Record.sSOPrintCollate
        End Get
        Set(ByVal Value As String)
            Record.sSOPrintCollate = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sVATReturnAllowAdjustments.
    ''' </summary>
    Public Property sVATReturnStartWizard() As String Implements IMTACENT.sVATReturnStartWizard
        Get
            sVATReturnStartWizard = Record.sVATReturnStartWizard
        End Get
        Set(ByVal Value As String)
            Record.sVATReturnStartWizard = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sVATReturnAllowAdjustments() As String Implements IMTACENT.sVATReturnAllowAdjustments
        Get
            sVATReturnAllowAdjustments = Record.sVATReturnAllowAdjustments
        End Get
        Set(ByVal Value As String)
            Record.sVATReturnAllowAdjustments = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sUseQuickLogin() As String Implements IMTACENT.sUseQuickLogin
        Get
            sUseQuickLogin = Record.sUseQuickLogin
        End Get
        Set(ByVal Value As String)
            Record.sUseQuickLogin = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sEnableDynDisc() As String Implements IMTACENT.sEnableDynDisc
        Get
            sEnableDynDisc = Record.sEnableDynDisc
        End Get
        Set(ByVal Value As String)
            Record.sEnableDynDisc = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sHMRCsameCIS.
    ''' </summary>
    Public Property sHMRCRegistered() As String Implements IMTACENT.sHMRCRegistered
        Get
            sHMRCRegistered = Record.sHMRCRegistered
        End Get
        Set(ByVal Value As String)
            Record.sHMRCRegistered = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sHMRCsameCIS() As String Implements IMTACENT.sHMRCsameCIS
        Get
            sHMRCsameCIS = Record.sHMRCsameCIS
        End Get
        Set(ByVal Value As String)
            Record.sHMRCsameCIS = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to lBackColour here. Either can be set alone.
    ''' </summary>
    Public Property sUseBackColour() As String Implements IMTACENT.sUseBackColour
        Get
            sUseBackColour = Record.sUseBackColour
        End Get
        Set(ByVal Value As String)
            Record.sUseBackColour = Value
        End Set
    End Property
    ''' <summary>
    ''' Integer stored as given. This class does no colour conversion.
    ''' </summary>
    Public Property lBackColour() As Integer Implements IMTACENT.lBackColour
        Get
            lBackColour = Record.lBackColour
        End Get
        Set(ByVal Value As Integer)
            Record.lBackColour = Value
        End Set
    End Property
    ''' <summary>
    ''' Customer-side member. It is independent of sSuppDefCashOnlyAcc.
    ''' </summary>
    Public Property sCustDefCashOnlyAcc() As String Implements IMTACENT.sCustDefCashOnlyAcc
        Get
            sCustDefCashOnlyAcc = Record.sCustDefCashOnlyAcc
        End Get
        Set(ByVal Value As String)
            Record.sCustDefCashOnlyAcc = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sSuppDefCashOnlyAcc() As String Implements IMTACENT.sSuppDefCashOnlyAcc
        Get
            sSuppDefCashOnlyAcc = Record.sSuppDefCashOnlyAcc
        End Get
        Set(ByVal Value As String)
            Record.sSuppDefCashOnlyAcc = Value
        End Set
    End Property
    ''' <summary>
    ''' Short day count. It is separate from iPLDefDaysToPay.
    ''' </summary>
    Public Property iSLDefDaysToPay() As Short Implements IMTACENT.iSLDefDaysToPay
        Get
            iSLDefDaysToPay = Record.iSLDefDaysToPay
        End Get
        Set(ByVal Value As Short)
            Record.iSLDefDaysToPay = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iPLDefDaysToPay() As Short Implements IMTACENT.iPLDefDaysToPay
        Get
            iPLDefDaysToPay = Record.iPLDefDaysToPay
        End Get
        Set(ByVal Value As Short)
            Record.iPLDefDaysToPay = Value
        End Set
    End Property
    ''' <summary>
    ''' String stored as given. No feed is fetched in this class.
    ''' </summary>
    Public Property sECBFeedURL() As String Implements IMTACENT.sECBFeedURL
        Get
            sECBFeedURL = Record.sECBFeedURL
        End Get
        Set(ByVal Value As String)
            Record.sECBFeedURL = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sPrevProdID() As String Implements IMTACENT.sPrevProdID
        Get
            sPrevProdID = Record.sPrevProdID
        End Get
        Set(ByVal Value As String)
            Record.sPrevProdID = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sAutoCalcBBF() As String Implements IMTACENT.sAutoCalcBBF
        Get
            sAutoCalcBBF = Record.sAutoCalcBBF
        End Get
        Set(ByVal Value As String)
            Record.sAutoCalcBBF = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sPrintCoRegNo() As String Implements IMTACENT.sPrintCoRegNo
        Get
            sPrintCoRegNo = Record.sPrintCoRegNo
        End Get
        Set(ByVal Value As String)
            Record.sPrintCoRegNo = Value
        End Set
    End Property
    ''' <summary>
    ''' Separate from sDocumentCurrencySymbol.
    ''' </summary>
    Public Property sDisplayCurrencySymbol() As String Implements IMTACENT.sDisplayCurrencySymbol
        Get
            sDisplayCurrencySymbol = Record.sDisplayCurrencySymbol
        End Get
        Set(ByVal Value As String)
            Record.sDisplayCurrencySymbol = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property sDocumentCurrencySymbol() As String Implements IMTACENT.sDocumentCurrencySymbol
        Get
            sDocumentCurrencySymbol = Record.sDocumentCurrencySymbol
        End Get
        Set(ByVal Value As String)
            Record.sDocumentCurrencySymbol = Value
        End Set
    End Property
    ''' <summary>
    ''' Not linked to sConsolidated here.
    ''' </summary>
    Public Property sCanConsolidateCompany() As String Implements IMTACENT.sCanConsolidateCompany
        Get
            sCanConsolidateCompany = Record.sCanConsolidateCompany
        End Get
        Set(ByVal Value As String)
            Record.sCanConsolidateCompany = Value
        End Set
    End Property
    ''' <summary>
    ''' The String is returned exactly as stored. No comparison or encoding happens in this class.
    ''' </summary>
    Public Property sConsolidationPassword() As String Implements IMTACENT.sConsolidationPassword
        Get
            sConsolidationPassword = Record.sConsolidationPassword
        End Get
        Set(ByVal Value As String)
            Record.sConsolidationPassword = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through.
    ''' </summary>
    Public Property sIncludeOnlyOnCheques() As String Implements IMTACENT.sIncludeOnlyOnCheques
        Get
            sIncludeOnlyOnCheques = Record.sIncludeOnlyOnCheques
        End Get
        Set(ByVal Value As String)
            Record.sIncludeOnlyOnCheques = Value
        End Set
    End Property
    ''' <summary>
    ''' Short holds values up to 32767. A value such as 1998 fits.
    ''' </summary>
    Public Property iCompanyYearEstablished() As Short Implements IMTACENT.iCompanyYearEstablished
        Get
            iCompanyYearEstablished = Record.iCompanyYearEstablished
        End Get
        Set(ByVal Value As Short)
            Record.iCompanyYearEstablished = Value
        End Set
    End Property
    ''' <summary>
    ''' Short pass-through.
    ''' </summary>
    Public Property iCompanyStatus() As Short Implements IMTACENT.iCompanyStatus
        Get
            iCompanyStatus = Record.iCompanyStatus
        End Get
        Set(ByVal Value As Short)
            Record.iCompanyStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as given.
    ''' </summary>
    Public Property iCompanyType() As Short Implements IMTACENT.iCompanyType
        Get
            iCompanyType = Record.iCompanyType
        End Get
        Set(ByVal Value As Short)
            Record.iCompanyType = Value
        End Set
    End Property
    ''' <summary>
    ''' String pass-through. This class neither pads nor clears it.
    ''' </summary>
    Public Property sUnusedSpace() As String Implements IMTACENT.sUnusedSpace
        Get
            sUnusedSpace = Record.sUnusedSpace
        End Get
        Set(ByVal Value As String)
            Record.sUnusedSpace = Value
        End Set
    End Property
    ''' <summary>
    ''' Reports whether the file's record length matches what the record object measures itself to
    ''' be.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTACENT.RecordLengthIsValid
        ' Compares two Integers. A Length of 1024 with GetPosition returning 1024 gives True,
        ' while 1020 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' Forwards DataFile's last error code unchanged. The wrapper adds no errors of its own.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTACENT.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' Produces an independent wrapper that holds the same record contents.
    ''' </summary>
    Public Function Clone() As IMTACENT Implements IMTACENT.Clone
        ' Runs the full constructor, so the copy gets its own DataTableFile and record. Open is
        ' not called on it.
        Dim cloned As New MTACENT
        ' Reads both instances' Friend Record and copies this record's _recordBuffer2 into the
        ' clone's. Only that member is copied on this line.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        ' Returned as IMTACENT. After a Find on the clone, its properties read whatever record
        ' that search binds, not the copied buffer.
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the value of Record.CountRecords(). No checksum is computed in this method.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTACENT.CRC
        CRC = Record.CountRecords()
    End Function
    ''' <summary>
    ''' Read from DataFile on each access, with nothing cached here.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTACENT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Each read asks DataFile again, so the value can change between calls as the file changes.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTACENT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    ''' <summary>
    ''' This is the same value RecordLengthIsValid compares against.
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTACENT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    ''' <summary>
    ''' Forwards to DataFile and returns its Boolean. Record is not rebound afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTACENT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Omitted arguments default to an empty FileName, btrOpen.Normal and TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTACENT.Open
        ' Record is not rebound here. Until a Find runs, the properties still read the record
        ' bound in the constructor.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>
    ''' Returns DataFile's result. Record keeps its last binding, so properties stay readable after
    ''' closing.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTACENT.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Inside this Sub, sName is the parameter and not the sName property. The string given goes to
    ''' DataFile.SetFileName, not the record's name field.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sName As String) Implements IMTACENT.SearchByKey0
        DataFile.SetFileName(sName)
    End Sub
    ''' <summary>
    ''' Same body as SearchByKey0. Either call passes its argument to SetFileName.
    ''' </summary>
    Public Sub SearchByName(ByVal sName As String) Implements IMTACENT.SearchByName
        DataFile.SetFileName(sName)
    End Sub
    ''' <summary>
    ''' Forwards to DataFile.ApplyRecordName with no argument. The record data it uses is whatever
    ''' DataFile holds.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTACENT.PopulateKey0
        DataFile.ApplyRecordName()
    End Sub
    ''' <summary>
    ''' All eight Find methods follow this shape. The Boolean comes from DataFile, and then Record
    ''' is reassigned even when the search returned False.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindExact
        ' LockType defaults to btrLock.None, so a lock is requested only when the caller passes
        ' one.
        FindExact = DataFile.FindExact(LockType)
        ' Comes after the search, so the rebinding reflects the file's state once the search has
        ' run.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Same search-then-rebind shape as FindExact.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        ' Rebinds whether or not a record satisfied the search.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Same shape as FindLessOrEqual.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        ' Rebinds unconditionally.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Same search-then-rebind shape.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindLast
        FindLast = DataFile.FindLast(LockType)
        ' Properties read from this record from now on.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Same shape as the other Find methods.
    ''' </summary>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        ' Rebinds even when there was no previous record.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Same search-then-rebind shape.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindNext
        FindNext = DataFile.FindNext(LockType)
        ' Rebinds even when the search returned False.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Same shape as FindLast.
    ''' </summary>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        ' Rebinds unconditionally.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Same search-then-rebind shape.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACENT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        ' Rebinds whatever the Boolean was.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Record is not rebound here. Properties keep reading the same object that was edited before
    ''' the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTACENT.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' A self-insert sent through the shared routine.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTACENT.Insert
        ' Passing Me makes this instance both source and target. Its record is cloned and
        ' inserted, and then Record is replaced by GetRecord.
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Takes MTACENT rather than IMTACENT because it reads Table's Friend Record. A Nothing
    ''' argument raises NullReferenceException at Table.Record, before DataFile is called.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTACENT) As Boolean Implements IMTACENT.InsertFromSimilarTable
        ' DataFile receives the result of Table.Record.Clone, not Table.Record itself. Table's
        ' Record field is not reassigned by this method.
        DataFile.SetRecord(Table.Record.Clone)
        ' DataFile.Insert's Boolean is returned as is. The next line rebinds Record whatever that
        ' result was.
        InsertFromSimilarTable = DataFile.Insert()
        ' After this, this instance's properties read what GetRecord returns. When Table is Me,
        ' that is no longer the object filled in before the call.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Record is not rebound after Zap. The properties still read the record object bound before
    ''' the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTACENT.Zap
        Zap = DataFile.Zap()
    End Function
End Class
