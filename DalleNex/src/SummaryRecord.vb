''' <summary>
''' Stores one summary entry in a 128-byte buffer, with Get and Set pairs at fixed offsets.
''' SummaryTable2 builds its key from GetKey, so the Int32 at offset 0 is what the table indexes on.
''' Duplicate copies the buffer into a new record.
''' </summary>
Friend NotInheritable Class SummaryRecord
    Inherits RecordBase

    ''' <summary>Creates and initialises Buffer used to store the summary record data in bytes.</summary>
    Public Sub New()
        ' Layout is key 0–3, subkey 4–7, base amount 8–15, tax 16–23, flags 24–27, currency code
        ' 28–30 and notes 31–127, which ends exactly at 128.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125644), 128)
    End Sub

    Public Function GetKey() As Integer
        Return _recordBuffer2.ReadInt32(0)
    End Function

    Public Sub SetKey(ByVal keyValue As Integer)
        _recordBuffer2.WriteInt32(keyValue, 0)
    End Sub

    Public Function GetSubKey() As Integer
        Return _recordBuffer2.ReadInt32(4)
    End Function

    Public Sub SetSubKey(ByVal subKey As Integer)
        _recordBuffer2.WriteInt32(subKey, 4)
    End Sub

    Public Function GetBaseAmount() As Decimal
        Return _recordBuffer2.ReadDecimal(8)
    End Function

    Public Sub SetBaseAmount(ByVal amount As Decimal)
        _recordBuffer2.WriteDecimal(amount, 8)
    End Sub

    Public Function GetTaxAmount() As Decimal
        Return _recordBuffer2.ReadDecimal(16)
    End Function

    Public Sub SetTaxAmount(ByVal amount As Decimal)
        _recordBuffer2.WriteDecimal(amount, 16)
    End Sub

    Public Function GetFlags() As Integer
        Return _recordBuffer2.ReadInt32(24)
    End Function

    Public Sub SetFlags(ByVal flags As Integer)
        _recordBuffer2.WriteInt32(flags, 24)
    End Sub

    Public Function GetCurrencyCode() As String
        Return _recordBuffer2.ReadStringRaw(28, 3)
    End Function

    Public Sub SetCurrencyCode(ByVal currencyCode As String)
        _recordBuffer2.WriteStringRaw(currencyCode, 28, 3)
    End Sub

    Public Function GetNotes() As String
        ' The notes get the 97 bytes that remain after the currency code, which is 128 minus 31.
        Return _recordBuffer2.ReadStringRaw(31, 97)
    End Function

    Public Sub SetNotes(ByVal notes As String)
        _recordBuffer2.WriteStringRaw(notes, 31, 97)
    End Sub

    Public Function Duplicate() As SummaryRecord
        ' The new record allocates its own buffer and CopyFrom fills it, so the two records hold
        ' separate buffer objects.
        Dim thisRec As New SummaryRecord
        thisRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Return thisRec
    End Function

    Public Function GetChecksum() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
