''' <summary>
''' Wraps a 12-byte buffer as an integer active date followed by two single-precision percentages at
''' offsets 4 and 8, filling the buffer exactly. Properties read and write the buffer in place, and
''' Clone copies it into a new instance.
''' </summary>
Friend NotInheritable Class CisRateRecord
    Inherits RecordBase

    Implements IMTACISTRRecord

    Public Sub New()
        ' 12 is the second percentage's offset 8 plus its 4 bytes.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122896), 12)
    End Sub
    Public Property dActiveDate() As Integer Implements IMTACISTRRecord.dActiveDate
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property sngLRPerc() As [Single] Implements IMTACISTRRecord.sngLRPerc
        Get
            Return _recordBuffer2.ReadSingle(4)
        End Get
        Set(ByVal Value As [Single])
            _recordBuffer2.WriteSingle(Value, 4)
        End Set
    End Property
    Public Property sngHRPerc() As [Single] Implements IMTACISTRRecord.sngHRPerc
        Get
            Return _recordBuffer2.ReadSingle(8)
        End Get
        Set(ByVal Value As [Single])
            _recordBuffer2.WriteSingle(Value, 8)
        End Set
    End Property
    ''' <summary>
    ''' The new instance owns its own buffer, so changing the clone's rates leaves this record's
    ''' rates untouched.
    ''' </summary>
    Public Function Clone() As IMTACISTRRecord Implements IMTACISTRRecord.Clone
        Dim copy As New CisRateRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
