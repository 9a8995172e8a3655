''' <summary>
''' Holds the same eight String fields, in the same order, as the properties of ICurrencyInfoTable,
''' with Clone as its only method.
''' </summary>
Public Interface IMTAFCINFRecord
    Property sKey() As String
    Property sBaseCurrency() As String
    Property sUseTriangulation() As String
    Property sBaseLocked() As String
    Property sSecCurrency() As String
    Property sPrintCurrencyName() As String
    Property sPrintCurrencyMessage() As String
    Property sUnused() As String

    Function Clone() As IMTAFCINFRecord
End Interface
