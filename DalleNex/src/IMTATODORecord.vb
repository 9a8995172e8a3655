''' <summary>
''' Carries the six to-do fields of IMTATODO, with Clone returning IMTATODORecord and no file or key
''' members.
''' </summary>
Public Interface IMTATODORecord

    ' Fields
    Property lUniqueID() As Integer
    Property dDueDate() As Integer
    Property lBatch() As Integer
    Property sComplete() As String
    Property sOnHold() As String
    Property sNotes() As String

    Function Clone() As IMTATODORecord

End Interface
