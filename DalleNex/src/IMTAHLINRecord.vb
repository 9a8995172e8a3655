''' <summary>
''' Members of the sales invoice header record (MTAHLIN), as the class that implements it declares
''' them (SalesInvoiceRecord.vb).
''' </summary>
Public Interface IMTAHLINRecord
    Property sPMS() As String
    ''' <summary>
    ''' Each Integer date sits beside the Integer number it goes with: dInvDate with lInvNum,
    ''' dOrdDate with lOrdNum and later dBatchDate with lBatch.
    ''' </summary>
    Property dInvDate() As Integer
    Property lInvNum() As Integer
    Property dOrdDate() As Integer
    Property lOrdNum() As Integer
    Property sSlsp() As String
    Property sCode() As String
    Property sCategory() As String
    Property sCustOrdNum() As String
    Property sInvName() As String
    ''' <summary>
    ''' An indexed property, so each invoice address line is read or set by passing its Index. This
    ''' contract sets no range for Index.
    ''' </summary>
    Property sInvAddr(ByVal Index As Integer) As String
    Property sInvPostCode() As String
    Property sInvCountry() As String
    Property sInvContact() As String
    Property sInvEmail() As String
    Property sInvECCode() As String
    Property sInvVATNo() As String
    Property sShpCode() As String
    Property sShpName() As String
    ''' <summary>
    ''' Indexed like sInvAddr, holding the delivery address lines by Index.
    ''' </summary>
    Property sShpAddr(ByVal Index As Integer) As String
    Property sShpPostCode() As String
    Property sShpCountry() As String
    Property sShpContact() As String
    Property sShpEmail() As String
    Property sShpECCode() As String
    Property sISDelTerms() As String
    Property sDesc() As String
    Property sEDITransaction() As String
    Property sVATCalcLT() As String
    Property sUpdateStock() As String
    Property sCWO() As String
    Property sCommSM() As String
    ''' <summary>
    ''' Amounts are Decimal, while the commission percentage, settlement discount percentage and
    ''' overall discount (sngCommPerc, sngDiscPer, sngOverallDisc) are Single.
    ''' </summary>
    Property cCommAmt() As Decimal
    Property sngCommPerc() As Single
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sngDiscPer() As Single
    ''' <summary>
    ''' iDiscDays, iCopies and iISDelMode are the only Short fields in the record.
    ''' </summary>
    Property iDiscDays() As Short
    Property iCopies() As Short
    Property cCostAmt() As Decimal
    Property cNetAmt() As Decimal
    Property cServAmt() As Decimal
    Property cVATAmt() As Decimal
    Property cSDiscAmt() As Decimal
    Property iISDelMode() As Short
    Property sMarketCode() As String
    Property sType() As String
    Property sOptInvType() As String
    Property sOptPrtCodes() As String
    Property sOptPrtVATCol() As String
    Property sOptPrtHeadPos() As String
    Property sOptPrtShowBox() As String
    Property sOptPrtShowCWO() As String
    Property sOptPrtLineDisc() As String
    Property sOptPrtVATDetail() As String
    Property sIsIR35Trx() As String
    Property sDiscMethod() As String
    Property sngOverallDisc() As Single
    Property sIsRetailInvoice() As String
    Property sUnused() As String

    ''' <summary>
    ''' Clone is declared with the namespace-qualified DalleNex.IMTAHLINRecord and returns the
    ''' record interface itself.
    ''' </summary>
    Function Clone() As DalleNex.IMTAHLINRecord
End Interface
