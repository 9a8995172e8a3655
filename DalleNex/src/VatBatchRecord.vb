''' <summary>
''' Maps a 134-byte buffer onto one batch row, each property reading or writing a fixed slice. The
''' 16-character VAT number is at 0, the batch date and batch number are Int32 values at 16 and 20,
''' the amount is an 8-byte decimal at 24, and the period number is an Int16 at 32–33. No property
''' reaches bytes 34–133. Clone fills a separate record's buffer from this one.
''' </summary>
Friend NotInheritable Class VatBatchRecord
    Inherits RecordBase
    Implements IMTWRCSLRecord

#Region " Constructors "

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113251), 134)
    End Sub

#End Region

#Region "IMTWRCSLRecord Interface Implementation"

    Public Property sVATNo() As String Implements IMTWRCSLRecord.sVATNo
        Get
            sVATNo = _recordBuffer2.ReadStringRaw(0, 16)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 16)
        End Set
    End Property

    Public Property dBatchDate() As Int32 Implements IMTWRCSLRecord.dBatchDate
        Get
            dBatchDate = _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property

    Public Property lBatch() As Int32 Implements IMTWRCSLRecord.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 20)
        End Set
    End Property

    Public Property cRCSLAmt() As Decimal Implements IMTWRCSLRecord.cRCSLAmt
        Get
            cRCSLAmt = _recordBuffer2.ReadDecimal(24)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 24)
        End Set
    End Property

    ''' <summary>
    ''' Two bytes at 32, directly after the decimal that occupies 24–31; it is the only Int16 field
    ''' in these records.
    ''' </summary>
    Public Property iPerNo() As Int16 Implements IMTWRCSLRecord.iPerNo
        Get
            iPerNo = _recordBuffer2.ReadInt16(32)
        End Get
        Set(ByVal Value As Int16)
            _recordBuffer2.WriteInt16(Value, 32)
        End Set
    End Property

    ''' <summary>
    ''' The clone's constructor creates its own buffer, which CopyFrom then fills from this record's
    ''' buffer.
    ''' </summary>
    Public Function Clone() As IMTWRCSLRecord Implements IMTWRCSLRecord.Clone
        Dim oRecord As New VatBatchRecord

        oRecord._recordBuffer2.CopyFrom(_recordBuffer2)

        Clone = oRecord
    End Function

#End Region

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
