Option Strict On

''' <summary>
''' Field-only view of an aged debt row. Dates are Integer, amounts are Decimal and the applied VAT
''' rate sngVATAppPerc is a Single. Nothing in this interface ties cRemBal to cInvAmt and the
''' allocated amounts, so each is read and set on its own.
''' </summary>
Public Interface IMTARADVRecord

    '***
    '*     Interface:        IMTARADVRecord
    '*     FileName:         MTARADV
    '*     Description:      Remaining Aged Debt
    '***

    '*** A/C
    Property sCode() As String

    '*** Type
    Property sType() As String

    '*** Line
    Property iLine() As Short

    '*** Payment Date
    Property dRemDate() As Integer

    '*** Run No
    Property lBatch() As Integer

    '*** Our Ref
    Property sInvNum() As String

    '*** Doc Date
    Property dInvDate() As Integer

    '*** Disc Due
    Property dDiscDueDate() As Integer

    '*** Disc Taken
    Property cDiscAmt() As Decimal

    '*** Alloc Disc
    Property cAllocDiscAmt() As Decimal

    '*** Alloc Cash
    Property cAllocCashAmt() As Decimal

    '*** Outstanding
    Property cRemBal() As Decimal

    '*** Orig Value
    Property cInvAmt() As Decimal

    '*** VAT Portion
    Property cVATContent() As Decimal

    '*** VAT Rate App
    Property sngVATAppPerc() As Single

    '*** Description
    Property sDesc() As String

    '*** Inputer
    Property sChgWho() As String

    '*** Date Input
    Property dChgDate() As Integer

    '*** Cheque Value
    Property cChqAmt() As Decimal

    '*** Payment Printed
    Property sPrinted() As String

    '*** Bacs Used
    Property sBACS() As String

    '*** Discount Type
    Property sDiscType() As String

    '** End of Fields. **

    Function Clone() As IMTARADVRecord

End Interface
