''' <summary>
''' Carries IMTAFCAUD's eight fields in the same order, with ChangedBy where IMTAFCAUD has sWho,
''' plus Clone.
''' </summary>
Public Interface IMTAFCAUDRecord
    Property sCode() As String
    Property sSource() As String
    Property dblOldBaseRate() As Double
    Property dblNewBaseRate() As Double
    Property dblOldEuroRate() As Double
    Property dblNewEuroRate() As Double
    Property dtDateTimeChanged() As Double
    Property ChangedBy() As String

    Function Clone() As IMTAFCAUDRecord
End Interface
