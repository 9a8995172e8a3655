''' <summary>
''' Maps a 100-byte buffer onto a salesperson code and four running totals, each property reading or
''' writing its slice at a fixed offset. The 3-character code takes bytes 0–2, byte 3 is left out of
''' every property, the four decimals sit 8 bytes apart at 4, 12, 20 and 28, and a 64-character
''' filler from 36 ends exactly at byte 100. Clone fills a separate record's buffer from this one.
''' </summary>
Friend NotInheritable Class SalesPersonTotalsRecord
    Inherits RecordBase
    Implements IMTASPTOPRecord

#Region " Constructors "

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124552), 100)
    End Sub

#End Region

#Region " IMTASPTOPRecord Interface Implementation "

    Public Property sSlsPCode() As String Implements IMTASPTOPRecord.sSlsPCode
        Get
            sSlsPCode = _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 3)
        End Set
    End Property

    ''' <summary>
    ''' Offset 4 rather than 3: the single byte after the 3-character code is skipped, so the
    ''' decimals start at 4 and each takes 8 bytes up to 35.
    ''' </summary>
    Public Property cYTDSales() As Decimal Implements IMTASPTOPRecord.cYTDSales
        Get
            cYTDSales = _recordBuffer2.ReadDecimal(4)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 4)
        End Set
    End Property

    Public Property cYTDMargin() As Decimal Implements IMTASPTOPRecord.cYTDMargin
        Get
            cYTDMargin = _recordBuffer2.ReadDecimal(12)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 12)
        End Set
    End Property

    Public Property cLifetimeSales() As Decimal Implements IMTASPTOPRecord.cLifetimeSales
        Get
            cLifetimeSales = _recordBuffer2.ReadDecimal(20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 20)
        End Set
    End Property

    Public Property cLifetimeMargin() As Decimal Implements IMTASPTOPRecord.cLifetimeMargin
        Get
            cLifetimeMargin = _recordBuffer2.ReadDecimal(28)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 28)
        End Set
    End Property

    ''' <summary>
    ''' 36 + 64 = 100, so this filler runs to the end of the buffer allocated in the constructor.
    ''' </summary>
    Public Property sUnused() As String Implements IMTASPTOPRecord.sUnused
        Get
            sUnused = _recordBuffer2.ReadStringRaw(36, 64)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 36, 64)
        End Set
    End Property

    ''' <summary>
    ''' The new record allocates its own buffer in its constructor, and CopyFrom fills it from this
    ''' one.
    ''' </summary>
    Public Function Clone() As IMTASPTOPRecord Implements IMTASPTOPRecord.Clone
        Dim oRecord As New SalesPersonTotalsRecord

        oRecord._recordBuffer2.CopyFrom(_recordBuffer2)

        Clone = oRecord
    End Function

#End Region

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
