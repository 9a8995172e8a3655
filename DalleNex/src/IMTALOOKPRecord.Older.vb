''' <summary>
''' Holds the four IMTALOOKP row values, including the iWidth property, with Clone.
''' </summary>
Public Interface IMTALOOKPRecord

    Property iIndex As Short
    Property iKey As Short
    Property sUserCode As String
    Property iWidth( ByVal x As Integer) As Short
    Function Clone() As IMTALOOKPRecord

End Interface
