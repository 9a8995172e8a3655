''' <summary>
''' Maps a 9-byte record buffer to typed properties: a date integer at offset 0, a batch integer at
''' 4 and a one-character flag at 8, which together fill the buffer exactly. Every getter and setter
''' reads or writes the shared _recordBuffer2 in place, so the values live only in the buffer. Clone
''' gives a separate instance whose own buffer is filled from this one.
''' </summary>
Friend NotInheritable Class BatchClearRecord
    Inherits RecordBase

    Implements IMTWCLRRecord

    Public Sub New()
        ' Size 9 is the last field's offset 8 plus its width of 1.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113111), 9)
    End Sub

    Public Property dBatchDate() As Integer Implements IMTWCLRRecord.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property lBatch() As Integer Implements IMTWCLRRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property

    Public Property sDelBBF() As String Implements IMTWCLRRecord.sDelBBF
        Get
            Return _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 1)
        End Set
    End Property

    Public Function Clone() As IMTWCLRRecord Implements IMTWCLRRecord.Clone
        Dim copy As New BatchClearRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
