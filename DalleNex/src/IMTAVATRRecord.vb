' Declares the plain record form of the VAT rate table: the same eight fields as IMTAVATR, with
' Clone returning this record type.
Option Explicit On
Option Strict On

Public Interface IMTAVATRRecord

    ' Properties

    Property iNum() As Short
    Property sBASDACode() As String
    Property sngRate() As Single
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property sIrlResale() As String
    Property sInUse() As String


    Function Clone() As IMTAVATRRecord
End Interface
