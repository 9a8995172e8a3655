' Declares the plain record form of the audit table: the six IMTAVAUD fields and a Clone method.
Option Explicit On
Option Strict On

Public Interface IMTAVAUDRecord

    ' Properties

    Property Id() As Integer
    Property dtDateTime() As Double
    Property sUserCode() As String
    Property sProgram() As String
    Property sEvent() As String
    Property sType() As String


    Function Clone() As IMTAVAUDRecord
End Interface
