''' <summary>
''' Declares the bare seven-string record for the same data, with a self-typed Clone.
''' </summary>
Public Interface IMTACNTRYRecord
    Property sCode As String
    Property sECCode As String
    Property sISCode As String
    Property sName As String
    Property sNotes As String
    Property sVATNoMask As String
    Property sECMemberState As String
    Function Clone() As IMTACNTRYRecord
End Interface
