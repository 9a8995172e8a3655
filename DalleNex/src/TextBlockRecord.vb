''' <summary>
''' Stores a block of text behind four leading integers in one 29706-byte buffer, with no interface:
''' the integers sit at 0, 4, 8 and 12, and the text body fills the remaining 29690 bytes from
''' offset 16. The paired Get and Set methods read and write the buffer directly, and CloneRecord
''' copies it into a new instance.
''' </summary>
Friend NotInheritable Class TextBlockRecord
    Inherits RecordBase

    Public Sub New()
        ' 29706 is the 16 header bytes plus the 29690-byte text slot.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119484), 29706)
    End Sub
    Public Function GetFirstValue() As Integer
        Return _recordBuffer2.ReadInt32(0)
    End Function
    Public Sub SetFirstValue(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 0)
    End Sub
    Public Function GetSecondValue() As Integer
        Return _recordBuffer2.ReadInt32(4)
    End Function
    Public Sub SetSecondValue(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 4)
    End Sub
    Public Function GetThirdValue() As Integer
        Return _recordBuffer2.ReadInt32(8)
    End Function
    Public Sub SetThirdValue(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 8)
    End Sub
    Public Function GetFourthValue() As Integer
        Return _recordBuffer2.ReadInt32(12)
    End Function
    Public Sub SetFourthValue(ByVal Value As Integer)
        _recordBuffer2.WriteInt32(Value, 12)
    End Sub
    Public Function GetTextBody() As String
        Return _recordBuffer2.ReadStringRaw(16, 29690)
    End Function
    Public Sub SetTextBody(ByVal Value As String)
        _recordBuffer2.WriteStringRaw(Value, 16, 29690)
    End Sub
    Public Function CloneRecord() As TextBlockRecord
        Dim copy As New TextBlockRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
