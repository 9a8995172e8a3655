' Maps one 152-byte financial statement calculation row onto fixed offsets of a RecordBuffer and
' exposes each field through the IMTAFNSCRRecord interface. Every getter reads straight from the
' buffer and every setter writes straight into it, so the buffer is the record's only state. A
' table holding this same buffer therefore sees each change at once. String fields are fixed-width
' raw text and the two numeric fields are Int16.
Option Strict Off
Option Explicit On

Friend NotInheritable Class FinStmtCalcRecord
    Inherits RecordBase
    Implements DalleNex.IMTAFNSCRRecord

    Public Sub New()

        MyBase.New()
        ' The mapped fields stop at byte 103, so bytes 103–151 are touched by no property. Bytes
        ' 100–101, between sDesc and sAccFilter, are also not mapped.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120220), 152)

    End Sub

    ''' <summary>
    ''' sName occupies bytes 0–9 and iLine 10–11. The table's name-and-line key places iLine at 12
    ''' instead, so that key is not a straight byte copy of the record's start.
    ''' </summary>
    Public Property sName() As String Implements DalleNex.IMTAFNSCRRecord.sName
        Get
            Return Me._recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property

    Public Property iLine() As Short Implements DalleNex.IMTAFNSCRRecord.iLine
        Get
            Return Me._recordBuffer2.ReadInt16(10)
        End Get
        Set(ByVal Value As Short)
            Call Me._recordBuffer2.WriteInt16(Value, 10)
        End Set
    End Property

    ''' <summary>
    ''' sOp, sVarName, sPrtDet and sPrtCurr follow back to back at 12–13, 14–23, 24 and 25.
    ''' </summary>
    Public Property sOp() As String Implements DalleNex.IMTAFNSCRRecord.sOp
        Get
            Return Me._recordBuffer2.ReadStringRaw(12, 2)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 12, 2)
        End Set
    End Property

    Public Property sVarName() As String Implements DalleNex.IMTAFNSCRRecord.sVarName
        Get
            Return Me._recordBuffer2.ReadStringRaw(14, 10)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 14, 10)
        End Set
    End Property

    Public Property sPrtDet() As String Implements DalleNex.IMTAFNSCRRecord.sPrtDet
        Get
            Return Me._recordBuffer2.ReadStringRaw(24, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 24, 1)
        End Set
    End Property

    Public Property sPrtCurr() As String Implements DalleNex.IMTAFNSCRRecord.sPrtCurr
        Get
            Return Me._recordBuffer2.ReadStringRaw(25, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 25, 1)
        End Set
    End Property

    ''' <summary>
    ''' This Int16 fills 26–27, so the next field starts at 28.
    ''' </summary>
    Public Property iLoc() As Short Implements DalleNex.IMTAFNSCRRecord.iLoc
        Get
            Return Me._recordBuffer2.ReadInt16(26)
        End Get
        Set(ByVal Value As Short)
            Call Me._recordBuffer2.WriteInt16(Value, 26)
        End Set
    End Property

    ''' <summary>
    ''' The rest of the row runs sOp1 28–37, sOp2 38–47, sCalcOp 48, sPercentBase 49–58, sDC 59 and
    ''' sDesc 60–99.
    ''' </summary>
    Public Property sOp1() As String Implements DalleNex.IMTAFNSCRRecord.sOp1
        Get
            Return Me._recordBuffer2.ReadStringRaw(28, 10)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 28, 10)
        End Set
    End Property

    Public Property sOp2() As String Implements DalleNex.IMTAFNSCRRecord.sOp2
        Get
            Return Me._recordBuffer2.ReadStringRaw(38, 10)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 38, 10)
        End Set
    End Property

    Public Property sCalcOp() As String Implements DalleNex.IMTAFNSCRRecord.sCalcOp
        Get
            Return Me._recordBuffer2.ReadStringRaw(48, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 48, 1)
        End Set
    End Property

    Public Property sPercentBase() As String Implements DalleNex.IMTAFNSCRRecord.sPercentBase
        Get
            Return Me._recordBuffer2.ReadStringRaw(49, 10)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 49, 10)
        End Set
    End Property

    Public Property sDC() As String Implements DalleNex.IMTAFNSCRRecord.sDC
        Get
            Return Me._recordBuffer2.ReadStringRaw(59, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 59, 1)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTAFNSCRRecord.sDesc
        Get
            Return Me._recordBuffer2.ReadStringRaw(60, 40)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 60, 40)
        End Set
    End Property

    ''' <summary>
    ''' A one-character field at 102, after the two-byte gap that follows sDesc.
    ''' </summary>
    Public Property sAccFilter() As String Implements DalleNex.IMTAFNSCRRecord.sAccFilter
        Get
            Return Me._recordBuffer2.ReadStringRaw(102, 1)
        End Get
        Set(ByVal Value As String)
            Call Me._recordBuffer2.WriteStringRaw(Value, 102, 1)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new record whose separate buffer is filled from this one by CopyFrom, typed as the
    ''' interface so callers do not depend on this class.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAFNSCRRecord Implements DalleNex.IMTAFNSCRRecord.Clone

        Dim Cloned As New FinStmtCalcRecord
        Call Cloned._recordBuffer2.CopyFrom(Me._recordBuffer2)

        Return Cloned

    End Function

    Public Function GetLength() As Integer

        Return Me._recordBuffer2.ComputeChecksum()

    End Function

End Class
