' Declares the plain record form of the log table, with the same eight fields as ICslLog. Clone
' returns this record type rather than an ICslLog.
Option Explicit On
Option Strict On

Public Interface IMTCSLOGRecord

    ' Properties

    Property sGUID() As String
    Property dtEventDateTime() As Double
    Property iEvent() As Short
    Property iResult() As Short
    Property sWorkstationID() As String
    Property sUserName() As String
    Property sCoName() As String
    Property sResult() As String


    Function Clone() As IMTCSLOGRecord
End Interface
