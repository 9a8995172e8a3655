''' <summary>
''' Holds one MTARVAT entry in a 740-byte buffer, and each property reads or writes a fixed offset.
''' Three indexed properties each cover a block of 20 values: sngVatRate as Single, and cNetAmt and
''' cVATAmt as Decimal. VatTable keys on lUniqueID at offset 0. Clone copies the bytes into a new
''' record, and GetChecksum is computed from the buffer.
''' </summary>
Friend NotInheritable Class VatRecord
    Inherits RecordBase
    Implements DalleNex.IMTARVATRecord

    ''' <summary>Creates and initialises Buffer used to store the MTARVAT record data in bytes.</summary>
    Public Sub New()
        ' The mapped fields end at 483 (cCISOtherTaxableAmt), so bytes 484–739, 256 in all, are
        ' not reached by any property. Bytes 448–451 are also unmapped.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124132), 740)
    End Sub

    Public Property lUniqueID() As Integer Implements DalleNex.IMTARVATRecord.lUniqueID
        Get
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    Public Property cCostAmt() As Decimal Implements DalleNex.IMTARVATRecord.cCostAmt
        Get
            ' cCostAmt takes 8 bytes, 4–11, right after the Int32 id.
            cCostAmt = _recordBuffer2.ReadDecimal(4)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 4)
        End Set
    End Property

    Public Property sYEN() As String Implements DalleNex.IMTARVATRecord.sYEN
        Get
            ' This is one byte at 12, followed by sCountry at 13–15 and sVATNum at 16–35.
            sYEN = _recordBuffer2.ReadStringRaw(12, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 1)
        End Set
    End Property

    Public Property sCountry() As String Implements DalleNex.IMTARVATRecord.sCountry
        Get
            sCountry = _recordBuffer2.ReadStringRaw(13, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 13, 3)
        End Set
    End Property

    Public Property sVATNum() As String Implements DalleNex.IMTARVATRecord.sVATNum
        Get
            sVATNum = _recordBuffer2.ReadStringRaw(16, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 20)
        End Set
    End Property

    Public Property cServAmt() As Decimal Implements DalleNex.IMTARVATRecord.cServAmt
        Get
            cServAmt = _recordBuffer2.ReadDecimal(36)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 36)
        End Set
    End Property

    ''' <summary>
    ''' There is no Implements clause, so the rates are reachable only through the VatRecord type,
    ''' not IMTARVATRecord.
    ''' </summary>
    Public Property sngVatRate(ByVal Index As Integer) As Single
        Get
            ' The block runs 44–123 because cNetAmt starts at 124. That leaves 80 bytes, which at
            ' 4 bytes per Single holds 20 rates. Index, the looked-up string, 1 and 20 are passed
            ' on to ReadSingleField.
            sngVatRate = _recordBuffer2.ReadSingleField(44, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingleField(Value, 44, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property

    Public Property cNetAmt(ByVal Index As Integer) As Decimal Implements DalleNex.IMTARVATRecord.cNetAmt
        Get
            ' The block runs 124–283, which is 160 bytes or 20 decimals of 8 bytes each.
            cNetAmt = _recordBuffer2.ReadDecimalField(124, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 124, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property

    Public Property cVATAmt(ByVal Index As Integer) As Decimal Implements DalleNex.IMTARVATRecord.cVATAmt
        Get
            ' The block runs 284–443, ending just before sIO at 444.
            cVATAmt = _recordBuffer2.ReadDecimalField(284, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 284, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property

    Public Property sIO() As String Implements DalleNex.IMTARVATRecord.sIO
        Get
            ' Four one-byte flags follow in turn at 444, 445, 446 and 447.
            sIO = _recordBuffer2.ReadStringRaw(444, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 444, 1)
        End Set
    End Property

    Public Property sGS() As String Implements DalleNex.IMTARVATRecord.sGS
        Get
            sGS = _recordBuffer2.ReadStringRaw(445, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 445, 1)
        End Set
    End Property

    Public Property sHasRCSL() As String Implements DalleNex.IMTARVATRecord.sHasRCSL
        Get
            sHasRCSL = _recordBuffer2.ReadStringRaw(446, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 446, 1)
        End Set
    End Property

    Public Property sIsCISTransaction() As String Implements DalleNex.IMTARVATRecord.sIsCISTransaction
        Get
            sIsCISTransaction = _recordBuffer2.ReadStringRaw(447, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 447, 1)
        End Set
    End Property

    Public Property cRCSLAmt() As Decimal Implements DalleNex.IMTARVATRecord.cRCSLAmt
        Get
            ' cRCSLAmt starts at 452, which leaves bytes 448–451 after sIsCISTransaction unmapped.
            cRCSLAmt = _recordBuffer2.ReadDecimal(452)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 452)
        End Set
    End Property

    Public Property cCISLabourAmt() As Decimal Implements DalleNex.IMTARVATRecord.cCISLabourAmt
        Get
            ' Three 8-byte amounts follow back to back: labour at 460, material at 468 and other
            ' taxable at 476.
            cCISLabourAmt = _recordBuffer2.ReadDecimal(460)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 460)
        End Set
    End Property

    Public Property cCISMaterialAmt() As Decimal Implements DalleNex.IMTARVATRecord.cCISMaterialAmt
        Get
            cCISMaterialAmt = _recordBuffer2.ReadDecimal(468)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 468)
        End Set
    End Property

    Public Property cCISOtherTaxableAmt() As Decimal Implements DalleNex.IMTARVATRecord.cCISOtherTaxableAmt
        Get
            cCISOtherTaxableAmt = _recordBuffer2.ReadDecimal(476)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 476)
        End Set
    End Property

    Public Function Clone() As DalleNex.IMTARVATRecord Implements DalleNex.IMTARVATRecord.Clone

        ' The new record has its own buffer, and CopyFrom fills it from this record's bytes.
        Dim thisRec As New VatRecord
        thisRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return thisRec

    End Function

    Public Function GetChecksum() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class
