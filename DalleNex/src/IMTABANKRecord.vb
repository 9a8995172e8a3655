' Declares the bank account record's fields on their own, with no table or search calls, plus
' Clone to copy a record. It lists the same fields as IMTABANK except sIsActive, the indexed
' sAddress lines and sSepaIbanGenerated.
Option Strict Off
Option Explicit On
Public Interface IMTABANKRecord

    Property iNum() As Short
    Property sEBanking() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property sReconciled() As String
    Property dLastRecon() As Integer
    Property iBankAcctType() As Short
    Property sSortCode() As String
    Property sAcctNumber() As String
    Property lLastChq() As Integer
    Property sBACSNum() As String
    Property sAccountName() As String
    Property sBankName() As String
    Property sPostCode() As String
    Property sContact() As String
    Property sTelNo() As String
    Property sEBankingModule() As String
    Property sNotes() As String
    Property cStmtBalance() As Decimal
    Property sIBAN() As String
    Property sBIC() As String

    Function Clone() As IMTABANKRecord

End Interface
