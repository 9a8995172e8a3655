''' <summary>
''' Lays typed properties over a 52-byte buffer: an account integer, a three-character department, a
''' 27-character description and two decimal amounts. Getters and setters go straight to
''' _recordBuffer2, so the buffer is the only storage, and Clone copies it into a new instance.
''' </summary>
Friend NotInheritable Class ChartOfAccountsRecord
    Inherits RecordBase

    Implements IMTWCOARecord

    Public Sub New()
        ' 52 is the credit amount's offset 44 plus 8, which is also the step between the two
        ' decimal offsets.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113047), 52)
    End Sub
    Public Property lNLAcct() As Integer Implements IMTWCOARecord.lNLAcct
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    ''' <summary>
    ''' Department takes bytes 4 to 6; byte 7 belongs to no property, so sDesc starts at 8.
    ''' </summary>
    Public Property sNLDept() As String Implements IMTWCOARecord.sNLDept
        Get
            Return _recordBuffer2.ReadStringRaw(4, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 3)
        End Set
    End Property
    ''' <summary>
    ''' Description takes bytes 8 to 34; byte 35 is unmapped before cDrAmt at 36.
    ''' </summary>
    Public Property sDesc() As String Implements IMTWCOARecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(8, 27)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 27)
        End Set
    End Property
    Public Property cDrAmt() As [Decimal] Implements IMTWCOARecord.cDrAmt
        Get
            Return _recordBuffer2.ReadDecimal(36)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 36)
        End Set
    End Property
    Public Property cCrAmt() As [Decimal] Implements IMTWCOARecord.cCrAmt
        Get
            Return _recordBuffer2.ReadDecimal(44)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 44)
        End Set
    End Property
    Public Function Clone() As IMTWCOARecord Implements IMTWCOARecord.Clone
        Dim copy As New ChartOfAccountsRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
