''' <summary>
''' Declares a record of order, invoicing, shipping, payment and order-total fields, plus Clone; it
''' has no table operations such as Open, Find or Insert.
''' </summary>
Public Interface IMTNETTSTRecord

    Function Clone() As IMTNETTSTRecord
    ''' <summary>
    ''' Prefixes match the declared types: s is String, l Integer, c Decimal, sng Single and i
    ''' Short, and d is Integer except dPostDateTime, which is Double. Unprefixed names such as
    ''' LastShipDate, CwoPaymentAmount and OrderVatAmount show their type only in the declaration.
    ''' </summary>
    Property sCCode() As String
    Property sInvoiced() As String
    Property sType() As String
    Property lSONum() As Integer
    Property dSODate() As Integer
    Property lLastInvNum() As Integer
    Property dLstInv() As Integer
    Property LastShipDate() As Integer
    Property dExpShp() As Integer
    Property sInvName() As String
    Property sInvPostCode() As String
    Property sInvCountry() As String
    Property sInvContact() As String
    Property sInvEmail() As String
    Property sInvECCode() As String
    Property sShpCode() As String
    Property sShpName() As String
    ''' <summary>
    ''' This is the only indexed property, so each shipping address line is reached by passing x,
    ''' and this declaration does not fix the range of x.
    ''' </summary>
    Property sShpAddr(ByVal x As Integer) As String
    Property sShpPostCode() As String
    Property sShpCountry() As String
    Property sShpContact() As String
    Property sShpEmail() As String
    Property sShpECCode() As String
    Property sEDITransaction() As String
    Property sPayVAT() As String
    Property iTerms() As Short
    Property sDesc() As String
    Property sCustOrd() As String
    Property ChangedBy() As String
    Property dChgDate() As Integer
    Property lInvNum() As Integer
    Property sngDiscPer() As Single
    Property iDiscDays() As Short
    Property iCopies() As Short
    Property cServAmt() As Decimal
    Property sPrintOrder() As String
    Property sISDelTerms() As String
    Property iISDelMode() As Short
    Property SalespersonCode() As String
    Property sUpdateStock() As String
    Property sUserComplete() As String
    Property ChangedVat() As String
    Property lEDIVersion() As Integer
    Property dPostDateTime() As Double
    Property iCWOBank() As Short
    Property sCWOPmtAction() As String
    Property sCWOUnused() As String
    Property dCWOPmtDate() As Integer
    Property sCWORef() As String
    Property CwoChequeNumber() As String
    Property dCWOChqDate() As Integer
    Property sCWONote() As String
    Property CwoPaymentAmount() As Decimal
    Property cCWOInvAmt() As Decimal
    Property cCWOAllocDisc() As Decimal
    Property cCWOAllocCash() As Decimal
    Property sSlip() As String
    Property sMarketCode() As String
    Property cOrdNetAmt() As Decimal
    Property cOrdCostAmt() As Decimal
    Property cOrdServAmt() As Decimal
    Property cOrdSDiscAmt() As Decimal
    Property OrderVatAmount() As Decimal
    Property sKeyType() As String
    Property sXMLInvoice() As String
    Property sInvType() As String
    ''' <summary>
    ''' IsIr35 is declared as a String, like sUpdateStock and sIsRetailOrder, so callers compare
    ''' text values here rather than test a Boolean.
    ''' </summary>
    Property IsIr35() As String
    Property sDiscMethod() As String
    Property sProjectCode() As String
    Property sngOverallDisc() As Single
    Property sIsRetailOrder() As String
End Interface
