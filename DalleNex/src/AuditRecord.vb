''' <summary>
''' Holds one MTASAUD audit entry in a fixed 269-byte buffer, and each property reads or writes its
''' own offset in that buffer. The properties keep no values of their own, so the buffer bytes are
''' the record. Clone and GetChecksum also work on the whole buffer.
''' </summary>
Friend NotInheritable Class AuditRecord
    Inherits RecordBase
    Implements DalleNex.IMTASAUDRecord

    ''' <summary>
    ''' Creates and initialises Buffer used to store the MTASAUD record data in bytes.
    ''' </summary>
    Public Sub New()
        ' The mapped fields end at byte 218 (sType), so the last 50 of the 269 bytes are not
        ' reached by any property here.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124064), 269)
    End Sub

    ''' <summary>
    ''' Layout is lID 0–3, dtDateTime 4–11, sUserCode 12–14, sProgram 15–17, sEvent 18–217 and sType
    ''' 218. Each width ends where the next field starts, so resizing one field shifts every later
    ''' offset.
    ''' </summary>
    Public Property lID() As Integer Implements DalleNex.IMTASAUDRecord.lID
        Get
            lID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property dtDateTime() As Double Implements DalleNex.IMTASAUDRecord.dtDateTime
        Get
            dtDateTime = _recordBuffer2.ReadDouble(4)
        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 4)
        End Set
    End Property

    Public Property sUserCode() As String Implements DalleNex.IMTASAUDRecord.sUserCode
        Get
            sUserCode = _recordBuffer2.ReadStringRaw(12, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 3)
        End Set
    End Property

    Public Property sProgram() As String Implements DalleNex.IMTASAUDRecord.sProgram
        Get
            sProgram = _recordBuffer2.ReadStringRaw(15, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 15, 3)
        End Set
    End Property

    Public Property sEvent() As String Implements DalleNex.IMTASAUDRecord.sEvent
        Get
            ' sEvent spans 200 bytes, 18 through 217, which is why sType sits at 218.
            sEvent = _recordBuffer2.ReadStringRaw(18, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 18, 200)
        End Set
    End Property

    Public Property sType() As String Implements DalleNex.IMTASAUDRecord.sType
        Get
            sType = _recordBuffer2.ReadStringRaw(218, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 218, 1)
        End Set
    End Property

    Public Function Clone() As DalleNex.IMTASAUDRecord Implements DalleNex.IMTASAUDRecord.Clone

        ' The new record's constructor gives it its own 269-byte buffer, and CopyFrom then fills
        ' it from this record's buffer, so the clone and the original hold separate buffer
        ' objects.
        Dim thisRec As New AuditRecord
        thisRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return thisRec

    End Function

    Public Function GetChecksum() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
