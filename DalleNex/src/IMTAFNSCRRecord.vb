''' <summary>
''' Members of the financial statement calculation record (MTAFNSCR), as the class that implements
''' it declares them (FinStmtCalcRecord.vb).
''' </summary>
Public Interface IMTAFNSCRRecord
    Property sName() As String
    Property iLine() As Short
    Property sOp() As String
    Property sVarName() As String
    Property sPrtDet() As String
    Property sPrtCurr() As String
    Property iLoc() As Short
    Property sOp1() As String
    Property sOp2() As String
    Property sCalcOp() As String
    Property sPercentBase() As String
    Property sDC() As String
    Property sDesc() As String
    Property sAccFilter() As String

    Function Clone() As DalleNex.IMTAFNSCRRecord
End Interface
