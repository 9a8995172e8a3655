''' <summary>
''' Holds one MTAREC entry in a 518-byte buffer and maps each property to a fixed offset. Two
''' indexed properties, cNetAmt and cVATAmt, each cover a block of 20 decimals. The properties keep
''' no values outside the buffer, so Clone copies the bytes and GetChecksum is computed from them.
''' Properties appear in offset order, so a field's width can be checked against where the next one
''' starts.
''' </summary>
Friend NotInheritable Class ReconciliationRecord
    Inherits RecordBase
    Implements DalleNex.IMTARECRecord

    ''' <summary>Creates and initialises Buffer used to store the MTAREC record data in bytes.</summary>	
    Public Sub New()
        ' The mapped fields end at byte 513, where sTagCode ends. Bytes 2–3 and 514–517 are not
        ' reached by any property.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125576), 518)
    End Sub

    Public Property sSource() As String Implements DalleNex.IMTARECRecord.sSource
        Get
            ' sSource is 2 bytes, so bytes 2 and 3 lie unused before sRefCode at 4.
            sSource = _recordBuffer2.ReadStringRaw(0, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 2)
        End Set
    End Property

    Public Property sRefCode() As String Implements DalleNex.IMTARECRecord.sRefCode
        Get
            sRefCode = _recordBuffer2.ReadStringRaw(4, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 8)
        End Set
    End Property

    Public Property iLine() As Short Implements DalleNex.IMTARECRecord.iLine
        Get
            ' iLine is an Int16 stored in bytes 12–13.
            iLine = _recordBuffer2.ReadInt16(12)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 12)
        End Set
    End Property

    Public Property sCode() As String Implements DalleNex.IMTARECRecord.sCode
        Get
            ' sCode is 10 bytes, 14–23, ending where lNLAcct begins at 24.
            sCode = _recordBuffer2.ReadStringRaw(14, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 14, 10)
        End Set
    End Property

    Public Property lNLAcct() As Integer Implements DalleNex.IMTARECRecord.lNLAcct
        Get
            lNLAcct = _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 24)
        End Set
    End Property

    Public Property sNLDept() As String Implements DalleNex.IMTARECRecord.sNLDept
        Get
            sNLDept = _recordBuffer2.ReadStringRaw(28, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 28, 3)
        End Set
    End Property

    Public Property sSubType() As String Implements DalleNex.IMTARECRecord.sSubType
        Get
            ' This is a one-byte field at 31 that closes the block before dLastPost at 32.
            sSubType = _recordBuffer2.ReadStringRaw(31, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 31, 1)
        End Set
    End Property

    Public Property dLastPost() As Integer Implements DalleNex.IMTARECRecord.dLastPost
        Get
            dLastPost = _recordBuffer2.ReadInt32(32)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 32)
        End Set
    End Property

    Public Property cAmt() As Decimal Implements DalleNex.IMTARECRecord.cAmt
        Get
            ' Decimals take 8 bytes in this layout: cAmt uses 36–43 and cCost uses 44–51.
            cAmt = _recordBuffer2.ReadDecimal(36)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 36)
        End Set
    End Property

    Public Property cCost() As Decimal Implements DalleNex.IMTARECRecord.cCost
        Get
            cCost = _recordBuffer2.ReadDecimal(44)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 44)
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTARECRecord.sDesc
        Get
            ' sDesc is 28 bytes, 52 through 79, ending where cNetAmt begins.
            sDesc = _recordBuffer2.ReadStringRaw(52, 28)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 52, 28)
        End Set
    End Property

    ''' <summary>
    ''' There is no Implements clause, so cNetAmt is reachable only through the ReconciliationRecord
    ''' type, not through IMTARECRecord.
    ''' </summary>
    Public Property cNetAmt(ByVal Index As Integer) As Decimal
        Get
            ' cNetAmt owns offsets 80 to 239, since cVATAmt starts at 240. That is 160 bytes,
            ' which fits 20 values at 8 bytes per decimal. Index, the looked-up string, 1 and 20
            ' are all handed to ReadDecimalField, and any check on Index happens there.
            cNetAmt = _recordBuffer2.ReadDecimalField(80, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 80, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property

    Public Property cVATAmt(ByVal Index As Integer) As Decimal Implements DalleNex.IMTARECRecord.cVATAmt
        Get
            ' cVATAmt uses the block 240–399, 160 bytes, before dChgDate at 400, and passes the
            ' same extra arguments as cNetAmt.
            cVATAmt = _recordBuffer2.ReadDecimalField(240, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalField(Value, 240, Index, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property

    Public Property dChgDate() As Integer Implements DalleNex.IMTARECRecord.dChgDate
        Get
            dChgDate = _recordBuffer2.ReadInt32(400)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 400)
        End Set
    End Property

    Public Property iTimesPost() As Short Implements DalleNex.IMTARECRecord.iTimesPost
        Get
            ' iTimesPost is an Int16 in bytes 404–405, followed by sWho at 406–408 and sType at
            ' 409.
            iTimesPost = _recordBuffer2.ReadInt16(404)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 404)
        End Set
    End Property

    Public Property sWho() As String Implements DalleNex.IMTARECRecord.sWho
        Get
            sWho = _recordBuffer2.ReadStringRaw(406, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 406, 3)
        End Set
    End Property

    Public Property sType() As String Implements DalleNex.IMTARECRecord.sType
        Get
            sType = _recordBuffer2.ReadStringRaw(409, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 409, 1)
        End Set
    End Property

    Public Property iPeriod() As Short Implements DalleNex.IMTARECRecord.iPeriod
        Get
            iPeriod = _recordBuffer2.ReadInt16(410)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 410)
        End Set
    End Property

    Public Property sPerName() As String Implements DalleNex.IMTARECRecord.sPerName
        Get
            ' sPerName is 19 bytes, 412–430, placed after the Int16 iPeriod at 410–411.
            sPerName = _recordBuffer2.ReadStringRaw(412, 19)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 412, 19)
        End Set
    End Property

    Public Property sHENX() As String Implements DalleNex.IMTARECRecord.sHENX
        Get
            sHENX = _recordBuffer2.ReadStringRaw(431, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 431, 1)
        End Set
    End Property

    Public Property sVATInput() As String Implements DalleNex.IMTARECRecord.sVATInput
        Get
            sVATInput = _recordBuffer2.ReadStringRaw(432, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 432, 1)
        End Set
    End Property

    Public Property sCountry() As String Implements DalleNex.IMTARECRecord.sCountry
        Get
            sCountry = _recordBuffer2.ReadStringRaw(433, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 433, 3)
        End Set
    End Property


    Public Property sVATNum() As String Implements DalleNex.IMTARECRecord.sVATNum
        Get
            ' sVATNum is 20 bytes, 436–455, followed by the 8-byte sReference at 456–463.
            sVATNum = _recordBuffer2.ReadStringRaw(436, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 436, 20)
        End Set
    End Property

    Public Property sReference() As String Implements DalleNex.IMTARECRecord.sReference
        Get
            sReference = _recordBuffer2.ReadStringRaw(456, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 456, 8)
        End Set
    End Property

    Public Property iHeadLines() As Short Implements DalleNex.IMTARECRecord.iHeadLines
        Get
            iHeadLines = _recordBuffer2.ReadInt16(464)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 464)
        End Set
    End Property

    Public Property sReconciled() As String Implements DalleNex.IMTARECRecord.sReconciled
        Get
            ' This is one byte at 466, and sHeaderDesc follows at 467 for 28 bytes through 494.
            sReconciled = _recordBuffer2.ReadStringRaw(466, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 466, 1)
        End Set
    End Property

    Public Property sHeaderDesc() As String Implements DalleNex.IMTARECRecord.sHeaderDesc
        Get
            sHeaderDesc = _recordBuffer2.ReadStringRaw(467, 28)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 467, 28)
        End Set
    End Property

    Public Property sByteAlign() As String Implements DalleNex.IMTARECRecord.sByteAlign
        Get
            ' This is a one-byte field at 495, which places cServAmt at 496.
            sByteAlign = _recordBuffer2.ReadStringRaw(495, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 495, 1)
        End Set
    End Property

    Public Property cServAmt() As Decimal Implements DalleNex.IMTARECRecord.cServAmt
        Get
            ' cServAmt takes 8 bytes, 496–503, and sTagCode then uses 504–513.
            cServAmt = _recordBuffer2.ReadDecimal(496)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 496)
        End Set
    End Property

    Public Property sTagCode() As String Implements DalleNex.IMTARECRecord.sTagCode
        Get
            sTagCode = _recordBuffer2.ReadStringRaw(504, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 504, 10)
        End Set
    End Property

    Public Function Clone() As DalleNex.IMTARECRecord Implements DalleNex.IMTARECRecord.Clone

        ' The new record gets its own buffer from the constructor, and CopyFrom then fills it from
        ' this one.
        Dim thisRec As New ReconciliationRecord
        thisRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return thisRec

    End Function

    Public Function GetChecksum() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
