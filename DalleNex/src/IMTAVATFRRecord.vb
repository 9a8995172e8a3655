' Declares the plain record form of the flat-rate table: the four IMTAVATFR fields and Clone.
Option Explicit On
Option Strict On

Public Interface IMTAVATFRRecord

    ' Properties

    Property dFromDate() As Integer
    Property sngFlatRatePerc() As Single
    Property sUsedForSubmission() As String
    Property sUnused() As String


    Function Clone() As IMTAVATFRRecord
End Interface
