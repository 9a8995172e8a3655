''' <summary>
''' Declares a record of the five fields IVatCodeTable exposes, plus Clone.
''' </summary>
Public Interface IMTW036Record

    Function Clone() As IMTW036Record
    Property cAmt() As Decimal
    Property sCode() As String
    Property sCountry() As String
    Property sVATNum() As String
    Property sIndicator() As String

End Interface
