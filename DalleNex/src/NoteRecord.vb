''' <summary>
''' Note record of 3108 bytes. The note text alone takes 3072 of them.
''' </summary>
Friend NotInheritable Class NoteRecord
    Inherits RecordBase

    Implements IMTANOTESRecord

    ''' <summary>
    ''' Sized to 3108 bytes, two past the end of the note text at 3106, so no property here reads or
    ''' writes bytes 3106 and 3107.
    ''' </summary>
    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119540), 3108)
    End Sub
    Public Property lNoteID() As Integer Implements IMTANOTESRecord.lNoteID
        Get
            ' The id takes bytes 0 to 3, and NoteTable writes this same value as its 4-byte key 0.
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property sType() As String Implements IMTANOTESRecord.sType
        Get
            ' The type takes bytes 4 to 7 and is the first part of NoteTable key 1, followed by
            ' lBatch and dtDateTime.
            Return _recordBuffer2.ReadStringRaw(4, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 4)
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTANOTESRecord.lBatch
        Get
            ' The batch takes bytes 8 to 11, directly before the timestamp at 12.
            Return _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property
    ''' <summary>
    ''' A Double takes 8 bytes, at 12 to 19, so the code starts at 20.
    ''' </summary>
    Public Property dtDateTime() As Double Implements IMTANOTESRecord.dtDateTime
        Get
            Return _recordBuffer2.ReadDouble(12)
        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 12)
        End Set
    End Property
    Public Property sCode() As String Implements IMTANOTESRecord.sCode
        Get
            ' The code takes bytes 20 to 29. NoteTable key 2 pairs it with dtDateTime.
            Return _recordBuffer2.ReadStringRaw(20, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 10)
        End Set
    End Property
    Public Property NoteAuthor() As String Implements IMTANOTESRecord.NoteAuthor
        Get
            ' The author takes bytes 30 to 33, ending where the note text starts at 34. No
            ' NoteTable key uses it.
            Return _recordBuffer2.ReadStringRaw(30, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 30, 4)
        End Set
    End Property
    ''' <summary>
    ''' The text runs from 34 to 3105: 34 + 3072 = 3106.
    ''' </summary>
    Public Property sNote() As String Implements IMTANOTESRecord.sNote
        Get
            Return _recordBuffer2.ReadStringRaw(34, 3072)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 34, 3072)
        End Set
    End Property
    ''' <summary>
    ''' Returns a record with a separate buffer, filled through CopyFrom.
    ''' </summary>
    Public Function Clone() As IMTANOTESRecord Implements IMTANOTESRecord.Clone
        ' The constructor builds a 3108-byte buffer, so the copy's buffer matches the source in
        ' size before CopyFrom fills it.
        Dim copy As New NoteRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
