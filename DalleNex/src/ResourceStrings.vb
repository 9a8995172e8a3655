''' <summary>
''' Numbered strings of the library. Their string table is not part of this repository, so
''' nothing is decoded here: Lookup gives back the number it was asked for, as text.
''' </summary>
Friend NotInheritable Class ResourceStrings

    Private Sub New()
    End Sub

    Friend Shared Function Lookup(ByVal number As Integer) As String
        Return number.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
