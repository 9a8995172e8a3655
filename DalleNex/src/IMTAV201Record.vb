''' <summary>
''' Declares a record with a single String field, sType, and a Clone that returns the same
''' interface.
''' </summary>
Public Interface IMTAV201Record

    ' Fields
    Property sType() As String

    Function Clone() As IMTAV201Record

End Interface
