''' <summary>
''' Wraps SalesOrderHeaderTable behind IMTASOHD. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTASOHD : Implements IMTASOHD
    ''' <summary>
    ''' The only table object this instance uses. It is created in New and never replaced, and
    ''' Record is bound from it in New, Open, each Find and InsertFromSimilarTable.
    ''' </summary>
    Dim DataFile As SalesOrderHeaderTable
    ''' <summary>
    ''' All properties read and write through this reference when called. A getter called after
    ''' Open, a Find or an insert therefore answers from the newly bound record without any further
    ''' step.
    ''' </summary>
    Friend Record As SalesOrderHeaderRecord
    ''' <summary>
    ''' Creates the table object and binds Record to its current record before anything is opened,
    ''' so field values can be read or filled in on a brand-new instance; Open then binds Record
    ''' again.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New SalesOrderHeaderTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' A failure while creating the table object is rethrown, so the caller gets an
            ' exception instead of an instance whose constructor did not finish.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Properties here forward to Record, mostly to a member of the same name. Setters touch only
    ''' Record and call nothing on DataFile. For example, setting sCCode after FindExact changes
    ''' Record at once, but nothing is written to the file by the setter itself; that is left to
    ''' Update, Insert or InsertFromSimilarTable.
    ''' </summary>
    Public Property sCCode() As String Implements IMTASOHD.sCCode
        Get
            sCCode = Record.sCCode
        End Get
        Set(ByVal Value As String)
            Record.sCCode = Value
        End Set
    End Property
    ''' <summary>
    ''' sInvoiced is an argument of SearchByKey1, SearchByKey8, SearchByKey9 and SearchByKey10, so
    ''' it takes part in four of the eleven search keys set up below.
    ''' </summary>
    Public Property sInvoiced() As String Implements IMTASOHD.sInvoiced
        Get
            sInvoiced = Record.sInvoiced
        End Get
        Set(ByVal Value As String)
            Record.sInvoiced = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTASOHD.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    ''' <summary>
    ''' lSONum is likewise an argument of four searches: SearchByKey1, SearchByKey2, SearchByKey6
    ''' and SearchByKey10.
    ''' </summary>
    Public Property lSONum() As Integer Implements IMTASOHD.lSONum
        Get
            lSONum = Record.lSONum
        End Get
        Set(ByVal Value As Integer)
            Record.lSONum = Value
        End Set
    End Property
    ''' <summary>
    ''' Held as an Integer, the same type SearchByKey7 takes, so a value read here can be passed to
    ''' that search unchanged.
    ''' </summary>
    Public Property dSODate() As Integer Implements IMTASOHD.dSODate
        Get
            dSODate = Record.dSODate
        End Get
        Set(ByVal Value As Integer)
            Record.dSODate = Value
        End Set
    End Property
    Public Property lLastInvNum() As Integer Implements IMTASOHD.lLastInvNum
        Get
            lLastInvNum = Record.lLastInvNum
        End Get
        Set(ByVal Value As Integer)
            Record.lLastInvNum = Value
        End Set
    End Property
    Public Property dLstInv() As Integer Implements IMTASOHD.dLstInv
        Get
            dLstInv = Record.dLstInv
        End Get
        Set(ByVal Value As Integer)
            Record.dLstInv = Value
        End Set
    End Property
    ''' <summary>
    ''' Named differently on the record: this reads and writes Record.LastShipDate, so a search of
    ''' the record type for dLstShp finds no member.
    ''' </summary>
    Public Property dLstShp() As Integer Implements IMTASOHD.dLstShp
        Get
            dLstShp = Record.LastShipDate
        End Get
        Set(ByVal Value As Integer)
            Record.LastShipDate = Value
        End Set
    End Property
    ''' <summary>
    ''' dExpShp is the only value SearchByKey4 and SearchByExpShp search on.
    ''' </summary>
    Public Property dExpShp() As Integer Implements IMTASOHD.dExpShp
        Get
            dExpShp = Record.dExpShp
        End Get
        Set(ByVal Value As Integer)
            Record.dExpShp = Value
        End Set
    End Property
    Public Property sInvName() As String Implements IMTASOHD.sInvName
        Get
            sInvName = Record.sInvName
        End Get
        Set(ByVal Value As String)
            Record.sInvName = Value
        End Set
    End Property
    Public Property sInvPostCode() As String Implements IMTASOHD.sInvPostCode
        Get
            sInvPostCode = Record.sInvPostCode
        End Get
        Set(ByVal Value As String)
            Record.sInvPostCode = Value
        End Set
    End Property
    Public Property sInvCountry() As String Implements IMTASOHD.sInvCountry
        Get
            sInvCountry = Record.sInvCountry
        End Get
        Set(ByVal Value As String)
            Record.sInvCountry = Value
        End Set
    End Property
    Public Property sInvContact() As String Implements IMTASOHD.sInvContact
        Get
            sInvContact = Record.sInvContact
        End Get
        Set(ByVal Value As String)
            Record.sInvContact = Value
        End Set
    End Property
    Public Property sInvEmail() As String Implements IMTASOHD.sInvEmail
        Get
            sInvEmail = Record.sInvEmail
        End Get
        Set(ByVal Value As String)
            Record.sInvEmail = Value
        End Set
    End Property
    Public Property sInvECCode() As String Implements IMTASOHD.sInvECCode
        Get
            sInvECCode = Record.sInvECCode
        End Get
        Set(ByVal Value As String)
            Record.sInvECCode = Value
        End Set
    End Property
    Public Property sShpCode() As String Implements IMTASOHD.sShpCode
        Get
            sShpCode = Record.sShpCode
        End Get
        Set(ByVal Value As String)
            Record.sShpCode = Value
        End Set
    End Property
    Public Property sShpName() As String Implements IMTASOHD.sShpName
        Get
            sShpName = Record.sShpName
        End Get
        Set(ByVal Value As String)
            Record.sShpName = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed: x is passed unchanged to Record.sShpAddr in both getter and setter. This class
    ''' checks no range, so which indexes are valid, and what an out-of-range x does, is decided by
    ''' the record.
    ''' </summary>
    Public Property sShpAddr(ByVal x As Integer) As String Implements IMTASOHD.sShpAddr
        Get
            sShpAddr = Record.sShpAddr(x)
        End Get
        Set(ByVal Value As String)
            Record.sShpAddr(x) = Value
        End Set
    End Property
    Public Property sShpPostCode() As String Implements IMTASOHD.sShpPostCode
        Get
            sShpPostCode = Record.sShpPostCode
        End Get
        Set(ByVal Value As String)
            Record.sShpPostCode = Value
        End Set
    End Property
    Public Property sShpCountry() As String Implements IMTASOHD.sShpCountry
        Get
            sShpCountry = Record.sShpCountry
        End Get
        Set(ByVal Value As String)
            Record.sShpCountry = Value
        End Set
    End Property
    Public Property sShpContact() As String Implements IMTASOHD.sShpContact
        Get
            sShpContact = Record.sShpContact
        End Get
        Set(ByVal Value As String)
            Record.sShpContact = Value
        End Set
    End Property
    Public Property sShpEmail() As String Implements IMTASOHD.sShpEmail
        Get
            sShpEmail = Record.sShpEmail
        End Get
        Set(ByVal Value As String)
            Record.sShpEmail = Value
        End Set
    End Property
    Public Property sShpECCode() As String Implements IMTASOHD.sShpECCode
        Get
            sShpECCode = Record.sShpECCode
        End Get
        Set(ByVal Value As String)
            Record.sShpECCode = Value
        End Set
    End Property
    Public Property sEDITransaction() As String Implements IMTASOHD.sEDITransaction
        Get
            sEDITransaction = Record.sEDITransaction
        End Get
        Set(ByVal Value As String)
            Record.sEDITransaction = Value
        End Set
    End Property
    Public Property sPayVAT() As String Implements IMTASOHD.sPayVAT
        Get
            sPayVAT = Record.sPayVAT
        End Get
        Set(ByVal Value As String)
            Record.sPayVAT = Value
        End Set
    End Property
    Public Property iTerms() As Short Implements IMTASOHD.iTerms
        Get
            iTerms = Record.iTerms
        End Get
        Set(ByVal Value As Short)
            Record.iTerms = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTASOHD.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property sCustOrd() As String Implements IMTASOHD.sCustOrd
        Get
            sCustOrd = Record.sCustOrd
        End Get
        Set(ByVal Value As String)
            Record.sCustOrd = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Record.ChangedBy rather than a member named sChgWho.
    ''' </summary>
    Public Property sChgWho() As String Implements IMTASOHD.sChgWho
        Get
            sChgWho = Record.ChangedBy
        End Get
        Set(ByVal Value As String)
            Record.ChangedBy = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTASOHD.dChgDate
        Get
            dChgDate = Record.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Record.dChgDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lInvNum is the value SearchByKey3 and SearchByInvNum search on.
    ''' </summary>
    Public Property lInvNum() As Integer Implements IMTASOHD.lInvNum
        Get
            lInvNum = Record.lInvNum
        End Get
        Set(ByVal Value As Integer)
            Record.lInvNum = Value
        End Set
    End Property
    Public Property sngDiscPer() As Single Implements IMTASOHD.sngDiscPer
        Get
            sngDiscPer = Record.sngDiscPer
        End Get
        Set(ByVal Value As Single)
            Record.sngDiscPer = Value
        End Set
    End Property
    Public Property iDiscDays() As Short Implements IMTASOHD.iDiscDays
        Get
            iDiscDays = Record.iDiscDays
        End Get
        Set(ByVal Value As Short)
            Record.iDiscDays = Value
        End Set
    End Property
    Public Property iCopies() As Short Implements IMTASOHD.iCopies
        Get
            iCopies = Record.iCopies
        End Get
        Set(ByVal Value As Short)
            Record.iCopies = Value
        End Set
    End Property
    Public Property cServAmt() As Decimal Implements IMTASOHD.cServAmt
        Get
            cServAmt = Record.cServAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cServAmt = Value
        End Set
    End Property
    Public Property sPrintOrder() As String Implements IMTASOHD.sPrintOrder
        Get
            sPrintOrder = Record.sPrintOrder
        End Get
        Set(ByVal Value As String)
            Record.sPrintOrder = Value
        End Set
    End Property
    Public Property sISDelTerms() As String Implements IMTASOHD.sISDelTerms
        Get
            sISDelTerms = Record.sISDelTerms
        End Get
        Set(ByVal Value As String)
            Record.sISDelTerms = Value
        End Set
    End Property
    Public Property iISDelMode() As Short Implements IMTASOHD.iISDelMode
        Get
            iISDelMode = Record.iISDelMode
        End Get
        Set(ByVal Value As Short)
            Record.iISDelMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Record.SalespersonCode; the same value is the second argument of SearchByKey9 and
    ''' SearchByInvoicedSlsp.
    ''' </summary>
    Public Property sSlsp() As String Implements IMTASOHD.sSlsp
        Get
            sSlsp = Record.SalespersonCode
        End Get
        Set(ByVal Value As String)
            Record.SalespersonCode = Value
        End Set
    End Property
    Public Property sUpdateStock() As String Implements IMTASOHD.sUpdateStock
        Get
            sUpdateStock = Record.sUpdateStock
        End Get
        Set(ByVal Value As String)
            Record.sUpdateStock = Value
        End Set
    End Property
    Public Property sUserComplete() As String Implements IMTASOHD.sUserComplete
        Get
            sUserComplete = Record.sUserComplete
        End Get
        Set(ByVal Value As String)
            Record.sUserComplete = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Record.ChangedVAT.
    ''' </summary>
    Public Property sChgVAT() As String Implements IMTASOHD.sChgVAT
        Get
            sChgVAT = Record.ChangedVAT
        End Get
        Set(ByVal Value As String)
            Record.ChangedVAT = Value
        End Set
    End Property
    Public Property lEDIVersion() As Integer Implements IMTASOHD.lEDIVersion
        Get
            lEDIVersion = Record.lEDIVersion
        End Get
        Set(ByVal Value As Integer)
            Record.lEDIVersion = Value
        End Set
    End Property
    ''' <summary>
    ''' The only Double among the date properties here; every other d-prefixed property in this
    ''' class is an Integer.
    ''' </summary>
    Public Property dPostDateTime() As Double Implements IMTASOHD.dPostDateTime
        Get
            dPostDateTime = Record.dPostDateTime
        End Get
        Set(ByVal Value As Double)
            Record.dPostDateTime = Value
        End Set
    End Property
    Public Property iCWOBank() As Short Implements IMTASOHD.iCWOBank
        Get
            iCWOBank = Record.iCWOBank
        End Get
        Set(ByVal Value As Short)
            Record.iCWOBank = Value
        End Set
    End Property
    Public Property sCWOPmtAction() As String Implements IMTASOHD.sCWOPmtAction
        Get
            sCWOPmtAction = Record.sCWOPmtAction
        End Get
        Set(ByVal Value As String)
            Record.sCWOPmtAction = Value
        End Set
    End Property
    Public Property sCWOUnused() As String Implements IMTASOHD.sCWOUnused
        Get
            sCWOUnused = Record.sCWOUnused
        End Get
        Set(ByVal Value As String)
            Record.sCWOUnused = Value
        End Set
    End Property
    Public Property dCWOPmtDate() As Integer Implements IMTASOHD.dCWOPmtDate
        Get
            dCWOPmtDate = Record.dCWOPmtDate
        End Get
        Set(ByVal Value As Integer)
            Record.dCWOPmtDate = Value
        End Set
    End Property
    Public Property sCWORef() As String Implements IMTASOHD.sCWORef
        Get
            sCWORef = Record.sCWORef
        End Get
        Set(ByVal Value As String)
            Record.sCWORef = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Record.CWOChequeNumber.
    ''' </summary>
    Public Property sCWOChqNo() As String Implements IMTASOHD.sCWOChqNo
        Get
            sCWOChqNo = Record.CWOChequeNumber
        End Get
        Set(ByVal Value As String)
            Record.CWOChequeNumber = Value
        End Set
    End Property
    Public Property dCWOChqDate() As Integer Implements IMTASOHD.dCWOChqDate
        Get
            dCWOChqDate = Record.dCWOChqDate
        End Get
        Set(ByVal Value As Integer)
            Record.dCWOChqDate = Value
        End Set
    End Property
    Public Property sCWONote() As String Implements IMTASOHD.sCWONote
        Get
            sCWONote = Record.sCWONote
        End Get
        Set(ByVal Value As String)
            Record.sCWONote = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Record.CWOPaymentAmount, not to a member named cCWOPmtAmt.
    ''' </summary>
    Public Property cCWOPmtAmt() As Decimal Implements IMTASOHD.cCWOPmtAmt
        Get
            cCWOPmtAmt = Record.CWOPaymentAmount
        End Get
        Set(ByVal Value As Decimal)
            Record.CWOPaymentAmount = Value
        End Set
    End Property
    Public Property cCWOInvAmt() As Decimal Implements IMTASOHD.cCWOInvAmt
        Get
            cCWOInvAmt = Record.cCWOInvAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCWOInvAmt = Value
        End Set
    End Property
    Public Property cCWOAllocDisc() As Decimal Implements IMTASOHD.cCWOAllocDisc
        Get
            cCWOAllocDisc = Record.cCWOAllocDisc
        End Get
        Set(ByVal Value As Decimal)
            Record.cCWOAllocDisc = Value
        End Set
    End Property
    Public Property cCWOAllocCash() As Decimal Implements IMTASOHD.cCWOAllocCash
        Get
            cCWOAllocCash = Record.cCWOAllocCash
        End Get
        Set(ByVal Value As Decimal)
            Record.cCWOAllocCash = Value
        End Set
    End Property
    Public Property sSlip() As String Implements IMTASOHD.sSlip
        Get
            sSlip = Record.sSlip
        End Get
        Set(ByVal Value As String)
            Record.sSlip = Value
        End Set
    End Property
    ''' <summary>
    ''' sMarketCode is the only value SearchByKey5 searches on.
    ''' </summary>
    Public Property sMarketCode() As String Implements IMTASOHD.sMarketCode
        Get
            sMarketCode = Record.sMarketCode
        End Get
        Set(ByVal Value As String)
            Record.sMarketCode = Value
        End Set
    End Property
    Public Property cOrdNetAmt() As Decimal Implements IMTASOHD.cOrdNetAmt
        Get
            cOrdNetAmt = Record.cOrdNetAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cOrdNetAmt = Value
        End Set
    End Property
    Public Property cOrdCostAmt() As Decimal Implements IMTASOHD.cOrdCostAmt
        Get
            cOrdCostAmt = Record.cOrdCostAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cOrdCostAmt = Value
        End Set
    End Property
    Public Property cOrdServAmt() As Decimal Implements IMTASOHD.cOrdServAmt
        Get
            cOrdServAmt = Record.cOrdServAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cOrdServAmt = Value
        End Set
    End Property
    Public Property cOrdSDiscAmt() As Decimal Implements IMTASOHD.cOrdSDiscAmt
        Get
            cOrdSDiscAmt = Record.cOrdSDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cOrdSDiscAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Record.OrderVATAmount.
    ''' </summary>
    Public Property cOrdVATAmt() As Decimal Implements IMTASOHD.cOrdVATAmt
        Get
            cOrdVATAmt = Record.OrderVATAmount
        End Get
        Set(ByVal Value As Decimal)
            Record.OrderVATAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' sKeyType is the first part of the three-part key set by SearchByKey1.
    ''' </summary>
    Public Property sKeyType() As String Implements IMTASOHD.sKeyType
        Get
            sKeyType = Record.sKeyType
        End Get
        Set(ByVal Value As String)
            Record.sKeyType = Value
        End Set
    End Property
    Public Property sXMLInvoice() As String Implements IMTASOHD.sXMLInvoice
        Get
            sXMLInvoice = Record.sXMLInvoice
        End Get
        Set(ByVal Value As String)
            Record.sXMLInvoice = Value
        End Set
    End Property
    Public Property sInvType() As String Implements IMTASOHD.sInvType
        Get
            sInvType = Record.sInvType
        End Get
        Set(ByVal Value As String)
            Record.sInvType = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to Record.IsIR35, without the s prefix.
    ''' </summary>
    Public Property sIsIR35() As String Implements IMTASOHD.sIsIR35
        Get
            sIsIR35 = Record.IsIR35
        End Get
        Set(ByVal Value As String)
            Record.IsIR35 = Value
        End Set
    End Property
    Public Property sDiscMethod() As String Implements IMTASOHD.sDiscMethod
        Get
            sDiscMethod = Record.sDiscMethod
        End Get
        Set(ByVal Value As String)
            Record.sDiscMethod = Value
        End Set
    End Property
    Public Property sProjectCode() As String Implements IMTASOHD.sProjectCode
        Get
            sProjectCode = Record.sProjectCode
        End Get
        Set(ByVal Value As String)
            Record.sProjectCode = Value
        End Set
    End Property
    Public Property sCWOIsProtx() As String Implements IMTASOHD.sCWOIsProtx
        Get
            sCWOIsProtx = Record.sCWOIsProtx
        End Get
        Set(ByVal Value As String)
            Record.sCWOIsProtx = Value
        End Set
    End Property
    Public Property sngOverallDisc() As Single Implements IMTASOHD.sngOverallDisc
        Get
            sngOverallDisc = Record.sngOverallDisc
        End Get
        Set(ByVal Value As Single)
            Record.sngOverallDisc = Value
        End Set
    End Property
    Public Property sIsRetailOrder() As String Implements IMTASOHD.sIsRetailOrder
        Get
            sIsRetailOrder = Record.sIsRetailOrder
        End Get
        Set(ByVal Value As String)
            Record.sIsRetailOrder = Value
        End Set
    End Property
    Public Property cMaxRCSLAmt() As Decimal Implements IMTASOHD.cMaxRCSLAmt
        Get
            cMaxRCSLAmt = Record.cMaxRCSLAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cMaxRCSLAmt = Value
        End Set
    End Property
    Public Property cInvRCSLAmt() As Decimal Implements IMTASOHD.cInvRCSLAmt
        Get
            cInvRCSLAmt = Record.cInvRCSLAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cInvRCSLAmt = Value
        End Set
    End Property
    Public Property lCWOProtxLogID() As Integer Implements IMTASOHD.lCWOProtxLogID
        Get
            lCWOProtxLogID = Record.lCWOProtxLogID
        End Get
        Set(ByVal Value As Integer)
            Record.lCWOProtxLogID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gives True only when the position Record reports equals DataFile.Length. Because Open
    ''' rebinds Record, calling this after Open compares the opened file's length with the record
    ''' bound by that open.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTASOHD.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' Each Boolean result below carries no cause. This forwards DataFile's last error code, so a
    ''' caller has a code to go with a False from Open, a Find, Update, Insert, ReIndex or Zap.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTASOHD.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy has the same field values but its own DataFile, built by its constructor and never
    ''' opened by Clone, so no open handle, position or search key comes with it.
    ''' </summary>
    Public Function Clone() As IMTASOHD Implements IMTASOHD.Clone
        Dim cloned As New MTASOHD
        ' Overwrites the buffer behind the new instance's Record with this record's buffer; the
        ' clone's getters then read the values this record held when Clone ran.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the record length Record reports; no field contents are summed or hashed.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTASOHD.CRC
        CRC = Record.GetRecordLength()
    End Function
    ''' <summary>
    ''' Read from DataFile on each call, not cached on this instance; Count and Length below work
    ''' the same way.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTASOHD.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTASOHD.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    ''' <summary>
    ''' The same value RecordLengthIsValid compares with Record's position.
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTASOHD.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    ''' <summary>
    ''' Passed straight to DataFile; Record is not rebound, so the getters still answer from the
    ''' record bound before the call.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTASOHD.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Unlike the order-detail wrapper, this rebinds Record after the open call, even when the open
    ''' returns False, so the properties then answer from whatever DataFile holds as current.
    ''' FileName, OpenMode and TrxID go to OpenForTransaction in that order.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASOHD.Open
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Record keeps its binding after closing, so the getters still answer from the last record
    ''' bound.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTASOHD.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Each key below has two names that make the same call, here SearchByKey0 and SearchByCCode.
    ''' These methods return nothing, so whether a match exists is only known from the Find called
    ''' afterwards.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCCode As String) Implements IMTASOHD.SearchByKey0
        DataFile.SetCustomerCodeKey(sCCode)
    End Sub
    Public Sub SearchByCCode(ByVal sCCode As String) Implements IMTASOHD.SearchByCCode
        DataFile.SetCustomerCodeKey(sCCode)
    End Sub
    ''' <summary>
    ''' Calls FindCurrentCustomerCode with no arguments and ignores anything it returns. Unlike the
    ''' Find methods it does not rebind Record, so the properties keep showing the record bound
    ''' before the call. The other PopulateKey methods behave the same way.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTASOHD.PopulateKey0
        DataFile.FindCurrentCustomerCode()
    End Sub
    ''' <summary>
    ''' Values go to DataFile in the order sKeyType, sInvoiced, lSONum; SearchByKeyTypeInvoicedSONum
    ''' is the same call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey1
        DataFile.SetKeyTypeInvoicedSoNumKey(sKeyType, sInvoiced, lSONum)
    End Sub
    Public Sub SearchByKeyTypeInvoicedSONum(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKeyTypeInvoicedSONum
        DataFile.SetKeyTypeInvoicedSoNumKey(sKeyType, sInvoiced, lSONum)
    End Sub
    ''' <summary>
    ''' Uses FindCurrentKeyTypeInvoicedSoNum with no values passed in, so the key comes from
    ''' DataFile's side rather than from arguments.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTASOHD.PopulateKey1
        DataFile.FindCurrentKeyTypeInvoicedSoNum()
    End Sub
    ''' <summary>
    ''' A single-value key on lSONum; SearchBySONum is the same call.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey2
        DataFile.SetSoNumKey(lSONum)
    End Sub
    Public Sub SearchBySONum(ByVal lSONum As Integer) Implements IMTASOHD.SearchBySONum
        DataFile.SetSoNumKey(lSONum)
    End Sub
    ''' <summary>
    ''' Uses FindCurrentSoNum. As with PopulateKey0, any result is dropped and Record keeps its
    ''' binding.
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTASOHD.PopulateKey2
        DataFile.FindCurrentSoNum()
    End Sub
    ''' <summary>
    ''' lInvNum alone; SearchByInvNum is the same call.
    ''' </summary>
    Public Sub SearchByKey3(ByVal lInvNum As Integer) Implements IMTASOHD.SearchByKey3
        DataFile.SetInvoiceNumKey(lInvNum)
    End Sub
    Public Sub SearchByInvNum(ByVal lInvNum As Integer) Implements IMTASOHD.SearchByInvNum
        DataFile.SetInvoiceNumKey(lInvNum)
    End Sub
    Public Sub PopulateKey3() Implements IMTASOHD.PopulateKey3
        DataFile.FindCurrentInvoiceNum()
    End Sub
    ''' <summary>
    ''' dExpShp is passed as the Integer it is stored as; no date conversion happens here.
    ''' </summary>
    Public Sub SearchByKey4(ByVal dExpShp As Integer) Implements IMTASOHD.SearchByKey4
        DataFile.SetExpShipDateKey(dExpShp)
    End Sub
    Public Sub SearchByExpShp(ByVal dExpShp As Integer) Implements IMTASOHD.SearchByExpShp
        DataFile.SetExpShipDateKey(dExpShp)
    End Sub
    Public Sub PopulateKey4() Implements IMTASOHD.PopulateKey4
        DataFile.FindCurrentExpShipDate()
    End Sub
    ''' <summary>
    ''' A single-value key on sMarketCode; SearchByMarketCode is the same call.
    ''' </summary>
    Public Sub SearchByKey5(ByVal sMarketCode As String) Implements IMTASOHD.SearchByKey5
        DataFile.SetMarketCodeKey(sMarketCode)
    End Sub
    Public Sub SearchByMarketCode(ByVal sMarketCode As String) Implements IMTASOHD.SearchByMarketCode
        DataFile.SetMarketCodeKey(sMarketCode)
    End Sub
    Public Sub PopulateKey5() Implements IMTASOHD.PopulateKey5
        DataFile.FindCurrentMarketCode()
    End Sub
    ''' <summary>
    ''' Customer code first, then lSONum. SearchByCCodeSONum is the same call, and PopulateKey6 sets
    ''' this key through FindCurrentCustomerSoNum.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey6
        DataFile.SetCustomerSoNumKey(sCCode, lSONum)
    End Sub
    Public Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByCCodeSONum
        DataFile.SetCustomerSoNumKey(sCCode, lSONum)
    End Sub
    Public Sub PopulateKey6() Implements IMTASOHD.PopulateKey6
        DataFile.FindCurrentCustomerSoNum()
    End Sub
    ''' <summary>
    ''' dSODate is passed as the Integer it is stored as.
    ''' </summary>
    Public Sub SearchByKey7(ByVal dSODate As Integer) Implements IMTASOHD.SearchByKey7
        DataFile.SetSoDateKey(dSODate)
    End Sub
    Public Sub SearchBySODate(ByVal dSODate As Integer) Implements IMTASOHD.SearchBySODate
        DataFile.SetSoDateKey(dSODate)
    End Sub
    Public Sub PopulateKey7() Implements IMTASOHD.PopulateKey7
        DataFile.FindCurrentSoDate()
    End Sub
    ''' <summary>
    ''' Here sInvoiced comes first and sCCode second, the reverse of the customer-first order in
    ''' SearchByKey6. Both are strings, so swapped arguments would still compile.
    ''' </summary>
    Public Sub SearchByKey8(ByVal sInvoiced As String, ByVal sCCode As String) Implements IMTASOHD.SearchByKey8
        DataFile.SetInvoicedCustomerKey(sInvoiced, sCCode)
    End Sub
    Public Sub SearchByInvoicedCCode(ByVal sInvoiced As String, ByVal sCCode As String) Implements IMTASOHD.SearchByInvoicedCCode
        DataFile.SetInvoicedCustomerKey(sInvoiced, sCCode)
    End Sub
    Public Sub PopulateKey8() Implements IMTASOHD.PopulateKey8
        DataFile.FindCurrentInvoicedCustomer()
    End Sub
    ''' <summary>
    ''' Same shape as key 8, with the salesperson code (the value sSlsp reads from
    ''' Record.SalespersonCode) in place of the customer code; SearchByInvoicedSlsp is the same
    ''' call.
    ''' </summary>
    Public Sub SearchByKey9(ByVal sInvoiced As String, ByVal sSlsp As String) Implements IMTASOHD.SearchByKey9
        DataFile.SetInvoicedSlspKey(sInvoiced, sSlsp)
    End Sub
    Public Sub SearchByInvoicedSlsp(ByVal sInvoiced As String, ByVal sSlsp As String) Implements IMTASOHD.SearchByInvoicedSlsp
        DataFile.SetInvoicedSlspKey(sInvoiced, sSlsp)
    End Sub
    Public Sub PopulateKey9() Implements IMTASOHD.PopulateKey9
        DataFile.FindCurrentInvoicedSlsp()
    End Sub
    ''' <summary>
    ''' Key 10 holds the last two parts of key 1, sInvoiced and lSONum, without sKeyType;
    ''' SearchByInvoicedSONum is the same call.
    ''' </summary>
    Public Sub SearchByKey10(ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByKey10
        DataFile.SetInvoicedSoNumKey(sInvoiced, lSONum)
    End Sub
    Public Sub SearchByInvoicedSONum(ByVal sInvoiced As String, ByVal lSONum As Integer) Implements IMTASOHD.SearchByInvoicedSONum
        DataFile.SetInvoicedSoNumKey(sInvoiced, lSONum)
    End Sub
    Public Sub PopulateKey10() Implements IMTASOHD.PopulateKey10
        DataFile.FindCurrentInvoicedSoNum()
    End Sub
    ''' <summary>
    ''' Record is rebound whether or not the find succeeds. After a False return the properties show
    ''' what DataFile then holds as current rather than the record from before the call, so test the
    ''' result first. Every Find below takes the same two steps.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' FindLessOrEqual, FindLessThan and FindNearest differ only in the DataFile call made; the
    ''' result and rebinding work as in FindExact.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Calling FindNext in a loop until it returns False rebinds Record on every pass, so a getter
    ''' read inside the loop answers for the record of that pass.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOHD.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes no record and does not rebind Record afterwards. What it writes is DataFile's own
    ''' current record, which Record was last taken from by Open, a Find or an insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASOHD.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Goes through InsertFromSimilarTable with this instance as the source, so its own record is
    ''' handed over the same way another instance's would be.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTASOHD.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTASOHD) As Boolean Implements IMTASOHD.InsertFromSimilarTable
        ' DataFile is given Table.Record.Clone rather than Table.Record, so when Table is another
        ' instance its Record is never handed to this table and keeps its own binding.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound even when Insert returns False; check the result before relying on the fields.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Record is not rebound afterwards, so its getters still return what they held before the
    ''' call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTASOHD.Zap
        Zap = DataFile.Zap()
    End Function
End Class
