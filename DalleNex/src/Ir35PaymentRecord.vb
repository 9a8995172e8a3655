' Lays out one 80-byte IR35 payment row in a RecordBuffer and exposes its fields through the
' IMTAIR35PRecord interface. Every access goes straight to the buffer. Each Int32 and Decimal
' starts on a multiple of 4, which leaves padding: bytes 1–3 after the one-character sCurrent, and
' 22–23 after the Int16 iPmtAllocLine. The mapped fields end at byte 48, and no property reads or
' writes bytes 48–79.
Option Strict Off
Option Explicit On

Friend NotInheritable Class Ir35PaymentRecord
    Inherits RecordBase
    Implements DalleNex.IMTAIR35PRecord

    Public Sub New()

        MyBase.New()
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120544), 80)
    End Sub

    Public Property sCurrent() As String Implements DalleNex.IMTAIR35PRecord.sCurrent
        Get
            Return Me._recordBuffer2.ReadStringRaw(0, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 0, 1)
        End Set
    End Property

    ''' <summary>
    ''' The numeric fields run lTaxYear 4–7, iPeriod 8–9, sType 10–11, dDate 12–15, lPmtBatch 16–19
    ''' and iPmtAllocLine 20–21.
    ''' </summary>
    Public Property lTaxYear() As Integer Implements DalleNex.IMTAIR35PRecord.lTaxYear
        Get
            Return Me._recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property

    Public Property iPeriod() As Short Implements DalleNex.IMTAIR35PRecord.iPeriod
        Get
            Return Me._recordBuffer2.ReadInt16(8)
        End Get
        Set(ByVal Value As Short)
            Call Me._recordBuffer2.WriteInt16(Value, 8)
        End Set
    End Property

    Public Property sType() As String Implements DalleNex.IMTAIR35PRecord.sType
        Get
            Return Me._recordBuffer2.ReadStringRaw(10, 2)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 10, 2)
        End Set
    End Property

    ''' <summary>
    ''' The date is an Int32 value, not a DateTime.
    ''' </summary>
    Public Property dDate() As Integer Implements DalleNex.IMTAIR35PRecord.dDate
        Get
            Return Me._recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property

    Public Property lPmtBatch() As Integer Implements DalleNex.IMTAIR35PRecord.lPmtBatch
        Get
            Return Me._recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property

    Public Property iPmtAllocLine() As Short Implements DalleNex.IMTAIR35PRecord.iPmtAllocLine
        Get
            Return Me._recordBuffer2.ReadInt16(20)
        End Get
        Set(ByVal Value As Short)
            Call Me._recordBuffer2.WriteInt16(Value, 20)
        End Set
    End Property

    ''' <summary>
    ''' lTrxBatch sits at 24–27 after the padding, and lSubmitYear follows at 28–31.
    ''' </summary>
    Public Property lTrxBatch() As Integer Implements DalleNex.IMTAIR35PRecord.lTrxBatch
        Get
            Return Me._recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 24)
        End Set
    End Property

    Public Property lSubmitYear() As Integer Implements DalleNex.IMTAIR35PRecord.lSubmitYear
        Get
            Return Me._recordBuffer2.ReadInt32(28)
        End Get
        Set(ByVal Value As Integer)
            Call Me._recordBuffer2.WriteInt32(Value, 28)
        End Set
    End Property

    ''' <summary>
    ''' Decimals take 8 bytes here: cPmtAmt covers 32–39 and cDiscAmt starts right after, at 40–47.
    ''' </summary>
    Public Property cPmtAmt() As Decimal Implements DalleNex.IMTAIR35PRecord.cPmtAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(32)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 32)
        End Set
    End Property

    Public Property cDiscAmt() As Decimal Implements DalleNex.IMTAIR35PRecord.cDiscAmt
        Get
            Return Me._recordBuffer2.ReadDecimal(40)
        End Get
        Set(ByVal Value As Decimal)
            Call Me._recordBuffer2.WriteDecimal(Value, 40)
        End Set
    End Property

    ''' <summary>
    ''' The copy gets its own RecordBuffer, filled by CopyFrom, so setters on the clone act on a
    ''' different buffer object than this record's.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAIR35PRecord Implements DalleNex.IMTAIR35PRecord.Clone

        Dim Cloned As New Ir35PaymentRecord
        Call Cloned._recordBuffer2.CopyFrom(Me._recordBuffer2)

        Return Cloned

    End Function

    Public Function GetLength() As Integer

        Return Me._recordBuffer2.ComputeChecksum()

    End Function

End Class
