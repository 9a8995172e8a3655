''' <summary>
''' Describes a 190-byte payment record and a table with four keys over it: batch, a
''' status/account/department/date composite, code, and account/department. The record's properties
''' read and write fixed offsets in its RecordBuffer. The table keeps one current record as
''' RecordBuffer and builds keys in KeyBuffer by calling SetIndex and then writing at key offsets.
''' Opening constructors write key 0 from the fresh record's batch number.
''' </summary>
Friend NotInheritable Class PaymentRecord2
    Inherits RecordBase
    Implements DalleNex.IMTAEPMTRecord

#Region " Construction/Destruction........................................."
    Sub New()
        ' Mapped fields end at byte 61, where sCreatedBy occupies 59–61, so bytes 62–189 have no
        ' property.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121488), 190)
    End Sub
#End Region

#Region " Public Properties................................................."
    Public Property lBatch() As Integer Implements DalleNex.IMTAEPMTRecord.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property dPmtDate() As Integer Implements DalleNex.IMTAEPMTRecord.dPmtDate
        Get
            dPmtDate = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements DalleNex.IMTAEPMTRecord.lNLAcct
        Get
            lNLAcct = _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property
    ''' <summary>
    ''' The 3-byte department at 12–14 and the 1-byte status at 15 bring Amount to offset 16.
    ''' </summary>
    Public Property sNLDept() As String Implements DalleNex.IMTAEPMTRecord.sNLDept
        Get
            sNLDept = _recordBuffer2.ReadStringRaw(12, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 3)
        End Set
    End Property
    Public Property sStatus() As String Implements DalleNex.IMTAEPMTRecord.sStatus
        Get
            sStatus = _recordBuffer2.ReadStringRaw(15, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 15, 1)
        End Set
    End Property
    Public Property Amount() As Decimal Implements DalleNex.IMTAEPMTRecord.Amount
        Get
            Amount = _recordBuffer2.ReadDecimal(16)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 16)
        End Set
    End Property
    ''' <summary>
    ''' 10-byte code at 24–33. The next property starts at 38, so bytes 34–37 are not mapped.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAEPMTRecord.sCode
        Get
            sCode = _recordBuffer2.ReadStringRaw(24, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 24, 10)
        End Set
    End Property
    ''' <summary>
    ''' Two text bytes at 38–39, which place dSentOn at offset 40.
    ''' </summary>
    Public Property sByteAlign() As String Implements DalleNex.IMTAEPMTRecord.sByteAlign
        Get
            sByteAlign = _recordBuffer2.ReadStringRaw(38, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 38, 2)
        End Set
    End Property
    Public Property dSentOn() As Integer Implements DalleNex.IMTAEPMTRecord.dSentOn
        Get
            dSentOn = _recordBuffer2.ReadInt32(40)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 40)
        End Set
    End Property
    Public Property sSentBy() As String Implements DalleNex.IMTAEPMTRecord.sSentBy
        Get
            sSentBy = _recordBuffer2.ReadStringRaw(44, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 44, 3)
        End Set
    End Property
    ''' <summary>
    ''' The status and audit fields alternate between text and Int32. The on-hold flag is at 47, its
    ''' date at 48 and the created date at 52, followed by two 3-byte user codes at 56 and 59.
    ''' </summary>
    Public Property sOnHold() As String Implements DalleNex.IMTAEPMTRecord.sOnHold
        Get
            sOnHold = _recordBuffer2.ReadStringRaw(47, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 47, 1)
        End Set
    End Property
    Public Property dOnHoldOn() As Integer Implements DalleNex.IMTAEPMTRecord.dOnHoldOn
        Get
            dOnHoldOn = _recordBuffer2.ReadInt32(48)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 48)
        End Set
    End Property
    Public Property dCreatedOn() As Integer Implements DalleNex.IMTAEPMTRecord.dCreatedOn
        Get
            dCreatedOn = _recordBuffer2.ReadInt32(52)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 52)
        End Set
    End Property
    Public Property sOnHoldBy() As String Implements DalleNex.IMTAEPMTRecord.sOnHoldBy
        Get
            sOnHoldBy = _recordBuffer2.ReadStringRaw(56, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 56, 3)
        End Set
    End Property
    Public Property sCreatedBy() As String Implements DalleNex.IMTAEPMTRecord.sCreatedBy
        Get
            sCreatedBy = _recordBuffer2.ReadStringRaw(59, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 59, 3)
        End Set
    End Property
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' Creates a 190-byte record and fills it with CopyFrom from this one.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAEPMTRecord Implements DalleNex.IMTAEPMTRecord.Clone
        Dim _clone As New PaymentRecord2
        _clone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = _clone
    End Function
    ''' <summary>
    ''' Returns ComputeChecksum over the buffer, not the fixed size 190.
    ''' </summary>
    Public Function PaymentRecordSize() As Integer
        PaymentRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
#End Region
End Class

''' <summary>
''' Table over payment records. Each Set* method forwards unchanged to its Write* counterpart.
''' </summary>
Friend NotInheritable Class PaymentTable2
    Inherits TableBase

    Private _record As PaymentRecord2

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' Sets state only: the file is not opened and no key is written.
    ''' </summary>
    Sub New()
        _fileName = ResourceStrings.Lookup(1287121441)
        InitTable(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens the table, then writes key 0 from the new record's batch, so KeyBuffer holds a 4-byte
    ''' key.
    ''' </summary>
    Sub New(ByVal fileName As String)
        _fileName = ResourceStrings.Lookup(1287121441)
        InitTable(fileName, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteRecordBatch()
    End Sub
    Sub New(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287121441)
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordBatch()
    End Sub
    Sub New(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121441)
        End If
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordBatch()
    End Sub
#End Region

#Region " Public Properties................................................"
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287121441)
        End Get
    End Property
#End Region

#Region " Private Methods.................................................."
    ''' <summary>
    ''' KeyBuffer starts 4 bytes wide for the batch key. SetIndex supplies the widths of keys 1 to
    ''' 3.
    ''' </summary>
    Private Sub InitTable(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287121423)
        _record = New PaymentRecord2
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(fileName)
        _openMode = openMode
    End Sub
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' Zap runs only when _fileName has the looked-up prefix. CreateFile then runs before the
    ''' target table's constructor opens it, and CompactInto's Boolean is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287121457))
        ReIndex = CompactInto(Me, New PaymentTable2(GetFolderPath(), ResourceStrings.Lookup(1287121457), _openMode), ResourceStrings.Lookup(1287121457))
    End Function
    ''' <summary>
    ''' Adds the suffix only if absent, replaces the current record through InitTable, and writes
    ''' the batch key whatever the open returns.
    ''' </summary>
    Friend Function Open(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not fileName.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            fileName = fileName & ResourceStrings.Lookup(1287122108)
        End If
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121441)
        End If
        InitTable(fileName, openMode)
        Open = OpenWithModeAndTransaction(openMode, trxId)
        WriteRecordBatch()
    End Function
    Public Sub WriteBatch(ByVal lBatch As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lBatch, 0)
    End Sub
    Public Sub SetBatch(ByVal lBatch As Integer)
        WriteBatch(lBatch)
    End Sub
    Public Sub WriteRecordBatch()
        WriteBatch(GetRecord().lBatch)
    End Sub
    ''' <summary>
    ''' Key 1 is 16 bytes: status in byte 0, account in 4–7, department in 8–10 and payment date in
    ''' 12–15. Bytes 1–3 and 11 are not written by this method. For example, account 4000 goes into
    ''' bytes 4–7, after the one-byte status.
    ''' </summary>
    Public Sub WriteStatusAccount(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer)
        SetIndex(1, 16)
        KeyBuffer.WriteStringRaw(sStatus, 0, 1)
        KeyBuffer.WriteInt32(lNLAcct, 4)
        KeyBuffer.WriteStringRaw(sNLDept, 8, 3)
        KeyBuffer.WriteInt32(dPmtDate, 12)
    End Sub
    Public Sub SetStatusAccount(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer)
        WriteStatusAccount(sStatus, lNLAcct, sNLDept, dPmtDate)
    End Sub
    ''' <summary>
    ''' Calls GetRecord four times on the same current record, so all four parts come from one
    ''' record.
    ''' </summary>
    Public Sub WriteRecordStatusAccount()
        WriteStatusAccount(GetRecord().sStatus, GetRecord().lNLAcct, GetRecord().sNLDept, GetRecord().dPmtDate)
    End Sub
    ''' <summary>
    ''' Key 2: a 10-byte code, matching sCode's width.
    ''' </summary>
    Public Sub WriteCode(ByVal sCode As String)
        SetIndex(2, 10)
        KeyBuffer.WriteStringRaw(sCode, 0, 10)
    End Sub
    Public Sub SetCode(ByVal sCode As String)
        WriteCode(sCode)
    End Sub
    Public Sub WriteRecordCode()
        WriteCode(GetRecord().sCode)
    End Sub
    ''' <summary>
    ''' Key 3 is 7 bytes with no gap: account in 0–3 and department in 4–6. It is the same pair as
    ''' in key 1, without status or date.
    ''' </summary>
    Public Sub WriteAccountDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
        SetIndex(3, 7)
        KeyBuffer.WriteInt32(lNLAcct, 0)
        KeyBuffer.WriteStringRaw(sNLDept, 4, 3)
    End Sub
    Public Sub SetAccountDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
        WriteAccountDept(lNLAcct, sNLDept)
    End Sub
    Public Sub WriteRecordAccountDept()
        WriteAccountDept(GetRecord().lNLAcct, GetRecord().sNLDept)
    End Sub
#End Region

#Region " Properties......................................................."
    Public Function GetRecord() As DalleNex.IMTAEPMTRecord
        GetRecord = _record
    End Function
    ''' <summary>
    ''' CType throws for any other IMTAEPMTRecord implementation. RecordBuffer is then reassigned to
    ''' the new record's buffer.
    ''' </summary>
    Public Sub SetRecord(ByVal from As DalleNex.IMTAEPMTRecord)
        _record = CType(from, PaymentRecord2)
        RecordBuffer = _record._recordBuffer2
    End Sub
#End Region
End Class
