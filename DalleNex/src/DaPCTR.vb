' Maps the PCTRN table's 256-byte record onto typed properties, and wraps the table with opening,
' rebuilding and six key layouts. TransactionRecord2 reads and writes each field at a fixed offset
' in its RecordBuffer. TransactionTable3 holds one record and shares that buffer with the base
' class, so values set through GetRecord are the ones the base class uses. The opening paths run
' CommonInit, open the file, then WriteUniqueId to fill key 0. Each key has three methods: a Put
' method that takes explicit values, a Store alias, and a Write method that copies the values from
' the current record.
#Region "   Record definition..."
Friend NotInheritable Class TransactionRecord2
    Inherits RecordBase
    Implements IMTAPCTRNRecord

    Public Sub New()
        ' The fields fill the 256 bytes exactly, from lUniqueID at 0 to the end of sUnused at 255.
        MyBase._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126404), 256)
    End Sub

    Public Property lUniqueID() As Integer Implements IMTAPCTRNRecord.lUniqueID       '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 0)
        End Set
    End Property
    ''' <summary>
    ''' lProjectID is the first half of key 1.
    ''' </summary>
    Public Property lProjectID() As Integer Implements IMTAPCTRNRecord.lProjectID       '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 4)
        End Set
    End Property
    ''' <summary>
    ''' lCostCodeID is the first half of key 3.
    ''' </summary>
    Public Property lCostCodeID() As Integer Implements IMTAPCTRNRecord.lCostCodeID       '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 8)
        End Set
    End Property
    ''' <summary>
    ''' lBatchNo alone forms key 2.
    ''' </summary>
    Public Property lBatchNo() As Integer Implements IMTAPCTRNRecord.lBatchNo       '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 12)
        End Set
    End Property
    ''' <summary>
    ''' dTrxDate at 16 is the second half of keys 1, 3, 4 and 5, so changing it affects what all
    ''' four Write methods produce.
    ''' </summary>
    Public Property dTrxDate() As Integer Implements IMTAPCTRNRecord.dTrxDate       '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 16)
        End Set
    End Property
    Public Property sTrxSource() As String Implements IMTAPCTRNRecord.sTrxSource       '  As String * 2
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(20, 2)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 20, 2)
        End Set
    End Property
    Public Property sTrxType() As String Implements IMTAPCTRNRecord.sTrxType          '  As String * 1
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(22, 1)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 22, 1)
        End Set
    End Property
    Public Property sTrxSubType() As String Implements IMTAPCTRNRecord.sTrxSubType       '  As String * 1
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(23, 1)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 23, 1)
        End Set
    End Property
    ''' <summary>
    ''' 20 characters from 24 end at 43, before sDescription at 44.
    ''' </summary>
    Public Property sReference() As String Implements IMTAPCTRNRecord.sReference       '  As String * 20
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(24, 20)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 24, 20)
        End Set
    End Property
    ''' <summary>
    ''' 60 characters from 44 end at 103, before lResourceID at 104.
    ''' </summary>
    Public Property sDescription() As String Implements IMTAPCTRNRecord.sDescription       '  As String * 60
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(44, 60)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 44, 60)
        End Set
    End Property
    ''' <summary>
    ''' lResourceID is the first half of key 4.
    ''' </summary>
    Public Property lResourceID() As Integer Implements IMTAPCTRNRecord.lResourceID        '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(104)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 104)
        End Set
    End Property
    ''' <summary>
    ''' A 4-byte Single at 108, followed by the 8-byte Currency rate at 112.
    ''' </summary>
    Public Property sngQuantity() As Single Implements IMTAPCTRNRecord.sngQuantity       '  As Single    '  4
        Get
            Return MyBase._recordBuffer2.ReadSingle(108)
        End Get
        Set(ByVal Value As Single)
            MyBase._recordBuffer2.WriteSingle((Value), 108)
        End Set
    End Property
    Public Property cRate() As Decimal Implements IMTAPCTRNRecord.cRate     '  As Currency  '  8
        Get
            Return MyBase._recordBuffer2.ReadDecimal(112)
        End Get
        Set(ByVal Value As Decimal)
            MyBase._recordBuffer2.WriteDecimal((Value), 112)
        End Set
    End Property
    Public Property cNetAmt() As Decimal Implements IMTAPCTRNRecord.cNetAmt       '  As Currency  '  8
        Get
            Return MyBase._recordBuffer2.ReadDecimal(120)
        End Get
        Set(ByVal Value As Decimal)
            MyBase._recordBuffer2.WriteDecimal((Value), 120)
        End Set
    End Property
    ''' <summary>
    ''' Occupies bytes 128 to 135, directly after cNetAmt at 120.
    ''' </summary>
    Public Property VatAmount() As Decimal Implements IMTAPCTRNRecord.VatAmount       '  As Currency  '  8
        Get
            Return MyBase._recordBuffer2.ReadDecimal(128)
        End Get
        Set(ByVal Value As Decimal)
            MyBase._recordBuffer2.WriteDecimal((Value), 128)
        End Set
    End Property
    ''' <summary>
    ''' lRevCodeID at 136 is the first half of key 5 and the last field before the unmapped tail.
    ''' </summary>
    Public Property lRevCodeID() As Integer Implements IMTAPCTRNRecord.lRevCodeID        '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(136)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 136)
        End Set
    End Property
    ''' <summary>
    ''' 116 characters from 140 reach 255, the last byte of the record; a write here overwrites the
    ''' whole tail.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAPCTRNRecord.sUnused       '  As String * 116
        '  This is the unused area at the end of the record
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(140, 116)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 140, 116)
        End Set
    End Property

    '  Clone the record
    Public Function Clone() As IMTAPCTRNRecord Implements IMTAPCTRNRecord.Clone
        ' The clone gets its own buffer from the constructor, and CopyFrom fills it from this
        ' record, so the two hold separate buffer objects.
        Dim PCTRRecord As New TransactionRecord2

        PCTRRecord._recordBuffer2.CopyFrom((Me._recordBuffer2))

        Return PCTRRecord
    End Function

    Public Function RecordSize() As Integer
        Return MyBase._recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

''' <summary>
''' Extends the TableBase class for the PCTRN table
''' </summary>
Friend NotInheritable Class TransactionTable3
    Inherits TableBase

#Region " Internal record storage... "
    ''' <summary>
    ''' The record whose buffer the base class uses. CommonInit and SetRecord replace it and then
    ''' re-point MyBase.RecordBuffer.
    ''' </summary>
    Private mPCTRNRecord As TransactionRecord2
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Initialises without opening, so no key is filled.
    ''' </summary>
    Public Sub New()
        MyBase._fileName = ResourceStrings.Lookup(1287126418)
        Call Me.CommonInit(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal CommissionNumber As String)
        MyBase._fileName = ResourceStrings.Lookup(1287126418)
        ' CommonInit comes first so the base open finds the buffers, folder and mode in place.
        Call Me.CommonInit(CommissionNumber, DalleNex.btrOpen.Normal)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        ' Fills key 0 from the new record's lUniqueID.
        Me.WriteUniqueId()
    End Sub

    Public Sub New(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._fileName = ResourceStrings.Lookup(1287126418)
        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteUniqueId()
    End Sub

    '  This constructor is used when we want to open multiple
    '  Pctrn files on different databases
    Public Sub New(ByVal CommissionNumber As String, ByVal psDSNName As String, ByVal Mode As btrOpen)
        ' A non-empty psDSNName becomes the file name, otherwise the default is used; a Nothing
        ' value would throw on Length.
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287126418)
        End If

        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteUniqueId()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126418)
        End Get
    End Property
    ''' <summary>
    ''' Zap runs only for file names starting with the looked-up prefix. A new file is then created,
    ''' and CompactInto copies this table into a TransactionTable3 opened on it in the same folder
    ''' and mode, returning CompactInto's result.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Reindexes the database
        If MyBase._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        Call Me.CreateFile(ResourceStrings.Lookup(1287126371))
        Return Me.CompactInto(Me, New TransactionTable3(Me.GetFolderPath(), ResourceStrings.Lookup(1287126371), MyBase._openMode), ResourceStrings.Lookup(1287126371))
    End Function
    ''' <summary>
    ''' Discards any earlier record for a new one, and rebuilds the key buffer.
    ''' </summary>
    Private Sub CommonInit(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        '  Set up local members
        MyBase._keyPrefix = ResourceStrings.Lookup(1287126398)
        Me.mPCTRNRecord = New TransactionRecord2
        '  Set up our base members to point to our record
        '  just for easy access.
        MyBase.RecordBuffer = Me.mPCTRNRecord._recordBuffer2
        ' The name is the key prefix plus 0, and the 4-byte size matches key 0's lUniqueID.
        MyBase.KeyBuffer = New RecordBuffer(MyBase._keyPrefix & 0, 4)
        '  Set the commission
        Call MyBase.SetFolderPath(CommissionNumber)
        MyBase._openMode = Mode
    End Sub
#End Region


#Region " Local routines to retrieve and save SOP Data... "

    Friend Overloads Function OpenTable(ByVal CommissionNumber As String, _
                            ByVal psDSNName As String, _
                            ByVal Mode As DalleNex.btrOpen, _
                            ByVal eTrxId As TransactionIds) As Boolean

        ' Adds the looked-up suffix only when missing, so the suffix is never doubled.
        If Not CommissionNumber.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            CommissionNumber += ResourceStrings.Lookup(1287122108)
        End If

        '  If a dsn has been passed then use it as the
        '   file name, else use the pre-defined tablename
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287126418)
        End If

        ' Resets the record and buffers, so this must follow the file-name choice and precede the
        ' open.
        Me.CommonInit(CommissionNumber, Mode)
        OpenTable = Me.OpenWithModeAndTransaction(Mode, eTrxId)
        ' Fills key 0 whether or not the open succeeded.
        Me.WriteUniqueId()
    End Function

    'Positions the key on the supplied uniqueid
    Public Sub PutUniqueId(ByVal lUniqueID As Integer)
        ' Selects key 0, 4 bytes long, and writes the id at key offset 0.
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32((lUniqueID), 0)
    End Sub

    ''' <summary>
    ''' Store methods are plain aliases of the matching Put methods.
    ''' </summary>
    Public Sub StoreUniqueId(ByVal lUniqueID As Integer)
        Me.PutUniqueId(lUniqueID)
    End Sub

    Public Sub WriteUniqueId()
        ' Uses the current record's lUniqueID, so that field must be set first.
        Me.PutUniqueId(Me.GetRecord.lUniqueID)
    End Sub

    Public Sub PutProjectAndDate(ByVal lProjectID As Integer, ByVal dTrxDate As Integer)
        ' Selects key 1, 8 bytes long: project id in key bytes 0 to 3 and transaction date in
        ' bytes 4 to 7. For example, project 12 and date d are written as two 4-byte integers at
        ' offsets 0 and 4.
        MyBase.SetIndex(1, 8)
        MyBase.KeyBuffer.WriteInt32(lProjectID, 0)
        MyBase.KeyBuffer.WriteInt32(dTrxDate, 4)
    End Sub

    Public Sub StoreProjectAndDate(ByVal lProjectID As Integer, ByVal dTrxDate As Integer)
        Me.PutProjectAndDate(lProjectID, dTrxDate)
    End Sub

    Public Sub WriteProjectAndDate()
        ' Reads both key parts from the current record.
        Me.PutProjectAndDate(Me.GetRecord.lProjectID, Me.GetRecord.dTrxDate)
    End Sub

    Public Sub PutBatchNo(ByVal lBatchNo As Integer)
        ' Key 2 is 4 bytes and holds only the batch number.
        MyBase.SetIndex(2, 4)
        MyBase.KeyBuffer.WriteInt32(lBatchNo, 0)
    End Sub

    Public Sub StoreBatchNo(ByVal lBatchNo As Integer)
        Me.PutBatchNo(lBatchNo)
    End Sub

    Public Sub WriteBatchNo()
        Me.PutBatchNo(Me.GetRecord.lBatchNo)
    End Sub

    Public Sub PutCostCodeAndDate(ByVal lCostCodeID As Integer, ByVal dTrxDate As Integer)
        ' Key 3 has the same 8-byte shape as key 1, with the cost code id first and the date
        ' second.
        MyBase.SetIndex(3, 8)
        MyBase.KeyBuffer.WriteInt32(lCostCodeID, 0)
        MyBase.KeyBuffer.WriteInt32(dTrxDate, 4)
    End Sub

    Public Sub StoreCostCodeAndDate(ByVal lCostCodeID As Integer, ByVal dTrxDate As Integer)
        Me.PutCostCodeAndDate(lCostCodeID, dTrxDate)
    End Sub

    Public Sub WriteCostCodeAndDate()
        ' Builds key 3 from the current record's lCostCodeID and dTrxDate.
        Me.PutCostCodeAndDate(Me.GetRecord.lCostCodeID, Me.GetRecord.dTrxDate)
    End Sub

    Public Sub PutResourceAndDate(ByVal lResourceID As Integer, ByVal dTrxDate As Integer)
        ' Key 4 holds the resource id at bytes 0 to 3 and the date at bytes 4 to 7.
        MyBase.SetIndex(4, 8)
        MyBase.KeyBuffer.WriteInt32(lResourceID, 0)
        MyBase.KeyBuffer.WriteInt32(dTrxDate, 4)
    End Sub

    Public Sub StoreResourceAndDate(ByVal lResourceID As Integer, ByVal dTrxDate As Integer)
        Me.PutResourceAndDate(lResourceID, dTrxDate)
    End Sub

    Public Sub WriteResourceAndDate()
        ' Builds key 4 from the current record's lResourceID and dTrxDate.
        Me.PutResourceAndDate(Me.GetRecord.lResourceID, Me.GetRecord.dTrxDate)
    End Sub

    Public Sub PutRevCodeAndDate(ByVal lRevCodeID As Integer, ByVal dTrxDate As Integer)
        ' Key 5 holds the revision code id at bytes 0 to 3 and the date at bytes 4 to 7.
        MyBase.SetIndex(5, 8)
        MyBase.KeyBuffer.WriteInt32(lRevCodeID, 0)
        MyBase.KeyBuffer.WriteInt32(dTrxDate, 4)
    End Sub

    Public Sub StoreRevCodeAndDate(ByVal lRevCodeID As Integer, ByVal dTrxDate As Integer)
        Me.PutRevCodeAndDate(lRevCodeID, dTrxDate)
    End Sub

    Public Sub WriteRevCodeAndDate()
        ' Builds key 5 from the current record's lRevCodeID and dTrxDate.
        Me.PutRevCodeAndDate(Me.GetRecord.lRevCodeID, Me.GetRecord.dTrxDate)
    End Sub

    Public Function GetRecord() As IMTAPCTRNRecord
        ' Returns the live record, so setting its properties changes the buffer the table uses.
        Return Me.mPCTRNRecord
    End Function

    ''' <summary>
    ''' CType throws InvalidCastException unless the argument is a TransactionRecord2. The object is
    ''' kept by reference, not copied.
    ''' </summary>
    Public Sub SetRecord(ByVal PCTRRecord As IMTAPCTRNRecord)
        'Populates the record with data
        Me.mPCTRNRecord = CType(PCTRRecord, TransactionRecord2)
        ' Re-points the base class; if skipped, it would keep using the old record's buffer.
        MyBase.RecordBuffer = Me.mPCTRNRecord._recordBuffer2
    End Sub


#End Region

End Class
