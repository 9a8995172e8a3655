''' <summary>
''' Lays a 524-byte buffer out as three text fields with no gaps: a 2-character ledger at 0, a
''' 10-character code at 2 and 512 characters of notes at 12, since 2 + 10 + 512 = 524. The
''' properties read and write the buffer directly, and Clone fills a separate record's buffer from
''' this one.
''' </summary>
Friend NotInheritable Class LedgerNoteRecord
    Inherits RecordBase
    Implements IMTACSNOTRecord

#Region " Constructors "

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120956), 524)
    End Sub

#End Region

#Region " IMTACSNOTRecord Interface "

    Public Property sLedger() As String Implements IMTACSNOTRecord.sLedger
        Get
            sLedger = _recordBuffer2.ReadStringRaw(0, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 2)
        End Set
    End Property

    Public Property sCode() As String Implements IMTACSNOTRecord.sCode
        Get
            sCode = _recordBuffer2.ReadStringRaw(2, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 2, 10)
        End Set
    End Property

    Public Property sNotes() As String Implements IMTACSNOTRecord.sNotes
        Get
            sNotes = _recordBuffer2.ReadStringRaw(12, 512)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 512)
        End Set
    End Property

    ''' <summary>
    ''' The new record builds its own buffer in its constructor before CopyFrom fills it, so the
    ''' clone does not hold this record's buffer object.
    ''' </summary>
    Public Function Clone() As IMTACSNOTRecord Implements IMTACSNOTRecord.Clone
        Dim oRecord As New LedgerNoteRecord

        oRecord._recordBuffer2.CopyFrom(_recordBuffer2)

        Clone = oRecord
    End Function

#End Region

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
