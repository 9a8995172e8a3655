''' <summary>
''' Lays out a fixed 220-byte record over one RecordBuffer and exposes its fields as typed
''' properties. Each getter and setter reads or writes a fixed byte offset in that buffer: Int16
''' fields take two bytes, Int32 fields take four, and the string field takes 200 bytes from offset
''' 20. Bytes 18 and 19 belong to no property. BankTransactionTable hands this same buffer to its
''' base class, so property writes change the bytes the table works with.
''' </summary>
Friend NotInheritable Class BankTransactionRecord
    Inherits RecordBase
    Implements IMTABTRNRecord

    Public Sub New()
        ' The length 220 is where the last field ends: offset 20 plus 200 bytes.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121984), 220)
    End Sub

    Public Property iBankAcctNo() As Short Implements IMTABTRNRecord.iBankAcctNo
        Get
            Return Me._recordBuffer2.ReadInt16(0)
        End Get
        Set(ByVal value As Short)
            Me._recordBuffer2.WriteInt16(value, 0)
        End Set
    End Property

    Public Property iBatchLine() As Short Implements IMTABTRNRecord.iBatchLine
        Get
            Return Me._recordBuffer2.ReadInt16(2)
        End Get
        Set(ByVal value As Short)
            Me._recordBuffer2.WriteInt16(value, 2)
        End Set
    End Property

    Public Property lBatch() As Integer Implements IMTABTRNRecord.lBatch
        Get
            Return Me._recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property

    Public Property dStmtDate() As Integer Implements IMTABTRNRecord.dStmtDate
        Get
            Return Me._recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 8)
        End Set
    End Property

    Public Property lBankID() As Integer Implements IMTABTRNRecord.lBankID
        Get
            Return Me._recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 12)
        End Set
    End Property

    Public Property iSequence() As Short Implements IMTABTRNRecord.iSequence
        Get
            Return Me._recordBuffer2.ReadInt16(16)
        End Get
        Set(ByVal value As Short)
            Me._recordBuffer2.WriteInt16(value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Covers bytes 20 to 219, the whole tail of the buffer, and uses the raw string methods with
    ''' that fixed width.
    ''' </summary>
    Public Property sUnused() As String Implements IMTABTRNRecord.sUnused
        Get
            Return Me._recordBuffer2.ReadStringRaw(20, 200)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 20, 200)
        End Set
    End Property

    Public Function Clone() As IMTABTRNRecord Implements IMTABTRNRecord.Clone
        ' The new record builds its own buffer in its constructor and then copies this one's
        ' contents in, so later setters on either object write to separate buffers.
        Dim record As New BankTransactionRecord
        record._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return record
    End Function

    Public Function GetLength() As Integer
        ' The result comes only from ComputeChecksum on the record buffer; no field or constant is
        ' read here.
        Return Me._recordBuffer2.ComputeChecksum()
    End Function

End Class
