''' <summary>
''' Declares the bare record for the same three fields, adding RecSize and a self-typed Clone.
''' </summary>
Public Interface IMTADDFRecord
    Property sSLCode As String
    Property sPCode As String
    Property sngDiscPer As Single
    Function RecSize() As Integer
    Function Clone() As IMTADDFRecord
End Interface
