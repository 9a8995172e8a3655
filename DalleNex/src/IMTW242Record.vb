''' <summary>
''' Holds ISalespersonBatchTable's fields, with SalesPersonCode in place of sSlsp.
''' </summary>
Public Interface IMTW242Record

    Function Clone() As IMTW242Record
    Property lBatch() As Integer
    Property dBatchDate() As Integer
    Property SalesPersonCode() As String
    Property sCustCode() As String

End Interface
