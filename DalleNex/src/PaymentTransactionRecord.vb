''' <summary>
''' Gives typed access to a 138-byte payment transaction record held in one RecordBuffer. Each
''' property reads or writes its field at a fixed byte offset and width, so only those offsets, not
''' the order of properties in the code, define the layout. PaymentTransactionFile binds its table
''' input and output to this buffer and builds its three keys from lNLAcct, lBatch, iLine and
''' lAllocto. Clone builds a second record with its own buffer, loaded from this one.
''' </summary>
Friend NotInheritable Class PaymentTransactionRecord
    Inherits RecordBase
    Implements IMTAPMTRecord

    Public Sub New()
        ' 138 bytes reaches past the highest mapped field, cCISMaterials at 128-135. Bytes 13-15,
        ' 31 and 136-137 are not mapped by any property here.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126736), 138)
    End Sub

    Public Property sCode() As String Implements IMTAPMTRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal value As String)
            ' Ten-byte fixed-width text at 0-9; sNLDept follows directly at 10-12.
            _recordBuffer2.WriteStringRaw(value, 0, 10)
        End Set
    End Property

    Public Property sNLDept() As String Implements IMTAPMTRecord.sNLDept
        Get
            Return _recordBuffer2.ReadStringRaw(10, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 10, 3)
        End Set
    End Property

    Public Property dDate() As Integer Implements IMTAPMTRecord.dDate
        Get
            ' Plain Int32 at 16-19, returned without any date conversion.
            Return _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 16)
        End Set
    End Property

    ''' <summary>
    ''' lNLAcct (20-23), lBatch (24-27) and iLine (28-29) sit next to each other in the same order
    ''' as the 10-byte index-0 key that PaymentTransactionFile.SetCurrentKey builds from them.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTAPMTRecord.lNLAcct
        Get
            Return _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 20)
        End Set
    End Property

    ''' <summary>
    ''' lBatch on its own also supplies the 4-byte index-1 key.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTAPMTRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 24)
        End Set
    End Property

    Public Property iLine() As Short Implements IMTAPMTRecord.iLine
        Get
            Return _recordBuffer2.ReadInt16(28)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 28)
        End Set
    End Property

    ''' <summary>
    ''' One-byte text at 30. Byte 31 is skipped, so cPRBal starts at 32.
    ''' </summary>
    Public Property sType() As String Implements IMTAPMTRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(30, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 30, 1)
        End Set
    End Property

    ''' <summary>
    ''' Each Decimal field here gets an 8-byte slot: 32-39 for this one, then 52, 60, 68, 80 and 96
    ''' through 128 in steps of 8.
    ''' </summary>
    Public Property cPRBal() As Decimal Implements IMTAPMTRecord.cPRBal
        Get
            Return _recordBuffer2.ReadDecimal(32)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 32)
        End Set
    End Property

    ''' <summary>
    ''' SetCurrentAllocToKey reads this to build the 4-byte index-2 key.
    ''' </summary>
    Public Property lAllocto() As Integer Implements IMTAPMTRecord.lAllocto
        Get
            Return _recordBuffer2.ReadInt32(40)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 40)
        End Set
    End Property

    ''' <summary>
    ''' Eight-byte fixed-width text at 44-51, followed directly by cAllocAmt at 52.
    ''' </summary>
    Public Property sInvNum() As String Implements IMTAPMTRecord.sInvNum
        Get
            Return _recordBuffer2.ReadStringRaw(44, 8)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 44, 8)
        End Set
    End Property

    Public Property cAllocAmt() As Decimal Implements IMTAPMTRecord.cAllocAmt
        Get
            Return _recordBuffer2.ReadDecimal(52)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 52)
        End Set
    End Property

    Public Property cDiscAmt() As Decimal Implements IMTAPMTRecord.cDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(60)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 60)
        End Set
    End Property

    Public Property cVATContent() As Decimal Implements IMTAPMTRecord.cVATContent
        Get
            Return _recordBuffer2.ReadDecimal(68)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 68)
        End Set
    End Property

    ''' <summary>
    ''' The only Single field, 4 bytes at 76-79, which is why cIRBal starts at 80 rather than 84.
    ''' </summary>
    Public Property sngVATAppPerc() As Single Implements IMTAPMTRecord.sngVATAppPerc
        Get
            Return _recordBuffer2.ReadSingle(76)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 76)
        End Set
    End Property

    Public Property cIRBal() As Decimal Implements IMTAPMTRecord.cIRBal
        Get
            Return _recordBuffer2.ReadDecimal(80)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 80)
        End Set
    End Property

    Public Property lDaysToPay() As Integer Implements IMTAPMTRecord.lDaysToPay
        Get
            ' Int32 at 88-91; this code applies no range check, so any Integer is stored.
            Return _recordBuffer2.ReadInt32(88)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 88)
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IMTAPMTRecord.dInvDate
        Get
            ' Int32 at 92-95; like dDate it passes through unconverted, so callers supply and
            ' receive the raw value.
            Return _recordBuffer2.ReadInt32(92)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 92)
        End Set
    End Property

    ''' <summary>
    ''' Five 8-byte Decimal slots run back to back from 96 to 135 and end the mapped area.
    ''' </summary>
    Public Property cCISDeduction() As Decimal Implements IMTAPMTRecord.cCISDeduction
        Get
            Return _recordBuffer2.ReadDecimal(96)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 96)
        End Set
    End Property

    Public Property cCISOtherTaxable() As Decimal Implements IMTAPMTRecord.cCISOtherTaxable
        Get
            Return _recordBuffer2.ReadDecimal(104)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 104)
        End Set
    End Property

    Public Property cCISOtherNonTaxable() As Decimal Implements IMTAPMTRecord.cCISOtherNonTaxable
        Get
            Return _recordBuffer2.ReadDecimal(112)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 112)
        End Set
    End Property

    Public Property cCISLabour() As Decimal Implements IMTAPMTRecord.cCISLabour
        Get
            Return _recordBuffer2.ReadDecimal(120)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 120)
        End Set
    End Property

    Public Property cCISMaterials() As Decimal Implements IMTAPMTRecord.cCISMaterials
        Get
            Return _recordBuffer2.ReadDecimal(128)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 128)
        End Set
    End Property

    ''' <summary>
    ''' Creates a new record, which builds its own 138-byte buffer, loads it from this record's
    ''' buffer through CopyFrom, and returns it as IMTAPMTRecord.
    ''' </summary>
    Public Function Clone() As IMTAPMTRecord Implements IMTAPMTRecord.Clone
        Dim pCopy As New PaymentTransactionRecord
        pCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = pCopy
    End Function

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
