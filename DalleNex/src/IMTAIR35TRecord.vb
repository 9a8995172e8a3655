''' <summary>
''' Holds the five IMTAIR35T row values on their own, with Clone.
''' </summary>
Public Interface IMTAIR35TRecord

    Property lTaxYear As Integer
    Property iPeriod As Short
    Property sType As String
    Property dDate As Integer
    Property lBatch As Integer
    Function Clone() As IMTAIR35TRecord

End Interface
