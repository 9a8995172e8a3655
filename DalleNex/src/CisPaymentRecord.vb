''' <summary>
''' Exposes one payment row as typed properties over a 380-byte buffer: dates, batch and name
''' identifiers, short fixed-width codes, allocated decimal amounts and a single-precision rate.
''' Each accessor reads or writes _recordBuffer2 at a fixed offset, so setting a property changes
''' the buffer directly and there is no separate field storage. The mapped fields end at byte 148,
''' and bytes 149 to 379 are held in the buffer but read by no property here. Clone creates a fresh
''' instance and fills its buffer from this one.
''' </summary>
Friend NotInheritable Class CisPaymentRecord
    Inherits RecordBase

    Implements IMTACISTXRecord

    Public Sub New()
        ' The buffer length 380 exceeds the mapped span of 149 bytes (offset 148 plus one), so
        ' writing through these properties never touches the tail.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122720), 380)
    End Sub
    Public Property dRetDate() As Integer Implements IMTACISTXRecord.dRetDate
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property lNamID() As Integer Implements IMTACISTXRecord.lNamID
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    ''' <summary>
    ''' One-character flag at byte 8; bytes 9 to 11 are unused, so dPmtDate sits at 12.
    ''' </summary>
    Public Property sChqPrinted() As String Implements IMTACISTXRecord.sChqPrinted
        Get
            Return _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 1)
        End Set
    End Property
    ''' <summary>
    ''' dPmtDate and lPmtBatch fill bytes 12 to 19, just before the text block that starts at 20.
    ''' </summary>
    Public Property dPmtDate() As Integer Implements IMTACISTXRecord.dPmtDate
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property
    Public Property lPmtBatch() As Integer Implements IMTACISTXRecord.lPmtBatch
        Get
            Return _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property
    ''' <summary>
    ''' Ten-character code in bytes 20 to 29; the text fields after it pack with no gaps: status at
    ''' 30, reference at 31 to 43, return reference at 44 to 53.
    ''' </summary>
    Public Property sCode() As String Implements IMTACISTXRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(20, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 10)
        End Set
    End Property
    Public Property sVerificationStatus() As String Implements IMTACISTXRecord.sVerificationStatus
        Get
            Return _recordBuffer2.ReadStringRaw(30, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 30, 1)
        End Set
    End Property
    Public Property sVerificationRef() As String Implements IMTACISTXRecord.sVerificationRef
        Get
            Return _recordBuffer2.ReadStringRaw(31, 13)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 31, 13)
        End Set
    End Property
    Public Property sReturnRef() As String Implements IMTACISTXRecord.sReturnRef
        Get
            Return _recordBuffer2.ReadStringRaw(44, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 44, 10)
        End Set
    End Property
    ''' <summary>
    ''' sType, sYEN and sCountry sit back to back at 54, 55 and 56 to 58, so widening any of them
    ''' means moving every later offset by hand.
    ''' </summary>
    Public Property sType() As String Implements IMTACISTXRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(54, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 54, 1)
        End Set
    End Property
    Public Property sYEN() As String Implements IMTACISTXRecord.sYEN
        Get
            Return _recordBuffer2.ReadStringRaw(55, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 55, 1)
        End Set
    End Property
    Public Property sCountry() As String Implements IMTACISTXRecord.sCountry
        Get
            Return _recordBuffer2.ReadStringRaw(56, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 56, 3)
        End Set
    End Property
    ''' <summary>
    ''' UTR takes bytes 59 to 68 and sChgWho takes 69 to 71, so dChgDate begins on the 4-byte
    ''' boundary at 72.
    ''' </summary>
    Public Property sUTR() As String Implements IMTACISTXRecord.sUTR
        Get
            Return _recordBuffer2.ReadStringRaw(59, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 59, 10)
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTACISTXRecord.sChgWho
        Get
            Return _recordBuffer2.ReadStringRaw(69, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 69, 3)
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTACISTXRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(72)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 72)
        End Set
    End Property
    ''' <summary>
    ''' This is the last integer field, at bytes 76 to 79, immediately before the first decimal
    ''' amount at 80.
    ''' </summary>
    Public Property lCISTreatment() As Integer Implements IMTACISTXRecord.lCISTreatment
        Get
            Return _recordBuffer2.ReadInt32(76)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 76)
        End Set
    End Property
    ''' <summary>
    ''' The four allocation amounts at 80, 88, 96 and 104 step by 8, which is the width each decimal
    ''' takes in this layout.
    ''' </summary>
    Public Property cGrossPmtAllocAmt() As [Decimal] Implements IMTACISTXRecord.cGrossPmtAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(80)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 80)
        End Set
    End Property
    Public Property cVATAllocAmt() As [Decimal] Implements IMTACISTXRecord.cVATAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(88)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 88)
        End Set
    End Property
    Public Property cCISOtherNonTaxableAllocAmt() As [Decimal] Implements IMTACISTXRecord.cCISOtherNonTaxableAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(96)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 96)
        End Set
    End Property
    Public Property cCISOtherTaxableAllocAmt() As [Decimal] Implements IMTACISTXRecord.cCISOtherTaxableAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(104)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 104)
        End Set
    End Property
    ''' <summary>
    ''' The single-precision rate takes bytes 112 to 115, so the next decimal, cCISAmt, starts at
    ''' 116 rather than on a multiple of 8.
    ''' </summary>
    Public Property sngCISRate() As [Single] Implements IMTACISTXRecord.sngCISRate
        Get
            Return _recordBuffer2.ReadSingle(112)
        End Get
        Set(ByVal Value As [Single])
            _recordBuffer2.WriteSingle(Value, 112)
        End Set
    End Property
    Public Property cCISAmt() As [Decimal] Implements IMTACISTXRecord.cCISAmt
        Get
            Return _recordBuffer2.ReadDecimal(116)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 116)
        End Set
    End Property
    ''' <summary>
    ''' cDiscAmt and the labour and materials amounts continue the 8-byte step from 116, at 124, 132
    ''' and 140, and end at byte 147.
    ''' </summary>
    Public Property cDiscAmt() As [Decimal] Implements IMTACISTXRecord.cDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(124)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 124)
        End Set
    End Property
    Public Property cCISLabourAllocAmt() As [Decimal] Implements IMTACISTXRecord.cCISLabourAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(132)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 132)
        End Set
    End Property
    Public Property cCISMaterialsAllocAmt() As [Decimal] Implements IMTACISTXRecord.cCISMaterialsAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(140)
        End Get
        Set(ByVal Value As [Decimal])
            _recordBuffer2.WriteDecimal(Value, 140)
        End Set
    End Property
    ''' <summary>
    ''' This is the last mapped byte; any field added after it must start at 149 or later and stay
    ''' within the 380-byte buffer.
    ''' </summary>
    Public Property sPayMethod() As String Implements IMTACISTXRecord.sPayMethod
        Get
            Return _recordBuffer2.ReadStringRaw(148, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 148, 1)
        End Set
    End Property
    ''' <summary>
    ''' The copy's constructor allocates its own 380-byte buffer, which CopyFrom then fills, so
    ''' edits to the clone go to a different buffer from this record's.
    ''' </summary>
    Public Function Clone() As IMTACISTXRecord Implements IMTACISTXRecord.Clone
        Dim copy As New CisPaymentRecord
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function
    Public Function RecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
