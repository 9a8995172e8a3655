' Declares the plain record form of this table: the four IMTAVEXC fields and Clone.
Option Explicit On
Option Strict On

Public Interface IMTAVEXCRecord

    ' Properties

    Property dDate() As Integer
    Property lBatch() As Integer
    Property sType() As String
    Property sDesc() As String


    Function Clone() As IMTAVEXCRecord
End Interface
