''' <summary>
''' Members of the file record (MTAFILE), as the class that implements it declares them
''' (FileRecord.vb).
''' </summary>
Public Interface IMTAFILERecord
    Property lUniqueID() As Integer
    Property sKey() As String
    Property sCode() As String
    Property sDesc() As String
    Property sLFName() As String
    Property sSFName() As String
    Property sUser() As String
    Property dtDateTime() As Double
    Property sUnused() As String

    Function Clone() As IMTAFILERecord
End Interface
