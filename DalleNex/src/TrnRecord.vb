''' <summary>
''' Holds one MTARTRN line in a 77-byte buffer, and each property reads or writes a fixed offset.
''' TransactionTable builds its key from lUniqueID and iLine, so those two offsets must agree with
''' the key layout there. Clone copies the whole buffer into a new record.
''' </summary>
Friend NotInheritable Class TrnRecord
    Inherits RecordBase
    Implements DalleNex.IMTARTRNRecord

    ''' <summary>Creates and initialises Buffer used to store the MTARTRN record data in bytes.</summary>	
    Public Sub New()
        ' Layout is lUniqueID 0–3, iLine 4–5, bytes 6–7 unmapped, lNLAcct 8–11, sNLDept 12–14,
        ' sDesc 15–43 and cAmt 44–51. Bytes 52–76 are not reached by any property.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125784), 77)
    End Sub

    Public Property lUniqueID() As Integer Implements DalleNex.IMTARTRNRecord.lUniqueID
        Get
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property iLine() As Short Implements DalleNex.IMTARTRNRecord.iLine
        Get
            ' iLine is an Int16 at 4–5, matching the Int16 that TransactionTable writes at key
            ' offset 4.
            iLine = _recordBuffer2.ReadInt16(4)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 4)
        End Set
    End Property

    Public Property lNLAcct() As Integer Implements DalleNex.IMTARTRNRecord.lNLAcct
        Get
            lNLAcct = _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property

    Public Property sNLDept() As String Implements DalleNex.IMTARTRNRecord.sNLDept
        Get
            sNLDept = _recordBuffer2.ReadStringRaw(12, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 3)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTARTRNRecord.sDesc
        Get
            ' sDesc is 29 bytes, 15 through 43, so it ends just before cAmt at 44.
            sDesc = _recordBuffer2.ReadStringRaw(15, 29)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 15, 29)
        End Set
    End Property

    Public Property cAmt() As Decimal Implements DalleNex.IMTARTRNRecord.cAmt
        Get
            cAmt = _recordBuffer2.ReadDecimal(44)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 44)
        End Set
    End Property

    Public Function Clone() As DalleNex.IMTARTRNRecord Implements DalleNex.IMTARTRNRecord.Clone

        ' The clone's constructor allocates a separate buffer, and CopyFrom fills it from this
        ' record.
        Dim thisRec As New TrnRecord
        thisRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return thisRec

    End Function

    Public Function GetChecksum() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
