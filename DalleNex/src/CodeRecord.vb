' Holds one 128-byte code row in a RecordBuffer and exposes its fields through Get/Set method
' pairs instead of properties.
Option Strict Off
Option Explicit On

Friend NotInheritable Class CodeRecord
    Inherits RecordBase

    Public Sub New()
        MyBase.New()
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113831), 128)
    End Sub

    ''' <summary>
    ''' The layout is an Int32 id at bytes 0–3, a 20-character code at 4–23 and a 40-character
    ''' description at 24–63. No method reads or writes bytes 64–127.
    ''' </summary>
    Public Function GetRecordId() As Integer

        GetRecordId = Me._recordBuffer2.ReadInt32(0)

    End Function

    Public Sub SetRecordId(ByVal Value As Integer)

        Call Me._recordBuffer2.WriteInt32(Value, 0)

    End Sub

    Public Function GetCode() As String

        GetCode = Me._recordBuffer2.ReadStringRaw(4, 20)

    End Function

    Public Sub SetCode(ByVal Value As String)

        Call Me._recordBuffer2.WriteStringRaw(Value, 4, 20)

    End Sub

    Public Function GetDescription() As String

        GetDescription = Me._recordBuffer2.ReadStringRaw(24, 40)

    End Function

    Public Sub SetDescription(ByVal Value As String)

        Call Me._recordBuffer2.WriteStringRaw(Value, 24, 40)

    End Sub

    ''' <summary>
    ''' The clone has its own RecordBuffer, filled from this one by CopyFrom, so later setters on
    ''' either record act on different buffer objects.
    ''' </summary>
    Public Function Clone() As CodeRecord

        Dim Cloned As New CodeRecord
        Call Cloned._recordBuffer2.CopyFrom(Me._recordBuffer2)

        Return Cloned

    End Function

    Public Function GetLength() As Integer

        Return Me._recordBuffer2.ComputeChecksum()

    End Function

End Class
