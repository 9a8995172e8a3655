''' <summary>
''' Declares the three-field record for the same data, with a Clone typed to itself.
''' </summary>
Public Interface IMTACISTRRecord
    Property dActiveDate As Integer
    Property sngLRPerc As Single
    Property sngHRPerc As Single
    Function Clone() As IMTACISTRRecord
End Interface
