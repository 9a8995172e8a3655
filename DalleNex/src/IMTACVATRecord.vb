''' <summary>
''' Declares the record shape for IMTACVAT, keeping property positions but renaming four of them.
''' InOutFlag, CurrencyFlag, GoodsServicesFlag and ChangedBy stand where IMTACVAT has sIO, sYEN, sGS
''' and sChgWho. Copying between the two therefore needs those pairs mapped explicitly.
''' </summary>
Public Interface IMTACVATRecord
    Property sCurrent As String
    Property sIndicator As String
    Property bSysCalced As Short
    Property lBatch As Integer
    Property sRetDate As String
    Property sECSLDate As String
    Property dBatchDate As Integer
    Property InOutFlag As String
    Property sCode As String
    Property sRef As String
    Property sSource As String
    Property sType As String
    Property cCost As Decimal
    Property CurrencyFlag As String
    Property sCountry As String
    Property sVATNum As String
    Property GoodsServicesFlag As String
    Property ChangedBy As String
    Property dChgDate As Integer
    Property cServiceAmt As Decimal
    ''' <summary>
    ''' cNetAmt has no counterpart on IMTACVAT, so indexed net amounts are reachable through this
    ''' record interface but not through the table interface.
    ''' </summary>
    Property cNetAmt(ByVal x As Integer) As Decimal
    Property cVATAmt(ByVal x As Integer) As Decimal
    Property sngVatRate(ByVal x As Integer) As Single
    Property lBankAcc As Integer
    Property sBankDep As String
    Property iUnAllocRate As Short
    Property sIsCISTransaction As String
    Property cCISLabourAmt As Decimal
    Property cCISMaterialAmt As Decimal
    Property cCISOtherTaxableAmt As Decimal
    ''' <summary>
    ''' RecSize returns an Integer. Among the record interfaces here, only this one and
    ''' IMTADDFRecord declare it.
    ''' </summary>
    Function RecSize() As Integer
    Function Clone() As IMTACVATRecord
End Interface
