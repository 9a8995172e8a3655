''' <summary>
''' Holds the same nine font fields as IMTAUFONT with only Clone, except that iRepNo appears here as
''' ReportNumber, so name-based copying must map that field by hand.
''' </summary>
Public Interface IMTAUFONTRecord

    ' Fields
    Property sUser() As String
    Property sProg() As String
    Property ReportNumber() As Short
    Property sType() As String
    Property iElement() As Short
    Property sName() As String
    Property sngSize() As Single
    Property lColour() As Integer
    Property iStyle() As Short

    Function Clone() As IMTAUFONTRecord

End Interface
