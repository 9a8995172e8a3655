''' <summary>
''' Declares the bare three-field record for the same data, with a self-typed Clone.
''' </summary>
Public Interface IMTACISTSRecord
    Property lNamID As Integer
    Property dActiveDate As Integer
    Property sStatus As String
    Function Clone() As IMTACISTSRecord
End Interface
