''' <summary>
''' Presents a to-do entry as typed properties over one fixed-size byte buffer. Each getter reads,
''' and each setter writes, a fixed offset and width in that buffer, so the buffer is the record's
''' only state. Clone and RecordLength also work directly on that buffer.
''' </summary>
Friend NotInheritable Class ToDoRecord
    Inherits RecordBase
    Implements IMTATODORecord

#Region " Constructors "

    Public Sub New()
        ' The mapped fields end at byte 526, with notes covering 14–525. The remaining 130 of the
        ' 656 bytes are not exposed.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124944), 656)
    End Sub

#End Region

#Region " IMTATODO Interface "

    Public Property lUniqueID() As Int32 Implements IMTATODORecord.lUniqueID
        Get
            ' The three Int32 fields sit back to back: the unique ID at bytes 0–3, the due date at
            ' 4–7 and the batch at 8–11.
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property dDueDate() As Int32 Implements IMTATODORecord.dDueDate
        Get
            dDueDate = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property

    Public Property lBatch() As Int32 Implements IMTATODORecord.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property

    Public Property sComplete() As String Implements IMTATODORecord.sComplete
        Get
            ' The complete and on-hold flags are single characters at bytes 12 and 13, just before
            ' the notes.
            sComplete = _recordBuffer2.ReadStringRaw(12, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 1)
        End Set
    End Property

    Public Property sOnHold() As String Implements IMTATODORecord.sOnHold
        Get
            sOnHold = _recordBuffer2.ReadStringRaw(13, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 13, 1)
        End Set
    End Property

    Public Property sNotes() As String Implements IMTATODORecord.sNotes
        Get
            ' Notes take a fixed 512-character slice starting at byte 14, so they end at byte 525.
            sNotes = _recordBuffer2.ReadStringRaw(14, 512)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 14, 512)
        End Set
    End Property

    ''' <summary>
    ''' The clone gets its own buffer from the constructor and takes only the bytes from this
    ''' record.
    ''' </summary>
    Public Function Clone() As IMTATODORecord Implements IMTATODORecord.Clone
        Dim oRecord As New ToDoRecord

        oRecord._recordBuffer2.CopyFrom(_recordBuffer2)

        Clone = oRecord
    End Function

#End Region

    Public Function RecordLength() As Integer
        ' The value comes from ComputeChecksum over the buffer, not from the 656 size set in the
        ' constructor.
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
