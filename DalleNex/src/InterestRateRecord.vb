''' <summary>
''' Maps an interest rate entry onto a 98-byte buffer: an effective date, base and additional rates
''' as single-precision values, a change date and a three-character change user. Properties read and
''' write the buffer in place, and Clone copies it into a new instance. The mapped fields end at
''' byte 18, which leaves bytes 19 to 97 unused by any property here.
''' </summary>
Friend NotInheritable Class InterestRateRecord
    Inherits RecordBase

    Implements IMTAODINTRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119364), 98)
    End Sub
    Public Property dEffectiveDate() As Integer Implements IMTAODINTRecord.dEffectiveDate
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    ''' <summary>
    ''' The two rates take bytes 4 to 7 and 8 to 11, so dChgDate starts at 12.
    ''' </summary>
    Public Property sngBaseRate() As [Single] Implements IMTAODINTRecord.sngBaseRate
        Get
            Return _recordBuffer2.ReadSingle(4)
        End Get
        Set(ByVal Value As [Single])
            _recordBuffer2.WriteSingle(Value, 4)
        End Set
    End Property
    Public Property sngAddRate() As [Single] Implements IMTAODINTRecord.sngAddRate
        Get
            Return _recordBuffer2.ReadSingle(8)
        End Get
        Set(ByVal Value As [Single])
            _recordBuffer2.WriteSingle(Value, 8)
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTAODINTRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property
    ''' <summary>
    ''' Three characters at bytes 16 to 18; any new field must start at 19 or later.
    ''' </summary>
    Public Property sChgWho() As String Implements IMTAODINTRecord.sChgWho
        Get
            Return _recordBuffer2.ReadStringRaw(16, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 3)
        End Set
    End Property
    Public Function Clone() As IMTAODINTRecord Implements IMTAODINTRecord.Clone
        Dim copy As New InterestRateRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
