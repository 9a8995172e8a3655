''' <summary>
''' Repeats ICurrencyTable's seventeen fields with the same names and types in the same order, with
''' Clone returning this record interface.
''' </summary>
Public Interface IMTAFCNCYRecord
    Property sCode() As String
    Property sName() As String
    ''' <summary>
    ''' dblBase and dblEuro are Double, so they hold binary approximations of decimal rates: 0.1 +
    ''' 0.2 comes out as 0.30000000000000004.
    ''' </summary>
    Property dblBase() As Double
    Property dblEuro() As Double
    Property sDataSource() As String
    Property sWho() As String
    Property lTimesUsed() As Integer
    Property dDateUpdated() As Integer
    Property tTimeUpdated() As Integer
    Property sIsEZ() As String
    Property sTri() As String
    Property sECCode() As String
    Property iDecPlaces() As Short
    Property sUnit() As String
    Property sDivision() As String
    Property sSymbol() As String
    Property sReserved() As String

    Function Clone() As IMTAFCNCYRecord
End Interface
