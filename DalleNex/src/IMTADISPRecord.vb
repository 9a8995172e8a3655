''' <summary>
''' Mirrors IMTADISP's five fields, with [Operator], bracketed because Operator is a reserved word,
''' in the place of sWho.
''' </summary>
Public Interface IMTADISPRecord
    Property sCode() As String
    Property lBatch() As Integer
    Property sNotes() As String
    Property dDate() As Integer
    Property [Operator]() As String

    Function Clone() As IMTADISPRecord
End Interface
