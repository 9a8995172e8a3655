' Repeats the IMTASOHD field set as a record-only contract with Clone as its one method. Eight
' members have different names from their IMTASOHD counterparts while keeping the same type and
' position: LastShipDate, ChangedBy, SalespersonCode, ChangedVAT, CWOChequeNumber,
' CWOPaymentAmount, OrderVATAmount and IsIR35. Code that copies between the two shapes cannot rely
' on matching names for those eight.
Imports System
Imports Btrieve

Public Interface IMTASOHDRecord

#Region " Properties "

    Property sCCode() As String
    Property sInvoiced() As String
    Property sType() As String
    Property lSONum() As Integer
    Property dSODate() As Integer
    Property lLastInvNum() As Integer
    Property dLstInv() As Integer
    ''' <summary>
    ''' LastShipDate takes the place of dLstShp in IMTASOHD; both are Integer.
    ''' </summary>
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
    ''' sShpAddr keeps the same Integer index as in IMTASOHD.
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
    ''' <summary>
    ''' ChangedBy stands where IMTASOHD has sChgWho. SalespersonCode and ChangedVAT below stand in
    ''' for sSlsp and sChgVAT.
    ''' </summary>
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
    Property ChangedVAT() As String
    Property lEDIVersion() As Integer
    Property dPostDateTime() As Double
    Property iCWOBank() As Short
    Property sCWOPmtAction() As String
    Property sCWOUnused() As String
    Property dCWOPmtDate() As Integer
    Property sCWORef() As String
    ''' <summary>
    ''' CWOChequeNumber and CWOPaymentAmount correspond to sCWOChqNo and cCWOPmtAmt in IMTASOHD.
    ''' </summary>
    Property CWOChequeNumber() As String
    Property dCWOChqDate() As Integer
    Property sCWONote() As String
    Property CWOPaymentAmount() As Decimal
    Property cCWOInvAmt() As Decimal
    Property cCWOAllocDisc() As Decimal
    Property cCWOAllocCash() As Decimal
    Property sSlip() As String
    Property sMarketCode() As String
    Property cOrdNetAmt() As Decimal
    Property cOrdCostAmt() As Decimal
    Property cOrdServAmt() As Decimal
    Property cOrdSDiscAmt() As Decimal
    ''' <summary>
    ''' OrderVATAmount corresponds to cOrdVATAmt, and IsIR35 below corresponds to sIsIR35.
    ''' </summary>
    Property OrderVATAmount() As Decimal
    Property sKeyType() As String
    Property sXMLInvoice() As String
    Property sInvType() As String
    Property IsIR35() As String
    Property sDiscMethod() As String
    Property sProjectCode() As String
    Property sCWOIsProtx() As String
    Property sngOverallDisc() As Single
    Property sIsRetailOrder() As String
    Property cMaxRCSLAmt() As Decimal
    Property cInvRCSLAmt() As Decimal
    Property lCWOProtxLogID() As Integer
#End Region

#Region " Methods "

    ''' <summary>
    ''' Clone returns IMTASOHDRecord, so a copy keeps the renamed members.
    ''' </summary>
    Function Clone() As IMTASOHDRecord

#End Region

End Interface
