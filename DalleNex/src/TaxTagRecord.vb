''' <summary>
''' Maps a 252-byte buffer onto a tax tag's code, description, four running amounts and closed
''' state, each property reading or writing a fixed slice. The 10-character tag code sits at 0, the
''' 40-character description at 10, and a 2-character sByteAlign field at 50 brings the four
''' decimals to offsets 52, 60, 68 and 76, 8 bytes apart. The closed date is an Int32 at 84 and the
''' 1-character closed flag is at 88. No property reaches bytes 89–251. Clone fills a separate
''' record's buffer from this one.
''' </summary>
Friend NotInheritable Class TaxTagRecord
    Inherits RecordBase
    Implements IMTATAGRecord

#Region " Constructors "

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124496), 252)
    End Sub

#End Region

#Region " IMTATAGRecord Interface "

    Public Property sTagCode() As String Implements IMTATAGRecord.sTagCode
        Get
            sTagCode = _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property

    Public Property sDescription() As String Implements IMTATAGRecord.sDescription
        Get
            sDescription = _recordBuffer2.ReadStringRaw(10, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 40)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 50–51 sit between the description, which ends at 49, and the first decimal at 52;
    ''' writing this field changes only those two bytes.
    ''' </summary>
    Public Property sByteAlign() As String Implements IMTATAGRecord.sByteAlign
        Get
            sByteAlign = _recordBuffer2.ReadStringRaw(50, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 50, 2)
        End Set
    End Property

    Public Property cNETIn() As Decimal Implements IMTATAGRecord.cNETIn
        Get
            cNETIn = _recordBuffer2.ReadDecimal(52)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 52)
        End Set
    End Property

    Public Property cNETOut() As Decimal Implements IMTATAGRecord.cNETOut
        Get
            cNETOut = _recordBuffer2.ReadDecimal(60)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 60)
        End Set
    End Property

    Public Property cVatIn() As Decimal Implements IMTATAGRecord.cVatIn
        Get
            cVatIn = _recordBuffer2.ReadDecimal(68)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 68)
        End Set
    End Property

    Public Property cVatOut() As Decimal Implements IMTATAGRecord.cVatOut
        Get
            cVatOut = _recordBuffer2.ReadDecimal(76)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 76)
        End Set
    End Property

    ''' <summary>
    ''' Stored as a raw Int32 at 84–87, directly after the last decimal, which ends at 83.
    ''' </summary>
    Public Property dClosedDate() As Int32 Implements IMTATAGRecord.dClosedDate
        Get
            dClosedDate = _recordBuffer2.ReadInt32(84)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 84)
        End Set
    End Property

    ''' <summary>
    ''' One character at offset 88, directly after the closed date.
    ''' </summary>
    Public Property sClosed() As String Implements IMTATAGRecord.sClosed
        Get
            sClosed = _recordBuffer2.ReadStringRaw(88, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 88, 1)
        End Set
    End Property

    ''' <summary>
    ''' The clone's constructor creates its own buffer, and CopyFrom fills it from this record's
    ''' buffer.
    ''' </summary>
    Public Function Clone() As IMTATAGRecord Implements IMTATAGRecord.Clone
        Dim oRecord As New TaxTagRecord

        oRecord._recordBuffer2.CopyFrom(_recordBuffer2)

        Clone = oRecord
    End Function

#End Region

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
