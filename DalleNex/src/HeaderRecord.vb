''' <summary>
''' Stores one header entry in a 132-byte buffer, with paired Get and Set methods that each read or
''' write a fixed offset. BatchHeaderTable builds its keys from GetId, GetDate and GetLineNo, so
''' moving those offsets changes the keys. Duplicate copies the whole buffer into a new record.
''' </summary>
Friend NotInheritable Class HeaderRecord
    Inherits RecordBase

    ''' <summary>Creates and initialises Buffer used to store the header record data in bytes.</summary>
    Public Sub New()
        ' Layout is id 0–3, line number 4–5, code 6–14, byte 15 unmapped, account 16–19, amount
        ' 20–27, date 28–31, description 32–63 and reference 64–131, which ends exactly at 132.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125696), 132)
    End Sub

    Public Function GetId() As Integer
        Return _recordBuffer2.ReadInt32(0)
    End Function

    Public Sub SetId(ByVal id As Integer)
        _recordBuffer2.WriteInt32(id, 0)
    End Sub

    Public Function GetLineNo() As Short
        Return _recordBuffer2.ReadInt16(4)
    End Function

    Public Sub SetLineNo(ByVal lineNo As Short)
        _recordBuffer2.WriteInt16(lineNo, 4)
    End Sub

    Public Function GetCode() As String
        Return _recordBuffer2.ReadStringRaw(6, 9)
    End Function

    Public Sub SetCode(ByVal code As String)
        ' The code is 9 bytes wide, which leaves byte 15 unused before the account at 16.
        _recordBuffer2.WriteStringRaw(code, 6, 9)
    End Sub

    Public Function GetAccount() As Integer
        Return _recordBuffer2.ReadInt32(16)
    End Function

    Public Sub SetAccount(ByVal account As Integer)
        _recordBuffer2.WriteInt32(account, 16)
    End Sub

    Public Function GetAmount() As Decimal
        Return _recordBuffer2.ReadDecimal(20)
    End Function

    Public Sub SetAmount(ByVal amount As Decimal)
        ' The amount has the 8 bytes from 20 through 27, before the date at 28.
        _recordBuffer2.WriteDecimal(amount, 20)
    End Sub

    Public Function GetDate() As Integer
        Return _recordBuffer2.ReadInt32(28)
    End Function

    Public Sub SetDate(ByVal dateValue As Integer)
        _recordBuffer2.WriteInt32(dateValue, 28)
    End Sub

    Public Function GetDescription() As String
        Return _recordBuffer2.ReadStringRaw(32, 32)
    End Function

    Public Sub SetDescription(ByVal description As String)
        _recordBuffer2.WriteStringRaw(description, 32, 32)
    End Sub

    Public Function GetReference() As String
        Return _recordBuffer2.ReadStringRaw(64, 68)
    End Function

    Public Sub SetReference(ByVal reference As String)
        _recordBuffer2.WriteStringRaw(reference, 64, 68)
    End Sub

    Public Function Duplicate() As HeaderRecord
        ' The new record allocates its own buffer and CopyFrom fills it, so the duplicate is a
        ' separate buffer object.
        Dim thisRec As New HeaderRecord
        thisRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Return thisRec
    End Function

    Public Function GetChecksum() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
