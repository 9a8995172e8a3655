''' <summary>
''' Holds the three IMTALISTS row values apart from any table, with Clone.
''' </summary>
Public Interface IMTALISTSRecord

    Property lUniqueID As Integer
    Property lTypeID As Integer
    Property sDesc As String
    Function Clone() As IMTALISTSRecord

End Interface
