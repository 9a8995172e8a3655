''' <summary>
''' Maps one fixed 1180-byte record onto typed properties, each getter and setter reading or writing
''' a slice of the shared record buffer at a fixed offset, so the values live only in that buffer.
''' Fields sit end to end: the unique id at 0, a 12-character code at 4, a 40-character description
''' at 16, the cost type id at 56, a block of amounts indexed by year and period at 60, and a filler
''' string from 580 that ends exactly at byte 1180. Clone gives a second record whose own buffer is
''' filled from this one.
''' </summary>
Friend NotInheritable Class AccountingPeriodCostRecord
    Inherits RecordBase
    Implements IMTAPCCSTRecord

#Region " Constructors "

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119644), 1180)
    End Sub

#End Region

#Region " IMTAPCCSTRecord Interface "

    Public Property lUniqueID() As Int32 Implements IMTAPCCSTRecord.lUniqueID
        Get
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property sCode() As String Implements IMTAPCCSTRecord.sCode
        Get
            sCode = _recordBuffer2.ReadStringRaw(4, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 12)
        End Set
    End Property

    Public Property sDescription() As String Implements IMTAPCCSTRecord.sDescription
        Get
            sDescription = _recordBuffer2.ReadStringRaw(16, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 40)
        End Set
    End Property

    Public Property lCostTypeID() As Int32 Implements IMTAPCCSTRecord.lCostTypeID
        Get
            lCostTypeID = _recordBuffer2.ReadInt32(56)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 56)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other properties it has no Implements clause, so callers reach it through the
    ''' concrete class. Both enum indexes go in as Int32 together with bounds 0–4 and 1–13; 5 × 13
    ''' slots of 8 bytes is 520 bytes, which is exactly the gap from offset 60 to sUnused at 580.
    ''' </summary>
    Public Property cAmt(ByVal x As tasAccountingYear, ByVal y As tasAccountingPeriod) As Decimal
        Get
            Return (_recordBuffer2.ReadDecimalAt _
                    (60, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13))
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 60, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property sUnused() As String Implements IMTAPCCSTRecord.sUnused
        Get
            sUnused = _recordBuffer2.ReadStringRaw(580, 600)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 580, 600)
        End Set
    End Property

    ''' <summary>
    ''' The new record's constructor allocates a separate buffer, and CopyFrom fills it from this
    ''' record's buffer, so the two records hold different buffer objects.
    ''' </summary>
    Public Function Clone() As IMTAPCCSTRecord Implements IMTAPCCSTRecord.Clone
        Dim oRecord As New AccountingPeriodCostRecord

        oRecord._recordBuffer2.CopyFrom(_recordBuffer2)

        Clone = oRecord
    End Function

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class
