''' <summary>
''' Declares the bare record for the same scheme fields, including the two-index lEvenColour grid,
''' with a self-typed Clone.
''' </summary>
Public Interface IMTACSCHRecord
    Property lSchemeID As Integer
    Property sSchemeName As String
    Property lEvenColour(ByVal x As Integer, ByVal y As Integer) As Integer
    Property sSystemScheme As String
    Property sUnused As String
    Function Clone() As IMTACSCHRecord
End Interface
