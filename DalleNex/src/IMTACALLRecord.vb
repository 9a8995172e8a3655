' Declares the call record's fields without table calls, plus Clone. It names the user field
' Operator, bracketed because Operator is a VB keyword, where IMTACALL names it sWho.
Option Strict Off
Option Explicit On
Public Interface IMTACALLRecord
    ' Public Properties

    Property lCallID() As Integer
    Property dDate() As Integer
    Property tTime() As Integer
    Property lBatch() As Integer
    Property sCallType() As String
    Property sCode() As String
    Property sMethodType() As String
    Property [Operator]() As String
    Property sNotes() As String
    Property sUnused() As String

    Function Clone() As IMTACALLRecord

End Interface
