''' <summary>
''' Declares one record's fields: a batch, integer-typed dates, an invoice reference, a balance, a
''' rate, an amount and day and line counts, plus a Clone that returns the same interface type.
''' </summary>
Public Interface IMTAITRNRecord

	Property lBatch() As Integer
	Property dCalcDate() As Integer
	Property sInvNum() As String
	Property dInvDate() As Integer
	Property lInvBatch() As Integer
	Property cInvOSBal() As Decimal
	Property sngInterestRate() As Single
	Property cInterestAmt() As Decimal
	Property dDateFrom() As Integer
	Property dDateTo() As Integer
	Property iNoDays() As Short
	Property iLinum() As Short
	Function Clone() As IMTAITRNRecord
	
End Interface
