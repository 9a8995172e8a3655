''' <summary>
''' Lays out a 1994-byte record as two short codes, a description, two parallel 250-entry arrays and
''' a 200-character tail, each property reading or writing its own byte range of _recordBuffer2.
''' Fields sit end to end: 2 + 10 + 32 = 44 bytes of strings, then 250 integers, then 250
''' three-character strings, then the tail. Changing any width therefore moves every later offset.
''' </summary>
Friend NotInheritable Class AnalysisSegmentRecord
    Inherits RecordBase
    Implements DalleNex.IMTANLDSRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119592), 1994)
    End Sub

    Public Property sType() As String Implements DalleNex.IMTANLDSRecord.sType
        Get
            sType = _recordBuffer2.ReadStringRaw(0, 2)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 2)
        End Set
    End Property


    Public Property sCode() As String Implements DalleNex.IMTANLDSRecord.sCode
        Get
            sCode = _recordBuffer2.ReadStringRaw(2, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 2, 10)
        End Set
    End Property


    Public Property sDesc() As String Implements DalleNex.IMTANLDSRecord.sDesc
        Get
            sDesc = _recordBuffer2.ReadStringRaw(12, 32)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 12, 32)
        End Set
    End Property


    Public Property lNLAcct(ByVal x As Integer) As Integer
        Get
            ' Not declared on the interface, so callers need the concrete class. x is passed with
            ' the bounds 1 and 250 under a looked-up name; 250 four-byte slots starting at 44 end
            ' at byte 1043, just before sNLDept.
            lNLAcct = _recordBuffer2.ReadIntField(44, x, ResourceStrings.Lookup(1287122163), 1, 250)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteIntField(value, 44, x, ResourceStrings.Lookup(1287122163), 1, 250)
        End Set
    End Property


    Public Property sNLDept(ByVal x As Integer) As String Implements DalleNex.IMTANLDSRecord.sNLDept
        Get
            ' Same 1–250 index range as lNLAcct, with 3 bytes per entry: 250 × 3 = 750 bytes from
            ' 1044 end at 1793, where sUnused begins.
            sNLDept = _recordBuffer2.ReadStringField(1044, x, 3, ResourceStrings.Lookup(1287122163), 1, 250)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringField(value, 1044, x, 3, ResourceStrings.Lookup(1287122163), 1, 250)
        End Set
    End Property


    Public Property sUnused() As String Implements DalleNex.IMTANLDSRecord.sUnused
        Get
            ' 200 characters from 1794 end at 1993, the last byte of the 1994-byte buffer.
            sUnused = _recordBuffer2.ReadStringRaw(1794, 200)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1794, 200)
        End Set
    End Property


    Public Function Clone() As IMTANLDSRecord Implements IMTANLDSRecord.Clone
        Dim recordCopy As New AnalysisSegmentRecord
        recordCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = recordCopy
    End Function

    Public Overloads Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
