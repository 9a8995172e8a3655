''' <summary>
''' Declares the record shape for IMTACISTX without table operations. It has the same 26 properties
''' with the same names, types and order, and its Clone returns IMTACISTXRecord, so values can be
''' copied across field by field.
''' </summary>
Public Interface IMTACISTXRecord
    Property dRetDate As Integer
    Property lNamID As Integer
    Property sChqPrinted As String
    Property dPmtDate As Integer
    Property lPmtBatch As Integer
    Property sCode As String
    Property sVerificationStatus As String
    Property sVerificationRef As String
    Property sReturnRef As String
    Property sType As String
    Property sYEN As String
    Property sCountry As String
    Property sUTR As String
    Property sChgWho As String
    Property dChgDate As Integer
    Property lCISTreatment As Integer
    Property cGrossPmtAllocAmt As Decimal
    Property cVATAllocAmt As Decimal
    Property cCISOtherNonTaxableAllocAmt As Decimal
    Property cCISOtherTaxableAllocAmt As Decimal
    ''' <summary>
    ''' sngCISRate is the only Single in the record. Every amount beside it is Decimal.
    ''' </summary>
    Property sngCISRate As Single
    Property cCISAmt As Decimal
    Property cDiscAmt As Decimal
    Property cCISLabourAllocAmt As Decimal
    Property cCISMaterialsAllocAmt As Decimal
    Property sPayMethod As String
    Function Clone() As IMTACISTXRecord
End Interface
