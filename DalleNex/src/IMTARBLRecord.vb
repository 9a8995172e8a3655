Option Strict On

''' <summary>
''' Field-only view of a line detail row. cAmt and cRBal are separate Decimal properties, and
''' nothing here keeps cRBal in step with cAmt.
''' </summary>
Public Interface IMTARBLRecord

    '***
    '*     Interface:        IMTARBLRecord
    '*     FileName:         MTARBL
    '*     Description:      Line Detail
    '***

    '*** ID
    Property lID() As Integer

    '*** Line No
    Property lLine() As Integer

    '*** N/Acc
    Property lNLAcct() As Integer

    '*** N/Dept
    Property sNLDept() As String

    '*** Type
    Property sType() As String

    '*** Analysis Desc
    Property sDesc() As String

    '*** Amount
    Property cAmt() As Decimal

    '*** Remaining Balance
    Property cRBal() As Decimal

    '*** Unused
    Property sUnused() As String

    '** End of Fields. **

    Function Clone() As IMTARBLRecord

End Interface
