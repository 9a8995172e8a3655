''' <summary>
''' Fixed 2048-byte submission record. The named fields end at byte 75, where sCorrelationID covers
''' 44-75. Bytes 76-2047 have no property.
''' </summary>
Friend NotInheritable Class CisSubmissionRecord
    Inherits RecordBase
    Implements IMTACISSSRecord

    ''' <summary>
    ''' Every property below reads and writes this one buffer. It is allocated at the full 2048
    ''' bytes even though the named fields stop at byte 75.
    ''' </summary>
    Public Sub New()
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122496), 2048)
    End Sub

    ''' <summary>
    ''' lUniqueID covers bytes 0-3, and dSubmissionDate follows at 4-7.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTACISSSRecord.lUniqueID
        Get
            Return Me._recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' dSubmissionDate takes bytes 4-7. The two Short fields start at 8.
    ''' </summary>
    Public Property dSubmissionDate() As Integer Implements IMTACISSSRecord.dSubmissionDate
        Get
            Return Me._recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property

    Public Property iTaxYear() As Short Implements IMTACISSSRecord.iTaxYear
        Get
            ' iTaxYear and iTaxMonth are 2-byte values at 8 and 10, in the same order as key 1 in
            ' CisSubmissionTable.
            Return Me._recordBuffer2.ReadInt16(8)
        End Get
        Set(ByVal value As Short)
            Me._recordBuffer2.WriteInt16(value, 8)
        End Set
    End Property

    Public Property iTaxMonth() As Short Implements IMTACISSSRecord.iTaxMonth
        Get
            Return Me._recordBuffer2.ReadInt16(10)
        End Get
        Set(ByVal value As Short)
            Me._recordBuffer2.WriteInt16(value, 10)
        End Set
    End Property

    ''' <summary>
    ''' lSubcontractorCount covers bytes 12-15. It comes straight after the two 2-byte tax fields (8
    ''' + 2 + 2 = 12) and just before cTotal at 16.
    ''' </summary>
    Public Property lSubcontractorCount() As Integer Implements IMTACISSSRecord.lSubcontractorCount
        Get
            Return Me._recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal value As Integer)
            Me._recordBuffer2.WriteInt32(value, 12)
        End Set
    End Property

    Public Property cTotal() As Decimal Implements IMTACISSSRecord.cTotal
        Get
            ' cTotal, cWithheld and cPaid take 8 bytes each at 16, 24 and 32. sUser follows at 40.
            Return Me._recordBuffer2.ReadDecimal(16)
        End Get
        Set(ByVal value As Decimal)
            Me._recordBuffer2.WriteDecimal(value, 16)
        End Set
    End Property

    Public Property cWithheld() As Decimal Implements IMTACISSSRecord.cWithheld
        Get
            Return Me._recordBuffer2.ReadDecimal(24)
        End Get
        Set(ByVal value As Decimal)
            Me._recordBuffer2.WriteDecimal(value, 24)
        End Set
    End Property

    Public Property cPaid() As Decimal Implements IMTACISSSRecord.cPaid
        Get
            Return Me._recordBuffer2.ReadDecimal(32)
        End Get
        Set(ByVal value As Decimal)
            Me._recordBuffer2.WriteDecimal(value, 32)
        End Set
    End Property

    ''' <summary>
    ''' sUser covers bytes 40-42. The 1-byte sStatus at 43 and the 32-byte sCorrelationID at 44
    ''' follow, which gives 40 + 3 + 1 + 32 = 76, the first byte with no property.
    ''' </summary>
    Public Property sUser() As String Implements IMTACISSSRecord.sUser
        Get
            Return Me._recordBuffer2.ReadStringRaw(40, 3)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 40, 3)
        End Set
    End Property

    Public Property sStatus() As String Implements IMTACISSSRecord.sStatus
        Get
            Return Me._recordBuffer2.ReadStringRaw(43, 1)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 43, 1)
        End Set
    End Property

    ''' <summary>
    ''' The getter and setter must keep offset 44 and width 32 in step. A mismatch would read or
    ''' write bytes outside this field.
    ''' </summary>
    Public Property sCorrelationID() As String Implements IMTACISSSRecord.sCorrelationID
        Get
            Return Me._recordBuffer2.ReadStringRaw(44, 32)
        End Get
        Set(ByVal value As String)
            Me._recordBuffer2.WriteStringRaw(value, 44, 32)
        End Set
    End Property

    ''' <summary>
    ''' The clone is typed as IMTACISSSRecord. It starts as a byte copy of this record, and later
    ''' writes to either one do not affect the other.
    ''' </summary>
    Public Function Clone() As IMTACISSSRecord Implements IMTACISSSRecord.Clone
        Dim record As New CisSubmissionRecord
        ' The clone gets its own buffer from New, filled from this one.
        record._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return record
    End Function

    Public Function GetLength() As Integer
        ' Returns the buffer's ComputeChecksum result. The record length is fixed at 2048 in New.
        Return Me._recordBuffer2.ComputeChecksum()
    End Function

End Class
