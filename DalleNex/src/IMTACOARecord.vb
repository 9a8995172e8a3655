''' <summary>
''' Declares the record shape for IMTACOA's fields, but calls its second and seventh properties
''' Category and DebitCredit where IMTACOA has sCat and sDC. Code copying values between the two
''' must pair those properties explicitly rather than by name. Clone returns IMTACOARecord.
''' </summary>
Public Interface IMTACOARecord
    Property lUniqueID As Integer
    Property Category As String
    Property lNLAcct As Integer
    Property sNLDept As String
    Property sDesc As String
    Property sType As String
    Property DebitCredit As String
    Property sClosed As String
    Property sCSIStatus As String
    Property lAnalType As Integer
    Property dtLastUpdate As Double
    ''' <summary>
    ''' These four properties keep the same year and period indexing as on IMTACOA.
    ''' </summary>
    Property cCrAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cDrAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cMinAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Property cMaxAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
    Function Clone() As IMTACOARecord
End Interface
