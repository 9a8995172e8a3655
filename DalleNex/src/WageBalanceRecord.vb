''' <summary>
''' Maps a 16-byte buffer to a three-character user code, a batch number and a remaining balance
''' decimal, filling it exactly. Accessors work in place on _recordBuffer2, and Clone copies the
''' buffer into a new instance.
''' </summary>
Friend NotInheritable Class WageBalanceRecord
    Inherits RecordBase

    Implements IMTWAGEDRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113163), 16)
    End Sub
    Public Property sUserCode() As String Implements IMTWAGEDRecord.sUserCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 3)
        End Set
    End Property
    ''' <summary>
    ''' Byte 3 belongs to no property, so lBatch starts at 4 and cRemBal at 8, matching the offsets
    ''' of WageBalanceTable's user-and-batch key.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTWAGEDRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    Public Property cRemBal() As [Decimal] Implements IMTWAGEDRecord.cRemBal
        Get
            Return _recordBuffer2.ReadDecimal(8)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 8)
        End Set
    End Property
    Public Function Clone() As IMTWAGEDRecord Implements IMTWAGEDRecord.Clone
        Dim copy As New WageBalanceRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
