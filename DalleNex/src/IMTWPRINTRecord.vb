''' <summary>
''' IMTWPRINT Record Class Interface
''' </summary>
Public Interface IMTWPRINTRecord

    Property iInstance() As Short
    Property iPageNum() As Short
    Property iItemNum() As Short
    Property sItemCode() As String
    Property sText() As String
    Property lData() As Integer

    ''' <summary>
    ''' Returns the record-only counterpart of IMTWPRINT, which has the same six properties.
    ''' </summary>
    Function Clone() As IMTWPRINTRecord

End Interface
