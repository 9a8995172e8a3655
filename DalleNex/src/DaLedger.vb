' Lays out a 512-byte ledger record through Get and Set method pairs, and wraps its table with
' opening, rebuilding and three keys. LedgerRecord2 reads and writes fields at fixed offsets in
' its RecordBuffer, including an indexed array of amounts. LedgerTable2 holds one record and
' shares that buffer with the base class. The opening constructors and the OpenTable overload run
' CommonInit, open the file, then call WriteId to fill key 0 from the current record. The record
' implements no interface, so SetRecord takes a LedgerRecord2 directly and needs no cast.
#Region "   Record definition..."
Friend NotInheritable Class LedgerRecord2
    Inherits RecordBase

    Public Sub New()
        ' The accessors below end at byte 260; bytes 261 to 511 have no accessor.
        MyBase._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121544), 512)
    End Sub

    Public Function GetId() As Integer
        Return MyBase._recordBuffer2.ReadInt32(0)
    End Function
    Public Sub SetId(ByVal Value As Integer)
        MyBase._recordBuffer2.WriteInt32(Value, 0)
    End Sub
    Public Function GetCode() As String
        ' Code occupies bytes 4 to 15, the 12 characters that keys 1 and 2 copy to key offset 0.
        Return MyBase._recordBuffer2.ReadStringRaw(4, 12)
    End Function
    Public Sub SetCode(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 4, 12)
    End Sub
    Public Function GetLevel() As Integer
        Return MyBase._recordBuffer2.ReadInt32(16)
    End Function
    Public Sub SetLevel(ByVal Value As Integer)
        MyBase._recordBuffer2.WriteInt32(Value, 16)
    End Sub
    Public Function GetKind() As String
        ' Kind sits at byte 20, four bytes after Code ends. Key 2 packs the two together as key
        ' bytes 0 to 11 and byte 12.
        Return MyBase._recordBuffer2.ReadStringRaw(20, 1)
    End Function
    Public Sub SetKind(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 20, 1)
    End Sub
    Public Function GetGroup() As String
        Return MyBase._recordBuffer2.ReadStringRaw(21, 3)
    End Function
    Public Sub SetGroup(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 21, 3)
    End Sub
    Public Function GetSequence() As Integer
        Return MyBase._recordBuffer2.ReadInt32(24)
    End Function
    Public Sub SetSequence(ByVal Value As Integer)
        MyBase._recordBuffer2.WriteInt32(Value, 24)
    End Sub
    Public Function GetAmount(ByVal x As Integer) As Decimal
        ' x picks one entry of an array at offset 28, with 1 and 20 passed as the index arguments.
        ' The 160 bytes between 28 and Description at 188 give 8 bytes to each of twenty entries.
        Return MyBase._recordBuffer2.ReadDecimalField(28, x, ResourceStrings.Lookup(1287122163), 1, 20)
    End Function
    Public Sub SetAmount(ByVal x As Integer, ByVal Value As Decimal)
        ' Uses the same offset and index arguments as GetAmount, so a read with the same x returns
        ' the value written here.
        MyBase._recordBuffer2.WriteDecimalField(Value, 28, x, ResourceStrings.Lookup(1287122163), 1, 20)
    End Sub
    Public Function GetDescription() As String
        ' 52 characters from 188 end at 239, just before ParentId at 240.
        Return MyBase._recordBuffer2.ReadStringRaw(188, 52)
    End Function
    Public Sub SetDescription(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 188, 52)
    End Sub
    Public Function GetParentId() As Integer
        Return MyBase._recordBuffer2.ReadInt32(240)
    End Function
    Public Sub SetParentId(ByVal Value As Integer)
        MyBase._recordBuffer2.WriteInt32(Value, 240)
    End Sub
    Public Function GetChildId() As Integer
        Return MyBase._recordBuffer2.ReadInt32(244)
    End Function
    Public Sub SetChildId(ByVal Value As Integer)
        MyBase._recordBuffer2.WriteInt32(Value, 244)
    End Sub
    Public Function GetPrefix() As String
        Return MyBase._recordBuffer2.ReadStringRaw(248, 3)
    End Function
    Public Sub SetPrefix(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 248, 3)
    End Sub
    Public Function GetStatus() As String
        Return MyBase._recordBuffer2.ReadStringRaw(251, 1)
    End Function
    Public Sub SetStatus(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 251, 1)
    End Sub
    Public Function GetCount() As Integer
        Return MyBase._recordBuffer2.ReadInt32(252)
    End Function
    Public Sub SetCount(ByVal Value As Integer)
        MyBase._recordBuffer2.WriteInt32(Value, 252)
    End Sub
    Public Function GetSuffix() As String
        ' Suffix takes bytes 256 to 258, followed by the one-byte Flag at 259 and Mode at 260.
        Return MyBase._recordBuffer2.ReadStringRaw(256, 3)
    End Function
    Public Sub SetSuffix(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 256, 3)
    End Sub
    Public Function GetFlag() As String
        Return MyBase._recordBuffer2.ReadStringRaw(259, 1)
    End Function
    Public Sub SetFlag(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 259, 1)
    End Sub
    Public Function GetMode() As String
        Return MyBase._recordBuffer2.ReadStringRaw(260, 1)
    End Function
    Public Sub SetMode(ByVal Value As String)
        MyBase._recordBuffer2.WriteStringRaw(Value, 260, 1)
    End Sub

    '  Copy the record
    Public Function Copy() As LedgerRecord2
        ' The copy builds its own buffer and CopyFrom fills it, so the copy and this record hold
        ' separate buffer objects.
        Dim LedgerRecord As New LedgerRecord2

        LedgerRecord._recordBuffer2.CopyFrom((Me._recordBuffer2))

        Return LedgerRecord
    End Function

    Public Function RecordSize() As Integer
        Return MyBase._recordBuffer2.ComputeChecksum()
    End Function
End Class
#End Region

Friend NotInheritable Class LedgerTable2
    Inherits TableBase

#Region " Internal record storage... "
    ''' <summary>
    ''' The record whose buffer is also MyBase.RecordBuffer; CommonInit and SetRecord keep the two
    ''' in step.
    ''' </summary>
    Private mLedgerRecord As LedgerRecord2
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Sets the default file name and initialises the buffers without opening anything or filling a
    ''' key.
    ''' </summary>
    Public Sub New()
        MyBase._fileName = ResourceStrings.Lookup(1287121510)
        Call Me.CommonInit(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal CommissionNumber As String)
        MyBase._fileName = ResourceStrings.Lookup(1287121510)
        Call Me.CommonInit(CommissionNumber, DalleNex.btrOpen.Normal)
        ' CommonInit must already have run, so the base class has its buffers, folder and mode
        ' when the file opens.
        MyBase.OpenTable()
        ' Fills key 0 with the Id held by the newly created record.
        Me.WriteId()
    End Sub

    Public Sub New(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._fileName = ResourceStrings.Lookup(1287121510)
        Call Me.CommonInit(CommissionNumber, Mode)
        MyBase.OpenTable()
        Me.WriteId()
    End Sub

    Public Sub New(ByVal CommissionNumber As String, ByVal psDSNName As String, ByVal Mode As btrOpen)
        ' An empty psDSNName keeps the default table name; a Nothing value would throw on Length.
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287121510)
        End If

        Call Me.CommonInit(CommissionNumber, Mode)
        MyBase.OpenTable()
        Me.WriteId()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287121510)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs first only when the file name starts with the looked-up prefix. CompactInto
        ' then copies into a newly created file, opened through the three-argument constructor in
        ' the same folder and mode, and its result is returned.
        If MyBase._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        Call Me.CreateFile(ResourceStrings.Lookup(1287121527))
        Return Me.CompactInto(Me, New LedgerTable2(Me.GetFolderPath(), ResourceStrings.Lookup(1287121527), MyBase._openMode), ResourceStrings.Lookup(1287121527))
    End Function
    ''' <summary>
    ''' Replaces any previous record with a new one, so contents set earlier are lost.
    ''' </summary>
    Private Sub CommonInit(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._keyPrefix = ResourceStrings.Lookup(1287121474)
        Me.mLedgerRecord = New LedgerRecord2
        MyBase.RecordBuffer = Me.mLedgerRecord._recordBuffer2
        ' The key buffer starts at 4 bytes, the length of key 0's Id.
        MyBase.KeyBuffer = New RecordBuffer(MyBase._keyPrefix & 0, 4)
        Call MyBase.SetFolderPath(CommissionNumber)
        MyBase._openMode = Mode
    End Sub
#End Region

#Region " Local routines to retrieve and save data... "

    Friend Overloads Function OpenTable(ByVal CommissionNumber As String, _
                            ByVal psDSNName As String, _
                            ByVal Mode As DalleNex.btrOpen, _
                            ByVal eTrxId As TransactionIds) As Boolean

        ' Appends the looked-up suffix only when it is absent, so calling with an already suffixed
        ' number leaves it unchanged.
        If Not CommissionNumber.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            CommissionNumber += ResourceStrings.Lookup(1287122108)
        End If

        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287121510)
        End If

        ' Must follow the file-name choice and come before the open, because it resets the buffers
        ' the open relies on.
        Me.CommonInit(CommissionNumber, Mode)
        OpenTable = Me.OpenWithModeAndTransaction(Mode, eTrxId)
        ' Fills key 0 from the new record, whatever the open returned.
        Me.WriteId()
    End Function

    ''' <summary>
    ''' Selects key 0, 4 bytes long, and writes the Id at key offset 0.
    ''' </summary>
    Public Sub PutId(ByVal lId As Integer)
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32(lId, 0)
    End Sub

    Public Sub StoreId(ByVal lId As Integer)
        Me.PutId(lId)
    End Sub

    Public Sub WriteId()
        Me.PutId(Me.GetRecord.GetId())
    End Sub

    ''' <summary>
    ''' Selects key 1, 12 bytes long, and writes the code at key offset 0.
    ''' </summary>
    Public Sub PutCode(ByVal sCode As String)
        MyBase.SetIndex(1, 12)
        MyBase.KeyBuffer.WriteStringRaw(sCode, 0, 12)
    End Sub

    Public Sub StoreCode(ByVal sCode As String)
        Me.PutCode(sCode)
    End Sub

    Public Sub WriteCode()
        Me.PutCode(Me.GetRecord.GetCode())
    End Sub

    ''' <summary>
    ''' Selects key 2, 13 bytes long: the code in bytes 0 to 11 and the kind in byte 12.
    ''' </summary>
    Public Sub PutCodeAndKind(ByVal sCode As String, ByVal sKind As String)
        MyBase.SetIndex(2, 13)
        MyBase.KeyBuffer.WriteStringRaw(sCode, 0, 12)
        MyBase.KeyBuffer.WriteStringRaw(sKind, 12, 1)
    End Sub

    Public Sub StoreCodeAndKind(ByVal sCode As String, ByVal sKind As String)
        Me.PutCodeAndKind(sCode, sKind)
    End Sub

    ''' <summary>
    ''' Builds key 2 from the current record's Code and Kind, so both must be set first.
    ''' </summary>
    Public Sub WriteCodeAndKind()
        Me.PutCodeAndKind(Me.GetRecord.GetCode(), Me.GetRecord.GetKind())
    End Sub

    Public Function GetRecord() As LedgerRecord2
        Return Me.mLedgerRecord
    End Function

    ''' <summary>
    ''' Stores the caller's object itself, so later changes to it are seen by the table.
    ''' </summary>
    Public Sub SetRecord(ByVal LedgerRecord As LedgerRecord2)
        'Populates the record with data
        Me.mLedgerRecord = LedgerRecord
        ' Without this step the base class would keep using the replaced record's buffer.
        MyBase.RecordBuffer = Me.mLedgerRecord._recordBuffer2
    End Sub

#End Region

End Class
