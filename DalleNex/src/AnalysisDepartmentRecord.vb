' Maps a 250-byte record buffer onto two fixed-width string properties: a 3-character field at
' bytes 0–2 and a 27-character field at 3–29. No property here reads or writes bytes 30–249.
Option Strict Off
Option Explicit On

Friend NotInheritable Class AnalysisDepartmentRecord
    Inherits RecordBase
    Implements DalleNex.IMTANLDEPRecord

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119136), 250)
    End Sub


    Public Property sNLDept() As String Implements DalleNex.IMTANLDEPRecord.sNLDept
        Get
            sNLDept = _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 3)
        End Set
    End Property


    Public Property sDescription() As String Implements DalleNex.IMTANLDEPRecord.sDescription
        Get
            sDescription = _recordBuffer2.ReadStringRaw(3, 27)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 3, 27)
        End Set
    End Property


    Public Function Clone() As IMTANLDEPRecord Implements IMTANLDEPRecord.Clone
        ' The new record's constructor makes its own 250-byte buffer, which CopyFrom then fills
        ' from this one, so the caller gets a separate object.
        Dim recordCopy As New AnalysisDepartmentRecord
        recordCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = recordCopy
    End Function

    Public Overloads Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
