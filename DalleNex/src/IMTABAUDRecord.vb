' Declares the audit record's fields without any table calls, plus Clone. The fields match
' IMTABAUD's, except that the amount is named Amount instead of cAmt and the user field is named
' User instead of sWho.
Option Strict Off
Option Explicit On
Public Interface IMTABAUDRecord
    ' Public Properties

    Property dLastStmtDate() As Integer
    Property lBatchNo() As Integer
    Property dBatchDate() As Integer
    Property sLedger() As String
    Property sType() As String
    Property sSubType() As String
    Property sCode() As String
    Property sInvNum() As String
    Property sReconRef() As String
    Property sDesc() As String
    Property Amount() As Decimal
    Property dStmtDate() As Integer
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property User() As String
    Property sDeleted() As String
    Property dUnRecDate() As Integer
    Property sUnReconciled() As String
    Property sUnused() As String

    Function Clone() As IMTABAUDRecord

End Interface
