''' <summary>
''' Presents a statement row as typed properties over a 248-byte buffer: three integer identifiers,
''' a tax year and a tax month as 16-bit values, and three decimal totals. Accessors read and write
''' _recordBuffer2 at fixed offsets, so the buffer is the only storage. The mapped fields end at
''' byte 39, and bytes 40 to 247 are covered by the buffer but by no property here. Clone fills a
''' new instance's buffer from this one.
''' </summary>
Friend NotInheritable Class CisStatementRecord
    Inherits RecordBase

    Implements IMTACISSTRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122440), 248)
    End Sub
    Public Property lUniqueID() As Integer Implements IMTACISSTRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    ''' <summary>
    ''' lCISSSID is the field that CisStatementTable builds its index 1 key from.
    ''' </summary>
    Public Property lCISSSID() As Integer Implements IMTACISSTRecord.lCISSSID
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    Public Property lNamID() As Integer Implements IMTACISSTRecord.lNamID
        Get
            Return _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property
    ''' <summary>
    ''' Year and month are two-byte fields at 12 and 14, so the first decimal lands at 16.
    ''' </summary>
    Public Property iTaxYear() As Short Implements IMTACISSTRecord.iTaxYear
        Get
            Return _recordBuffer2.ReadInt16(12)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 12)
        End Set
    End Property
    Public Property iTaxMonth() As Short Implements IMTACISSTRecord.iTaxMonth
        Get
            Return _recordBuffer2.ReadInt16(14)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 14)
        End Set
    End Property
    ''' <summary>
    ''' The totals at 16, 24 and 32 are 8 bytes apart, which is the width a decimal takes in this
    ''' layout.
    ''' </summary>
    Public Property cTotal() As [Decimal] Implements IMTACISSTRecord.cTotal
        Get
            Return _recordBuffer2.ReadDecimal(16)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 16)
        End Set
    End Property
    Public Property cWithheld() As [Decimal] Implements IMTACISSTRecord.cWithheld
        Get
            Return _recordBuffer2.ReadDecimal(24)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 24)
        End Set
    End Property
    Public Property cPaid() As [Decimal] Implements IMTACISSTRecord.cPaid
        Get
            Return _recordBuffer2.ReadDecimal(32)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 32)
        End Set
    End Property
    Public Function Clone() As IMTACISSTRecord Implements IMTACISSTRecord.Clone
        Dim copy As New CisStatementRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
