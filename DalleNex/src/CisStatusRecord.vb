''' <summary>
''' Maps a 9-byte buffer to a name id at 0, an active date at 4 and a one-character status at 8,
''' covering every byte. Getters and setters work in place on _recordBuffer2, and Clone copies the
''' buffer into a new instance.
''' </summary>
Friend NotInheritable Class CisStatusRecord
    Inherits RecordBase

    Implements IMTACISTSRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122840), 9)
    End Sub
    ''' <summary>
    ''' Bytes 0 to 7 are laid out just like CisStatusTable's 8-byte key, with the name id first and
    ''' then the date.
    ''' </summary>
    Public Property lNamID() As Integer Implements IMTACISTSRecord.lNamID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property dActiveDate() As Integer Implements IMTACISTSRecord.dActiveDate
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    Public Property sStatus() As String Implements IMTACISTSRecord.sStatus
        Get
            Return _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 1)
        End Set
    End Property
    Public Function Clone() As IMTACISTSRecord Implements IMTACISTSRecord.Clone
        Dim copy As New CisStatusRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
