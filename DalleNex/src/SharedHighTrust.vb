''' <summary>
''' Defines fixed-layout record classes and the table wrappers that read and write them through key
''' buffers. Each record reads and writes typed fields at fixed byte offsets inside its own
''' RecordBuffer. Each table owns one record and shares that record's buffer as its RecordBuffer. It
''' also keeps a separate KeyBuffer, which the Write methods fill after choosing the active key
''' number and length with SetIndex. Constructors that take a path call Open, then OpenTable, then
''' seed key 0 from the current record. ReIndex copies the open table into a freshly created file
''' through CompactInto.
''' </summary>
Friend NotInheritable Class PltopRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPLTOPRecord

    Public Sub New()
        MyBase.New()
        ' The buffer is 100 bytes: the code takes bytes 0–9, three decimals sit 8 bytes apart at
        ' 12, 20 and 28, and the trailing string takes 36–99. Bytes 10–11 belong to no property.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126280), 100)
    End Sub

#Region " Properties "
    Public Property sPLCode() As String Implements DalleNex.IMTAPLTOPRecord.sPLCode
        Get
            ' The field width of 10 matches key 0 of PltopTable, so a code read here can be
            ' written straight into the key.
            sPLCode = _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property

    Public Property OsBalance() As Decimal Implements DalleNex.IMTAPLTOPRecord.OsBalance
        Get
            ' The next field starts at 20, so this decimal has 8 bytes from 12 to 19; the key
            ' methods in PltopTable also use length 8 for it.
            OsBalance = _recordBuffer2.ReadDecimal(12)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 12)
        End Set
    End Property

    Public Property cYTDPurch() As Decimal Implements DalleNex.IMTAPLTOPRecord.cYTDPurch
        Get
            cYTDPurch = _recordBuffer2.ReadDecimal(20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 20)
        End Set
    End Property

    Public Property cLifetimePurch() As Decimal Implements DalleNex.IMTAPLTOPRecord.cLifetimePurch
        Get
            cLifetimePurch = _recordBuffer2.ReadDecimal(28)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 28)
        End Set
    End Property

    Public Property sUnused() As String Implements DalleNex.IMTAPLTOPRecord.sUnused
        Get
            ' Offset 36 plus 64 bytes ends exactly at the 100-byte buffer length set in the
            ' constructor.
            sUnused = _recordBuffer2.ReadStringRaw(36, 64)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 36, 64)
        End Set
    End Property
#End Region

#Region " Methods "
    Public Function Clone() As DalleNex.IMTAPLTOPRecord Implements DalleNex.IMTAPLTOPRecord.Clone
        ' The new record builds its own buffer in its constructor, and CopyFrom then fills it, so
        ' the clone does not hold the original's buffer object.
        Dim theClone As New PltopRecord

        theClone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = theClone
    End Function

    Public Function RecordLength() As Integer
        ' The result is whatever ComputeChecksum returns for the current buffer contents, not a
        ' fixed layout constant.
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
#End Region

End Class

Friend NotInheritable Class PltopTable
    Inherits TableBase

    ''' <summary>
    ''' This record's buffer is also the table's RecordBuffer, so Open and SetRecord always reassign
    ''' the two together to keep them paired.
    ''' </summary>
    Private m_MyRecord As PltopRecord    'local copy

    ''' <summary>
    ''' Only buffers, folder path and open mode are prepared here, with an empty path; the table is
    ''' not opened and no key is seeded.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287126758)
        Open(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal psPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287126758)
        Open(psPath, DalleNex.btrOpen.Normal)
        OpenTable()
        ' Open has just created a fresh record, so key 0 is seeded from whatever code a new buffer
        ' holds.
        WritePlCodeFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287126758)
        Open(psPath, piOpenMode)
        OpenTable()
        WritePlCodeFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal psTable As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        ' An empty table name falls back to the default file name; a Nothing name throws on the
        ' Length call.
        If psTable.Length > 0 Then
            _fileName = psTable
        Else
            _fileName = ResourceStrings.Lookup(1287126758)
        End If
        Open(psPath, piOpenMode)
        OpenTable()
        WritePlCodeFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' This returns the default name even when a constructor or OpenWithTransaction set
            ' _fileName to a different table.
            TableName = ResourceStrings.Lookup(1287126758)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Only a file name with this prefix is zapped before the rebuild; any other name is left
        ' in place.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        ' The target file must exist before the constructor below, because that constructor opens
        ' it through OpenTable.
        CreateFile(ResourceStrings.Lookup(1287126775))
        ' The new table uses the same folder and open mode as this one, and the Boolean from
        ' CompactInto becomes the ReIndex result.
        ReIndex = CompactInto(Me, New PltopTable(GetFolderPath(), ResourceStrings.Lookup(1287126775), _openMode), ResourceStrings.Lookup(1287126775))
    End Function

    Private Sub Open(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        ' _keyPrefix must be set before KeyBuffer is built, because the buffer name is the prefix
        ' with the integer 0 appended as text.
        _keyPrefix = ResourceStrings.Lookup(1287126722)
        m_MyRecord = New PltopRecord()
        ' Table reads and writes now go into the record's buffer, so the record properties see
        ' each fetched row.
        RecordBuffer = m_MyRecord._recordBuffer2
        ' A length of 10 covers the longest key, key 0; keys 1 to 3 use only the first 8 bytes.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 10)
        SetFolderPath(psPath)
        _openMode = piOpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal psPath As String, ByVal psTableName As String, ByVal piOpenMode As DalleNex.btrOpen, ByVal piTrxID As DalleNex.TransactionIds) As Boolean
        ' The path gets the looked-up suffix unless it already ends with it, so a repeated call
        ' does not add it twice.
        If Not psPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            psPath = psPath & ResourceStrings.Lookup(1287122108)
        End If

        If psTableName.Length > 0 Then
            _fileName = psTableName
        Else
            _fileName = ResourceStrings.Lookup(1287126758)
        End If
        Open(psPath, piOpenMode)
        ' The result is the open status, yet key 0 is still seeded from the record whether the
        ' open succeeded or not.
        OpenWithTransaction = OpenWithModeAndTransaction(piOpenMode, piTrxID)
        WritePlCodeFromRecord()
    End Function

    Public Sub WritePlCode(ByVal pPLCode As String)
        ' SetIndex picks key number 0 with length 10, and the code then fills those same 10 bytes
        ' of KeyBuffer.
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(pPLCode, 0, 10)
    End Sub
    ''' <summary>
    ''' This does the same as WritePlCode; the Set and Write pairs below repeat that pattern for
    ''' each key.
    ''' </summary>
    Public Sub SetPlCode(ByVal pPLCode As String)
        WritePlCode(pPLCode)
    End Sub

    Public Sub WritePlCodeFromRecord()
        WritePlCode(GetRecord().sPLCode)
    End Sub

    Public Sub WriteOsBalance(ByVal pOSBal As Decimal)
        ' Key 1 uses 8 bytes, the same width the record gives OsBalance between offsets 12 and 20.
        SetIndex(1, 8)
        KeyBuffer.WriteDecimal(pOSBal, 0)
    End Sub
    Public Sub SetOsBalance(ByVal pOSBal As Decimal)
        WriteOsBalance(pOSBal)
    End Sub

    Public Sub WriteOsBalanceFromRecord()
        WriteOsBalance(GetRecord().OsBalance)
    End Sub

    Public Sub WriteYtdPurchases(ByVal pYTDPurch As Decimal)
        ' Key 2 uses the 8-byte width of the YTD purchases field at record offset 20.
        SetIndex(2, 8)
        KeyBuffer.WriteDecimal(pYTDPurch, 0)
    End Sub
    Public Sub SetYtdPurchases(ByVal pYTDPurch As Decimal)
        WriteYtdPurchases(pYTDPurch)
    End Sub

    Public Sub WriteYtdPurchasesFromRecord()
        WriteYtdPurchases(GetRecord().cYTDPurch)
    End Sub

    Public Sub WriteLifetimePurchases(ByVal pLifetimePurch As Decimal)
        ' Key 3 uses the 8-byte width of the lifetime field at record offset 28.
        SetIndex(3, 8)
        KeyBuffer.WriteDecimal(pLifetimePurch, 0)
    End Sub
    Public Sub SetLifetimePurchases(ByVal pLifetimePurch As Decimal)
        WriteLifetimePurchases(pLifetimePurch)
    End Sub

    Public Sub WriteLifetimePurchasesFromRecord()
        WriteLifetimePurchases(GetRecord().cLifetimePurch)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAPLTOPRecord
        ' The live record is returned, not a copy, so setting its properties writes straight into
        ' the table's RecordBuffer.
        GetRecord = m_MyRecord
    End Function

    Public Sub SetRecord(ByVal value As DalleNex.IMTAPLTOPRecord)
        ' CType throws if the value is a different implementation of the interface. A Nothing
        ' value fails on the buffer access below.
        m_MyRecord = CType(value, PltopRecord)
        RecordBuffer = m_MyRecord._recordBuffer2
    End Sub

End Class

Friend NotInheritable Class Upf1Table
    Inherits TableBase

    ''' <summary>
    ''' This record's buffer also serves as the table's RecordBuffer, and Open and SetRecord
    ''' reassign both together.
    ''' </summary>
    Private m_MyRecord As UserSettingsRecord    'local copy

    ''' <summary>
    ''' This constructor only prepares buffers with an empty path; the file is not opened and no key
    ''' is seeded.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123004)
        Open(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal psPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123004)
        Open(psPath, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteUserNameFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123004)
        Open(psPath, piOpenMode)
        OpenTable()
        WriteUserNameFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal psTable As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        ' An empty name selects the default file name, while Nothing throws on Length.
        If psTable.Length > 0 Then
            _fileName = psTable
        Else
            _fileName = ResourceStrings.Lookup(1287123004)
        End If
        Open(psPath, piOpenMode)
        OpenTable()
        WriteUserNameFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' The default name is returned regardless of any override stored in _fileName.
            TableName = ResourceStrings.Lookup(1287123004)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' The file is zapped only when its name starts with the looked-up prefix; then the rebuild
        ' target is created before the new table opens it.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        CreateFile(ResourceStrings.Lookup(1287122956))
        ReIndex = CompactInto(Me, New Upf1Table(GetFolderPath(), ResourceStrings.Lookup(1287122956), _openMode), ResourceStrings.Lookup(1287122956))
    End Function

    Private Sub Open(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122970)
        m_MyRecord = New UserSettingsRecord()
        RecordBuffer = m_MyRecord._recordBuffer2
        ' The key buffer is 12 bytes long, while the only key written here uses the first 3.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 12)
        SetFolderPath(psPath)
        _openMode = piOpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal psPath As String, ByVal psTableName As String, ByVal piOpenMode As DalleNex.btrOpen, ByVal piTrxID As DalleNex.TransactionIds) As Boolean
        ' The suffix is appended only when it is missing, and the key is seeded after the open
        ' whether or not the open succeeded.
        If Not psPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            psPath = psPath & ResourceStrings.Lookup(1287122108)
        End If

        If psTableName.Length > 0 Then
            _fileName = psTableName
        Else
            _fileName = ResourceStrings.Lookup(1287123004)
        End If
        Open(psPath, piOpenMode)
        OpenWithTransaction = OpenWithModeAndTransaction(piOpenMode, piTrxID)
        WriteUserNameFromRecord()
    End Function

    Public Sub WriteUserName(ByVal pUserName As String)
        ' Key 0 is three characters wide; SetIndex and WriteStringRaw must use the same length.
        SetIndex(0, 3)
        KeyBuffer.WriteStringRaw(pUserName, 0, 3)
    End Sub
    Public Sub SetUserName(ByVal pUserName As String)
        WriteUserName(pUserName)
    End Sub

    Public Sub WriteUserNameFromRecord()
        WriteUserName(GetRecord().sUserName)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAUPF1Record
        GetRecord = m_MyRecord
    End Function

    Public Sub SetRecord(ByVal value As DalleNex.IMTAUPF1Record)
        ' A different implementation makes CType throw. Nothing leaves no record, so the buffer
        ' access below fails.
        m_MyRecord = CType(value, UserSettingsRecord)
        RecordBuffer = m_MyRecord._recordBuffer2
    End Sub

End Class

Friend NotInheritable Class V201Record
    Inherits RecordBase
    Implements DalleNex.IMTAV201Record

    Public Sub New()
        MyBase.New()
        ' The buffer is 256 bytes, with a 3-character type at offset 0 followed by the indexed
        ' rate fields starting at offset 3.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123435), 256)
    End Sub

#Region " Properties "
    Public Property sType() As String Implements DalleNex.IMTAV201Record.sType
        Get
            ' This 3-character width matches key 0 in V201Table, so WriteTypeFromRecord can copy
            ' it into the key unchanged.
            sType = _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 3)
        End Set
    End Property

    ''' <summary>
    ''' This indexed property is not part of the interface, so only callers holding V201Record
    ''' itself can reach it.
    ''' </summary>
    Public Property sRate(ByVal index1 As Integer) As String
        Get
            ' index1 picks the element within the field area starting at offset 3. The get and set
            ' pass the same remaining arguments, so they must be changed together.
            sRate = _recordBuffer2.ReadStringField(3, index1, 3, ResourceStrings.Lookup(1287122163), 1, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 3, index1, 3, ResourceStrings.Lookup(1287122163), 1, 20)
        End Set
    End Property
#End Region

#Region " Methods "
    Public Function Clone() As DalleNex.IMTAV201Record Implements DalleNex.IMTAV201Record.Clone
        Dim theClone As New V201Record

        ' The clone's buffer comes from its own constructor and is only filled from this one.
        theClone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = theClone
    End Function

    Public Function RecordLength() As Integer
        ' The result is whatever ComputeChecksum returns for the current 256-byte contents.
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
#End Region

End Class

Friend NotInheritable Class V201Table
    Inherits TableBase

    ''' <summary>
    ''' This record and the table's RecordBuffer share one buffer, so reads and writes through
    ''' either side meet.
    ''' </summary>
    Private m_MyRecord As V201Record    'local copy

    ''' <summary>
    ''' With no path the table is not opened and no key is seeded; only buffers and the open mode
    ''' are set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123448)
        Open(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal psPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123448)
        Open(psPath, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteTypeFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123448)
        Open(psPath, piOpenMode)
        OpenTable()
        WriteTypeFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal psTable As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        ' An empty name falls back to the default file name, and Nothing throws on Length.
        If psTable.Length > 0 Then
            _fileName = psTable
        Else
            _fileName = ResourceStrings.Lookup(1287123448)
        End If
        Open(psPath, piOpenMode)
        OpenTable()
        WriteTypeFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' The default name is returned even when _fileName holds an override.
            TableName = ResourceStrings.Lookup(1287123448)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Only names with this prefix are zapped. CreateFile must run before the V201Table
        ' constructor opens the target file.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        CreateFile(ResourceStrings.Lookup(1287123400))
        ReIndex = CompactInto(Me, New V201Table(GetFolderPath(), ResourceStrings.Lookup(1287123400), _openMode), ResourceStrings.Lookup(1287123400))
    End Function

    Private Sub Open(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        ' The prefix goes into the key buffer name, so it must be set before KeyBuffer is built.
        _keyPrefix = ResourceStrings.Lookup(1287123366)
        m_MyRecord = New V201Record()
        RecordBuffer = m_MyRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 12)
        SetFolderPath(psPath)
        _openMode = piOpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal psPath As String, ByVal psTableName As String, ByVal piOpenMode As DalleNex.btrOpen, ByVal piTrxID As DalleNex.TransactionIds) As Boolean
        ' The suffix is appended only when missing; the key is seeded from a freshly created
        ' record after the open attempt.
        If Not psPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            psPath = psPath & ResourceStrings.Lookup(1287122108)
        End If

        If psTableName.Length > 0 Then
            _fileName = psTableName
        Else
            _fileName = ResourceStrings.Lookup(1287123448)
        End If
        Open(psPath, piOpenMode)
        OpenWithTransaction = OpenWithModeAndTransaction(piOpenMode, piTrxID)
        WriteTypeFromRecord()
    End Function

    Public Sub WriteType(ByVal pType As String)
        ' Key 0 is 3 characters, the same width as sType at record offset 0.
        SetIndex(0, 3)
        KeyBuffer.WriteStringRaw(pType, 0, 3)
    End Sub
    Public Sub SetType(ByVal pType As String)
        WriteType(pType)
    End Sub

    Public Sub WriteTypeFromRecord()
        WriteType(GetRecord().sType)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAV201Record
        GetRecord = m_MyRecord
    End Function

    Public Sub SetRecord(ByVal value As DalleNex.IMTAV201Record)
        ' CType rejects other implementations, and Nothing fails when its buffer is read.
        m_MyRecord = CType(value, V201Record)
        RecordBuffer = m_MyRecord._recordBuffer2
    End Sub

End Class

Friend NotInheritable Class VatTable3
    Inherits TableBase

    ''' <summary>
    ''' This record's buffer is shared as the table's RecordBuffer, so Open and SetRecord reset
    ''' both.
    ''' </summary>
    Private m_MyRecord As VatRecord3    'local copy

    ''' <summary>
    ''' This constructor prepares buffers with an empty path, without opening the file or seeding a
    ''' key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123335)
        Open(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal psPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123335)
        Open(psPath, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteLBatchFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287123335)
        Open(psPath, piOpenMode)
        OpenTable()
        WriteLBatchFromRecord()
    End Sub

    Public Sub New(ByVal psPath As String, ByVal psTable As String, ByVal piOpenMode As DalleNex.btrOpen)
        MyBase.New()
        ' An empty name falls back to the default, and Nothing throws on Length.
        If psTable.Length > 0 Then
            _fileName = psTable
        Else
            _fileName = ResourceStrings.Lookup(1287123335)
        End If
        Open(psPath, piOpenMode)
        OpenTable()
        WriteLBatchFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' The default name is returned whatever _fileName holds.
            TableName = ResourceStrings.Lookup(1287123335)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Only a prefixed name is zapped, and the target file is created before the new VatTable3
        ' opens it.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        CreateFile(ResourceStrings.Lookup(1287123350))
        ReIndex = CompactInto(Me, New VatTable3(GetFolderPath(), ResourceStrings.Lookup(1287123350), _openMode), ResourceStrings.Lookup(1287123350))
    End Function

    Private Sub Open(ByVal psPath As String, ByVal piOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287123303)
        m_MyRecord = New VatRecord3()
        RecordBuffer = m_MyRecord._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        SetFolderPath(psPath)
        _openMode = piOpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal psPath As String, ByVal psTableName As String, ByVal piOpenMode As DalleNex.btrOpen, ByVal piTrxID As DalleNex.TransactionIds) As Boolean
        If Not psPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            psPath = psPath & ResourceStrings.Lookup(1287122108)
        End If

        If psTableName.Length > 0 Then
            _fileName = psTableName
        Else
            _fileName = ResourceStrings.Lookup(1287123335)
        End If
        Open(psPath, piOpenMode)
        OpenWithTransaction = OpenWithModeAndTransaction(piOpenMode, piTrxID)
        WriteLBatchFromRecord()
    End Function

    Public Sub WriteLBatch(ByVal pBatch As Integer)
        ' Key 0 is a single 4-byte integer, so both the length and the offset line up with
        ' WriteInt32 at 0.
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(pBatch, 0)
    End Sub
    Public Sub SetLBatch(ByVal pBatch As Integer)
        WriteLBatch(pBatch)
    End Sub

    Public Sub WriteLBatchFromRecord()
        WriteLBatch(GetRecord().lBatch)
    End Sub

    Public Sub WriteDBatchDate(ByVal pBatchDate As Integer)
        ' Key 1 also holds one 4-byte integer at offset 0, taken from the record's dBatchDate when
        ' seeded from the record.
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(pBatchDate, 0)
    End Sub
    Public Sub SetDBatchDate(ByVal pBatchDate As Integer)
        WriteDBatchDate(pBatchDate)
    End Sub

    Public Sub WriteDBatchDateFromRecord()
        WriteDBatchDate(GetRecord().dBatchDate)
    End Sub

    Public Sub WriteYenCountryVat(ByVal pYEN As String, ByVal pCountry As String, ByVal pVATNum As String)
        ' The three parts fill the key end to end: 1 byte at 0, 3 at 1 and 20 at 4, giving 24.
        SetIndex(2, 24)
        KeyBuffer.WriteStringRaw(pYEN, 0, 1)
        KeyBuffer.WriteStringRaw(pCountry, 1, 3)
        KeyBuffer.WriteStringRaw(pVATNum, 4, 20)
    End Sub
    Public Sub SetYenCountryVat(ByVal pYEN As String, ByVal pCountry As String, ByVal pVATNum As String)
        WriteYenCountryVat(pYEN, pCountry, pVATNum)
    End Sub

    Public Sub WriteYenCountryVatFromRecord()
        WriteYenCountryVat(GetRecord().YenFlag, GetRecord().sCountry, GetRecord().sVATNum)
    End Sub

    Public Sub WriteCodeAndNumber(ByVal pRetDate As String, ByVal pBatchDate As Integer)
        ' Key 3 is an 8-character string followed by an integer at offset 8; 8 plus 4 bytes gives
        ' the length of 12.
        SetIndex(3, 12)
        KeyBuffer.WriteStringRaw(pRetDate, 0, 8)
        KeyBuffer.WriteInt32(pBatchDate, 8)
    End Sub
    Public Sub SetCodeAndNumber(ByVal pRetDate As String, ByVal pBatchDate As Integer)
        WriteCodeAndNumber(pRetDate, pBatchDate)
    End Sub

    ''' <summary>
    ''' This builds key 3 from the record's sRetDate and dBatchDate.
    ''' </summary>
    Public Sub WriteRetDateAndBatchDate()
        WriteCodeAndNumber(GetRecord().sRetDate, GetRecord().dBatchDate)
    End Sub

    Public Sub WriteCurrentAndBatch(ByVal pCurrent As String, ByVal pBatch As Integer)
        ' Key 4 is 8 bytes long: 1 character at offset 0 and an integer at offset 4. This method
        ' leaves bytes 1 to 3 unwritten.
        SetIndex(4, 8)
        KeyBuffer.WriteStringRaw(pCurrent, 0, 1)
        KeyBuffer.WriteInt32(pBatch, 4)
    End Sub
    Public Sub SetCurrentAndBatch(ByVal pCurrent As String, ByVal pBatch As Integer)
        WriteCurrentAndBatch(pCurrent, pBatch)
    End Sub

    Public Sub WriteCurrentAndBatchFromRecord()
        WriteCurrentAndBatch(GetRecord().sCurrent, GetRecord().lBatch)
    End Sub

    Public Sub WriteYenEcsSource(ByVal pYEN As String, ByVal pECSLDate As String, ByVal pSource As String)
        ' The parts run 1 byte at 0, 20 at 1 and 2 at 21, giving 23, which is the length passed to
        ' SetIndex.
        SetIndex(5, 23)
        KeyBuffer.WriteStringRaw(pYEN, 0, 1)
        KeyBuffer.WriteStringRaw(pECSLDate, 1, 20)
        KeyBuffer.WriteStringRaw(pSource, 21, 2)
    End Sub
    Public Sub SetYenEcsSource(ByVal pYEN As String, ByVal pECSLDate As String, ByVal pSource As String)
        WriteYenEcsSource(pYEN, pECSLDate, pSource)
    End Sub

    Public Sub WriteYenEcsSourceFromRecord()
        ' All three parts are read from the same live record, so it must be fully populated before
        ' this call.
        WriteYenEcsSource(GetRecord().YenFlag, GetRecord().sECSLDate, GetRecord().sSource)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAVATRecord
        GetRecord = m_MyRecord
    End Function

    Public Sub SetRecord(ByVal value As DalleNex.IMTAVATRecord)
        ' CType fails for other implementations, and Nothing fails on the buffer access below.
        m_MyRecord = CType(value, VatRecord3)
        RecordBuffer = m_MyRecord._recordBuffer2
    End Sub

End Class
