' Declares the five record fields of IMTABUD without table calls, plus Clone to copy them.
Option Strict Off
Option Explicit On
Public Interface IMTABUDRecord

    ' Public Properties
    Property sType() As String
    Property sCode() As String
    Property sProdCode() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String

    Function Clone() As IMTABUDRecord

End Interface
