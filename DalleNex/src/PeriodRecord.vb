' Wraps a 28-byte buffer as two Int32 values (Id at 0, Sequence at 4) and two 10-character strings
' (Key at 8, Label at 18), filling it exactly: 4 + 4 + 10 + 10 = 28.
Option Strict Off
Option Explicit On

Friend NotInheritable Class PeriodRecord
    Inherits RecordBase

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114751), 28)
    End Sub


    ''' <summary>
    ''' Each field is a function and sub overload pair rather than a property: call Id() to read and
    ''' Id(value) to write.
    ''' </summary>
    Public Function Id() As Integer
        Return _recordBuffer2.ReadInt32(0)
    End Function

    Public Sub Id(ByVal x As Integer)
        _recordBuffer2.WriteInt32(x, 0)
    End Sub

    Public Function Sequence() As Integer
        Return _recordBuffer2.ReadInt32(4)
    End Function

    Public Sub Sequence(ByVal x As Integer)
        _recordBuffer2.WriteInt32(x, 4)
    End Sub

    Public Function Key() As String
        Return _recordBuffer2.ReadStringRaw(8, 10)
    End Function

    Public Sub Key(ByVal x As String)
        _recordBuffer2.WriteStringRaw(x, 8, 10)
    End Sub

    Public Function Label() As String
        Return _recordBuffer2.ReadStringRaw(18, 10)
    End Function

    Public Sub Label(ByVal x As String)
        _recordBuffer2.WriteStringRaw(x, 18, 10)
    End Sub

    Public Overloads Function Copy() As PeriodRecord
        ' Builds a new 28-byte record and fills it from this buffer through CopyFrom, returning a
        ' distinct PeriodRecord.
        Dim recordCopy As New PeriodRecord
        recordCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        Copy = recordCopy
    End Function


    Public Overloads Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
