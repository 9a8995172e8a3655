' Holds an 8-byte record made of a 3-character salesperson code at bytes 0–2 and an Int32 order
' number at 4–7; SalespersonOrderTable builds its key with this same layout.
Option Strict Off
Option Explicit On

Friend NotInheritable Class SalespersonOrderRecord
    Inherits RecordBase
    Implements DalleNex.IMTW631Record

    Public Sub New()
        MyBase.New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287112715), 8)
    End Sub

    Public Property SalespersonCode() As String Implements DalleNex.IMTW631Record.SalespersonCode
        Get
            SalespersonCode = _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 3)
        End Set
    End Property


    Public Property lSONum() As Integer Implements DalleNex.IMTW631Record.lSONum
        Get
            ' Starts at 4 rather than 3, so byte 3 sits between the two fields and no property
            ' reads or writes it.
            lSONum = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property


    Public Function Clone() As IMTW631Record Implements IMTW631Record.Clone
        Dim recordCopy As New SalespersonOrderRecord
        recordCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = recordCopy
    End Function

    Public Overloads Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
