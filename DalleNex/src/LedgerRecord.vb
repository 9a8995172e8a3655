' Holds one 396-byte record buffer and reads and writes typed fields at fixed byte offsets. The
' Int32 number is at 0, the 12-byte code at 4, the Int32 quantity at 16, the Int32 order at 20,
' the 60-byte description at 24, the Decimal amount from 84 up to the flags at 92, and the 32-byte
' reference at 96. These accessors end at byte 128, and bytes past that are not touched here.
' LedgerTable binds this buffer as its RecordBuffer, so a setter called here changes what the next
' insert or update writes.
Option Explicit On

Friend NotInheritable Class LedgerRecord
    Inherits RecordBase

    Public Sub New()
        ' The buffer is named by a looked-up string and is 396 bytes long, the length TableBase
        ' passes to every native record call.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122672), 396)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''
    '''	Properties
    ''''''''''''''''''''''''''''''''''''''''''''

    Public Function GetNumber() As Integer
        ' Each getter decodes the buffer directly, so after a Find fills the buffer the getters
        ' return the fetched values without any copy step.
        Return _recordBuffer2.ReadInt32(0)
    End Function

    Public Sub SetNumber(ByVal value As Integer)
        _recordBuffer2.WriteInt32(value, 0)
    End Sub

    Public Function GetCode() As String
        Return _recordBuffer2.ReadStringRaw(4, 12)
    End Function

    Public Sub SetCode(ByVal value As String)
        _recordBuffer2.WriteStringRaw(value, 4, 12)
    End Sub

    Public Function GetQuantity() As Integer
        Return _recordBuffer2.ReadInt32(16)
    End Function

    Public Sub SetQuantity(ByVal value As Integer)
        _recordBuffer2.WriteInt32(value, 16)
    End Sub

    Public Function GetOrder() As Integer
        Return _recordBuffer2.ReadInt32(20)
    End Function

    Public Sub SetOrder(ByVal value As Integer)
        _recordBuffer2.WriteInt32(value, 20)
    End Sub

    Public Function GetDescription() As String
        Return _recordBuffer2.ReadStringRaw(24, 60)
    End Function

    Public Sub SetDescription(ByVal value As String)
        _recordBuffer2.WriteStringRaw(value, 24, 60)
    End Sub

    Public Function GetAmount() As Decimal
        Return _recordBuffer2.ReadDecimal(84)
    End Function

    Public Sub SetAmount(ByVal value As Decimal)
        _recordBuffer2.WriteDecimal(value, 84)
    End Sub

    Public Function GetFlags() As Integer
        Return _recordBuffer2.ReadInt32(92)
    End Function

    Public Sub SetFlags(ByVal value As Integer)
        _recordBuffer2.WriteInt32(value, 92)
    End Sub

    Public Function GetReference() As String
        Return _recordBuffer2.ReadStringRaw(96, 32)
    End Function

    Public Sub SetReference(ByVal value As String)
        _recordBuffer2.WriteStringRaw(value, 96, 32)
    End Sub

    ''' <summary>
    ''' Builds a new record with its own buffer filled from this one through CopyFrom; the table
    ''' still holds the original.
    ''' </summary>
    Public Function Clone() As LedgerRecord
        Dim cpy As LedgerRecord = New LedgerRecord
        cpy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return cpy
    End Function

    ''' <summary>
    ''' Gives the same value as TableBase.CRC while this record is bound to a table.
    ''' </summary>
    Public Function GetChecksum() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
