''' <summary>
''' Numbered strings of the login and record-set code. Their string table is not part of this
''' repository, so nothing is decoded here: GetString gives back the number it was asked for, as
''' text.
''' </summary>
Friend NotInheritable Class StringLookup

    Private Sub New()
    End Sub

    Friend Shared Function GetString(ByVal number As Integer) As String
        Return number.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
