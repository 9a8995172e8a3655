''' <summary>
''' Declares a record shape with an Integer ID and an Integer-typed date, Short tax year and month,
''' a count, three Decimal amounts, three strings, and a Clone typed to itself.
''' </summary>
Public Interface IMTACISSSRecord
    Property lUniqueID As Integer
    Property dSubmissionDate As Integer
    Property iTaxYear As Short
    Property iTaxMonth As Short
    Property lSubcontractorCount As Integer
    Property cTotal As Decimal
    Property cWithheld As Decimal
    Property cPaid As Decimal
    Property sUser As String
    Property sStatus As String
    Property sCorrelationID As String
    Function Clone() As IMTACISSSRecord
End Interface
