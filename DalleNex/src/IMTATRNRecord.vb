''' <summary>
''' Holds the transaction fields of IMTATRN with Clone and no file or key members. Nine properties
''' have different names from their IMTATRN counterparts: sEDI is EdiFlag, cAmt is Amount, cFAmt is
''' ForeignAmount, cRBal is RemainingBalance, cEMUAmt is EmuAmount, sGMV is Gmv, sWho is Who,
''' iMajVer is MajorVersion, and dLstODueIntChg is LastOverdueInterestChange. Code that maps the two
''' interfaces by property name misses those nine fields.
''' </summary>
Public Interface IMTATRNRecord

    ' Fields
    Property sSource() As String
    Property sCode() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property EdiFlag() As String
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property iLinum() As Short
    Property sType() As String
    Property sSubType() As String
    Property sCurCode() As String
    Property sCurSource() As String
    Property sngRate() As Single
    Property Amount() As Decimal
    Property ForeignAmount() As Decimal
    Property RemainingBalance() As Decimal
    Property cReval() As Decimal
    Property EmuAmount() As Decimal
    Property sngEMURate() As Single
    Property sFlag1() As String
    Property sFlag2() As String
    Property sInvNum() As String
    Property sDesc() As String
    Property sCompleted() As String
    Property dInvDate() As Integer
    Property lOrdNum() As Integer
    Property Gmv() As String
    Property dChgDate() As Integer
    Property Who() As String
    Property sReconciled() As String
    Property sReconRef() As String
    Property iSeq() As Short
    Property sNoPmtAlloc() As String
    Property MajorVersion() As Short
    Property iMinVer() As Short
    Property sProdVer() As String
    Property sTagCode() As String
    Property sUnused() As String
    Property LastOverdueInterestChange() As Integer

    Function Clone() As IMTATRNRecord

End Interface
