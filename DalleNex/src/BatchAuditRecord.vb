''' <summary>
''' Fixed 245-byte batch audit record. Each property reads and writes its own byte range, so moving
''' an offset makes a property read another field's bytes.
''' </summary>
Friend NotInheritable Class BatchAuditRecord
    Inherits RecordBase
    Implements IMTABAUDRecord

    ''' <summary>
    ''' Properties keep no fields of their own. Each get and set goes through the buffer created
    ''' here, so anything that holds _recordBuffer2 sees a property write at once, and a raw byte
    ''' change shows up in the matching property.
    ''' </summary>
    Public Sub New()
        ' 245 is the end of the last field: sUnused starts at 101 and is 144 bytes long.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122052), 245)
    End Sub

    Public Property dLastStmtDate() As Integer Implements IMTABAUDRecord.dLastStmtDate
        Get
            ' dLastStmtDate comes first in the record, but it is only the third part of key 1 in
            ' BatchAuditTable. Key order and record order differ.
            Return Me._recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            ' Writes bytes 0-3. lBatchNo at 4 and dBatchDate at 8 follow with no padding, so the
            ' three leading integers fill bytes 0-11.
            Me._recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    Public Property lBatchNo() As Integer Implements IMTABAUDRecord.lBatchNo
        Get
            Return Me._recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements IMTABAUDRecord.dBatchDate
        Get
            Return Me._recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 8)
        End Set
    End Property

    ''' <summary>
    ''' The string fields from byte 12 run back to back: sLedger 2, sType 1, sSubType 1, sCode 10,
    ''' sInvNum 8, sReconRef 6 and sDesc 32. Worked through, 12+2+1+1+10+8+6+32 = 72, which is where
    ''' Amount begins.
    ''' </summary>
    Public Property sLedger() As String Implements IMTABAUDRecord.sLedger
        Get
            Return Me._recordBuffer2.ReadStringRaw(12, 2)
        End Get
        Set(ByVal value As String)
            ' The getter and setter must pass the same offset and width. If they differ, a value
            ' written here would be read back mixed with the bytes of sType at 14.
            Me._recordBuffer2.WriteStringRaw(value, 12, 2)
        End Set
    End Property

    Public Property sType() As String Implements IMTABAUDRecord.sType
        Get
            Return Me._recordBuffer2.ReadStringRaw(14, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 14, 1)
        End Set
    End Property

    Public Property sSubType() As String Implements IMTABAUDRecord.sSubType
        Get
            Return Me._recordBuffer2.ReadStringRaw(15, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 15, 1)
        End Set
    End Property

    ''' <summary>
    ''' sCode covers bytes 16-25. Its 10-byte width is why sInvNum starts at 26.
    ''' </summary>
    Public Property sCode() As String Implements IMTABAUDRecord.sCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(16, 10)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 16, 10)
        End Set
    End Property

    Public Property sInvNum() As String Implements IMTABAUDRecord.sInvNum
        Get
            Return Me._recordBuffer2.ReadStringRaw(26, 8)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 26, 8)
        End Set
    End Property

    Public Property sReconRef() As String Implements IMTABAUDRecord.sReconRef
        Get
            ' sReconRef is 6 bytes, the same width ReconRefTable uses for its key.
            Return Me._recordBuffer2.ReadStringRaw(34, 6)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 34, 6)
        End Set
    End Property

    Public Property sDesc() As String Implements IMTABAUDRecord.sDesc
        Get
            Return Me._recordBuffer2.ReadStringRaw(40, 32)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 40, 32)
        End Set
    End Property

    Public Property Amount() As Decimal Implements IMTABAUDRecord.Amount
        Get
            ' Amount occupies bytes 72-79, since dStmtDate starts at 80.
            Return Me._recordBuffer2.ReadDecimal(72)
        End Get
        Set(ByVal value As Decimal)
            Me._recordBuffer2.WriteDecimal(value, 72)
        End Set
    End Property

    Public Property dStmtDate() As Integer Implements IMTABAUDRecord.dStmtDate
        Get
            Return Me._recordBuffer2.ReadInt32(80)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 80)
        End Set
    End Property

    ''' <summary>
    ''' lNLAcct covers bytes 84-87, straight after dStmtDate at 80-83. sNLDept follows at 88.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTABAUDRecord.lNLAcct
        Get
            Return Me._recordBuffer2.ReadInt32(84)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 84)
        End Set
    End Property

    Public Property sNLDept() As String Implements IMTABAUDRecord.sNLDept
        Get
            ' sNLDept covers bytes 88-90. Byte 91 belongs to no property, and User starts at 92.
            Return Me._recordBuffer2.ReadStringRaw(88, 3)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 88, 3)
        End Set
    End Property

    Public Property User() As String Implements IMTABAUDRecord.User
        Get
            Return Me._recordBuffer2.ReadStringRaw(92, 3)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 92, 3)
        End Set
    End Property

    ''' <summary>
    ''' sDeleted is the single byte 95, between User at 92-94 and dUnRecDate at 96-99.
    ''' </summary>
    Public Property sDeleted() As String Implements IMTABAUDRecord.sDeleted
        Get
            Return Me._recordBuffer2.ReadStringRaw(95, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 95, 1)
        End Set
    End Property

    ''' <summary>
    ''' dUnRecDate covers bytes 96-99. The 1-byte sUnReconciled follows at 100, so sUnused can start
    ''' at 101.
    ''' </summary>
    Public Property dUnRecDate() As Integer Implements IMTABAUDRecord.dUnRecDate
        Get
            Return Me._recordBuffer2.ReadInt32(96)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 96)
        End Set
    End Property

    Public Property sUnReconciled() As String Implements IMTABAUDRecord.sUnReconciled
        Get
            Return Me._recordBuffer2.ReadStringRaw(100, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 100, 1)
        End Set
    End Property

    ''' <summary>
    ''' sUnused runs from 101 to the end of the buffer, 101 + 144 = 245. Adding a field means taking
    ''' bytes from here or changing the size in New.
    ''' </summary>
    Public Property sUnused() As String Implements IMTABAUDRecord.sUnused
        Get
            Return Me._recordBuffer2.ReadStringRaw(101, 144)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 101, 144)
        End Set
    End Property

    ''' <summary>
    ''' The copy is returned as IMTABAUDRecord, so a caller that needs BatchAuditRecord members must
    ''' cast it. Writing to the clone leaves this record unchanged.
    ''' </summary>
    Public Function Clone() As IMTABAUDRecord Implements IMTABAUDRecord.Clone
        Dim record As New BatchAuditRecord
        ' The clone gets its own buffer from New, filled from this one.
        record._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return record
    End Function

    Public Function GetLength() As Integer
        ' Returns the buffer's ComputeChecksum result. The record length is fixed at 245 in New.
        Return Me._recordBuffer2.ComputeChecksum()
    End Function

End Class
