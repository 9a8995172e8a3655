''' <summary>
''' Holds ISalespersonOrderTable's two fields, with SalespersonCode in place of sSlsp.
''' </summary>
Public Interface IMTW631Record

    Function Clone() As IMTW631Record
    Property SalespersonCode() As String
    Property lSONum() As Integer

End Interface
