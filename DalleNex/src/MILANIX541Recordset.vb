''' <summary>
''' Record of the sales order line file (IMTW541).
''' </summary>
Friend NotInheritable Class SalesOrderLineRecord
    Inherits RecordBase
    Implements IMTW541Record

    Public Sub New()
        ' The 248 bytes are laid out as: order number 0-3, customer code 4-15, name 16-47, product
        ' code 48-67, order date 68-71, order description 72-131, quantity 132-135, customer order
        ' 136-167, back-order quantity 168-171, shipped quantity 172-175, invoiced quantity
        ' 176-179, description 180-239, date sent 240-243 and batch 244-247.
        oBuf = New RecordBuffer(StringLookup.GetString(1401997070), 248)
    End Sub

    Public Property lSONum() As Integer Implements IMTW541Record.lSONum
        Get
            Return oBuf.GetInteger(0)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 0)
        End Set
    End Property

    Public Property sCCode() As String Implements IMTW541Record.sCCode
        Get
            Return oBuf.GetString(4, 12)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 4, 12)
        End Set
    End Property

    Public Property sName() As String Implements IMTW541Record.sName
        Get
            Return oBuf.GetString(16, 32)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 16, 32)
        End Set
    End Property

    Public Property sPCode() As String Implements IMTW541Record.sPCode
        Get
            Return oBuf.GetString(48, 20)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 48, 20)
        End Set
    End Property

    Public Property dSODate() As Integer Implements IMTW541Record.dSODate
        Get
            Return oBuf.GetInteger(68)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 68)
        End Set
    End Property

    Public Property sSODesc() As String Implements IMTW541Record.sSODesc
        Get
            Return oBuf.GetString(72, 60)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 72, 60)
        End Set
    End Property

    ''' <summary>
    ''' The quantities at 132, 168, 172 and 176 are four-byte Single values. They hold about seven
    ''' significant digits, so a quantity such as 1234567.8 does not round-trip exactly.
    ''' </summary>
    Public Property sngQty() As Single Implements IMTW541Record.sngQty
        Get
            Return oBuf.GetSingle(132)
        End Get
        Set(ByVal value As Single)
            oBuf.SetValue(value, 132)
        End Set
    End Property

    Public Property sCustOrd() As String Implements IMTW541Record.sCustOrd
        Get
            Return oBuf.GetString(136, 32)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 136, 32)
        End Set
    End Property

    Public Property sngBOQty() As Single Implements IMTW541Record.sngBOQty
        Get
            Return oBuf.GetSingle(168)
        End Get
        Set(ByVal value As Single)
            oBuf.SetValue(value, 168)
        End Set
    End Property

    Public Property sngShipQty() As Single Implements IMTW541Record.sngShipQty
        Get
            Return oBuf.GetSingle(172)
        End Get
        Set(ByVal value As Single)
            oBuf.SetValue(value, 172)
        End Set
    End Property

    Public Property sngInvdQty() As Single Implements IMTW541Record.sngInvdQty
        Get
            Return oBuf.GetSingle(176)
        End Get
        Set(ByVal value As Single)
            oBuf.SetValue(value, 176)
        End Set
    End Property

    Public Property sDesc() As String Implements IMTW541Record.sDesc
        Get
            Return oBuf.GetString(180, 60)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 180, 60)
        End Set
    End Property

    ''' <summary>
    ''' The date sent and the batch number are the last two integers. The batch at 244 ends exactly
    ''' at the 248-byte record length.
    ''' </summary>
    Public Property dDateSent() As Integer Implements IMTW541Record.dDateSent
        Get
            Return oBuf.GetInteger(240)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 240)
        End Set
    End Property

    Public Property lBatch() As Integer Implements IMTW541Record.lBatch
        Get
            Return oBuf.GetInteger(244)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 244)
        End Set
    End Property

    ''' <summary>
    ''' The clone has its own buffer created in New, and this record's bytes are copied into it.
    ''' Edits to the clone stay out of the table's current record.
    ''' </summary>
    Public Function Clone() As IMTW541Record Implements IMTW541Record.Clone
        Dim oClone As New SalesOrderLineRecord
        oClone.oBuf.CopyFrom(oBuf)
        Clone = oClone
    End Function

    Public Function RecordLength() As Integer
        Return oBuf.GetLength()
    End Function

End Class

''' <summary>
''' Table class for the sales order line file (IMTW541).
''' </summary>
Friend NotInheritable Class SalesOrderLineTable
    Inherits TableBase

#Region "Private Members"
    ''' <summary>
    ''' Holds the current record. Initialise and SetRecord repoint bsRecordBase at its buffer, so
    ''' the base class reads and writes through it.
    ''' </summary>
    Private moRecord As SalesOrderLineRecord
#End Region

#Region "Initialize and finalize"
    ''' <summary>
    ''' Nothing is opened here and no key is chosen. Only the names, the buffers and an empty path
    ''' are prepared.
    ''' </summary>
    Public Sub New()
        sFileName = StringLookup.GetString(1401997086)
        Call Initialise(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal ClientDBPath As String)
        sFileName = StringLookup.GetString(1401997086)
        Call Initialise(ClientDBPath, btrOpen.Normal)
        Call OpenFile()
        ' Constructors that open the file leave key 0, customer plus order number, as the active
        ' key, built from the new record.
        Call SetCustomerSoKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        sFileName = StringLookup.GetString(1401997086)
        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetCustomerSoKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen)
        ' An empty FileName selects the default looked-up name. A Nothing FileName throws on
        ' .Length.
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401997086)
        End If

        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetCustomerSoKeyFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return StringLookup.GetString(1401997086)
        End Get
    End Property

    ''' <summary>
    ''' This method re-indexes a given table in a target location with the new index.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' If the file is a temp file then it is best idea to zap the records otherwise while moving
        'we will eventualy reach maximum file record count.
        If sFileName.StartsWith(StringLookup.GetString(1402005094)) Then Call Zap()

        ' One looked-up string is the index to delete, the file name of the target
        ' SalesOrderLineTable and the name passed to MoveRecords. ReIndex returns MoveRecords'
        ' result.
        Call DeleteIndex(StringLookup.GetString(1401997103)) 'delete the current index.
        'recreate the index.
        ReIndex = MoveRecords(Me, New SalesOrderLineTable(GetDBPath(), StringLookup.GetString(1401997103), geOpenMode), StringLookup.GetString(1401997103))
    End Function

    Private Sub Initialise(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        FILE_NAME = StringLookup.GetString(1401997118)
        moRecord = New SalesOrderLineRecord
        bsRecordBase = moRecord.oBuf
        ' The 34-byte key buffer is larger than the longest key here, the 24-byte product key, so
        ' every key setter writes inside it.
        m_recDataBuffer = New RecordBuffer(FILE_NAME & CStr(0), 34)
        SetDBPath(ClientDBPath)
        geOpenMode = OpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        ' The looked-up suffix is added only if the path lacks it.
        If Not ClientDBPath.EndsWith(StringLookup.GetString(1402005009)) Then
            ClientDBPath &= StringLookup.GetString(1402005009)
        End If
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401997086)
        End If
        Call Initialise(ClientDBPath, OpenMode)
        ' OpenFile's result is returned, and key 0 is built from the record whether the open
        ' succeeded or not.
        OpenWithTransaction = OpenFile(OpenMode, TrxID)
        Call SetCustomerSoKeyFromRecord()
    End Function

#End Region

#Region "Key Methods"

    Public Sub SetCustomerSoKey(ByVal sCCode As String, ByVal lSONum As Integer)
        ' Key 0 is 16 bytes: customer code at 0-11, then order number at 12-15. All four key
        ' setters write from offset 0 of the one key buffer, so each call replaces the bytes of
        ' the one before.
        SetKeyInfo(0, 16)
        m_recDataBuffer.SetString(sCCode, 0, 12)
        m_recDataBuffer.SetValue(lSONum, 12)
    End Sub

    Public Sub SetCustomerSoKeyAlias(ByVal sCCode As String, ByVal lSONum As Integer)
        SetCustomerSoKey(sCCode, lSONum)
    End Sub

    Public Sub SetCustomerSoKeyFromRecord()
        ' Takes the customer code and order number from the current record. Call it again after
        ' SetRecord or after changing either field.
        SetCustomerSoKey(GetRecord().sCCode, GetRecord().lSONum)
    End Sub

    Public Sub SetProductSoKey(ByVal sPCode As String, ByVal lSONum As Integer)
        ' Key 1 is 24 bytes, 20 for the product code plus 4 for the order number. For example,
        ' SetProductSoKey("P1", 7) writes "P1" into bytes 0-19 and 7 into bytes 20-23.
        SetKeyInfo(1, 24)
        m_recDataBuffer.SetString(sPCode, 0, 20)
        m_recDataBuffer.SetValue(lSONum, 20)
    End Sub

    Public Sub SetProductSoKeyAlias(ByVal sPCode As String, ByVal lSONum As Integer)
        SetProductSoKey(sPCode, lSONum)
    End Sub

    Public Sub SetProductSoKeyFromRecord()
        SetProductSoKey(GetRecord().sPCode, GetRecord().lSONum)
    End Sub

    Public Sub SetSoNumberKey(ByVal lSONum As Integer)
        ' Key 2 is the order number alone, four bytes at offset 0. Bytes a previous longer key
        ' left beyond offset 3 lie outside the 4-byte length given here.
        SetKeyInfo(2, 4)
        m_recDataBuffer.SetValue(lSONum, 0)
    End Sub

    Public Sub SetSoNumberKeyAlias(ByVal lSONum As Integer)
        SetSoNumberKey(lSONum)
    End Sub

    Public Sub SetSoNumberKeyFromRecord()
        SetSoNumberKey(GetRecord().lSONum)
    End Sub

    Public Sub SetDateSoKey(ByVal dSODate As Integer, ByVal lSONum As Integer)
        ' Key 3 is 8 bytes: order date at 0-3, then order number at 4-7. It is the same pair of
        ' integers the record holds at 68 and 0, in date-first order.
        SetKeyInfo(3, 8)
        m_recDataBuffer.SetValue(dSODate, 0)
        m_recDataBuffer.SetValue(lSONum, 4)
    End Sub

    Public Sub SetDateSoKeyAlias(ByVal dSODate As Integer, ByVal lSONum As Integer)
        SetDateSoKey(dSODate, lSONum)
    End Sub

    Public Sub SetDateSoKeyFromRecord()
        SetDateSoKey(GetRecord().dSODate, GetRecord().lSONum)
    End Sub

    Public Function GetRecord() As IMTW541Record
        GetRecord = moRecord
    End Function

    Public Sub SetRecord(ByVal Record As IMTW541Record)
        ' CType throws InvalidCastException unless the record is a SalesOrderLineRecord.
        ' bsRecordBase is repointed to keep base-class I/O on the new record.
        moRecord = CType(Record, SalesOrderLineRecord)
        bsRecordBase = moRecord.oBuf
    End Sub

#End Region

End Class
