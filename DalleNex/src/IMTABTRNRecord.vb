''' <summary>
''' Declares the same seven bank transaction fields as IMTABTRN, without table calls, with Clone
''' returning a copy.
''' </summary>
Public Interface IMTABTRNRecord

    ' Public Properties
    Property iBankAcctNo() As Short
    Property iBatchLine() As Short
    Property lBatch() As Integer
    Property dStmtDate() As Integer
    Property lBankID() As Integer
    Property iSequence() As Short
    Property sUnused() As String

    Function Clone() As IMTABTRNRecord

End Interface
