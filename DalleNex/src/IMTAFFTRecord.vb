''' <summary>
''' Members of the free text record (MTAFFT), as the class that implements it declares them
''' (FreeTextRecord.vb).
''' </summary>
Public Interface IMTAFFTRecord
    Property sCode() As String
    Property sDesc() As String
    Property sText() As String

    Function Clone() As IMTAFFTRecord
End Interface
