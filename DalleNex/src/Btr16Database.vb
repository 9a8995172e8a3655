#Region "Class BatchClearTable definition."

''' <summary>
''' Class used as recordset for table IMTWCLR
''' </summary>
Friend NotInheritable Class BatchClearTable
    Inherits TableBase

    ''' <summary>
    ''' Backing record for this table. INIT creates it, AssignBatchRecord replaces it, and
    ''' RefreshBatchDate and RefreshBatch read their key values from it.
    ''' </summary>
    Private ilocalImtwclr As BatchClearRecord

    ''' <summary>
    ''' Builds the object without opening anything. The folder path is set from String.Empty, and
    ''' neither OpenTable nor RefreshBatchDate runs, so the key buffer still holds only what INIT
    ''' wrote into it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = "IMTWCLR"
        INIT(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens the default file in the given folder in Normal mode, then seeds the index 0 key from
    ''' the record's batch date. _fileName is assigned before INIT and OpenTable because it is the
    ''' name that gets opened.
    ''' </summary>
    Public Sub New(ByVal databasePath As String)
        MyBase.New()
        _fileName = "IMTWCLR"
        INIT(databasePath, btrOpen.Normal)
        OpenTable()
        RefreshBatchDate()
    End Sub
    ''' <summary>
    ''' Same steps as the single-path constructor, but the caller chooses the open mode. INIT stores
    ''' that mode in _openMode, where ReIndex later reads it.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal openMode As btrOpen)
        MyBase.New()
        _fileName = "IMTWCLR"
        INIT(databasePath, openMode)
        OpenTable()
        RefreshBatchDate()
    End Sub
    ''' <summary>
    ''' An empty optionalTableName falls back to the fixed default name. A Nothing value throws at
    ''' .Length, so callers must pass String.Empty instead. ReIndex uses this overload to open its
    ''' target file under another name.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen)
        MyBase.New()
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTWCLR"
        End If
        INIT(databasePath, openMode)
        OpenTable()
        RefreshBatchDate()
    End Sub
    ''' <summary>
    ''' Returns the fixed name even when _fileName was replaced through optionalTableName, so code
    ''' that needs the file actually opened must read _fileName, not this property.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "IMTWCLR"
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the table by copying into a new file. If the current file name begins with the
    ''' looked-up prefix, Zap is called first. A file is then created under a looked-up name, a
    ''' second table is opened on it in the same folder and mode, and CompactInto's result is
    ''' returned. One lookup supplies the name for CreateFile, the new table and CompactInto, so all
    ''' three must stay in step.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287113078))
        Return CompactInto(Me, New BatchClearTable(GetFolderPath(), ResourceStrings.Lookup(1287113078), _openMode), ResourceStrings.Lookup(1287113078))
    End Function

    ''' <summary>
    ''' Shared setup for every constructor and for OpenWithTransaction. It must run after _fileName
    ''' is set and before any open call. It always creates a new record, so a record installed
    ''' earlier through AssignBatchRecord is dropped when the table is reopened this way.
    ''' </summary>
    Private Sub INIT(ByVal databaseFilePath As String, ByVal openMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113031)
        ilocalImtwclr = New BatchClearRecord
        ' RecordBuffer becomes the very object held in the record's _recordBuffer2. Property
        ' writes on the record therefore change the same bytes the table works with.
        RecordBuffer = ilocalImtwclr._recordBuffer2
        ' The key buffer starts at 4 bytes, the same length SetIndex(0, 4) selects for the
        ' batch-date key.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(databaseFilePath)
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Opens the table within the transaction given by origin. Unlike the constructors, it first
    ''' makes the path end with the looked-up suffix, appending it only when missing so an
    ''' already-suffixed path is unchanged. The key refresh runs whether or not
    ''' OpenWithModeAndTransaction succeeded, and that call's result is what the caller receives.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal databaseFilePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen, ByVal origin As TransactionIds) As Boolean
        If (databaseFilePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False) Then databaseFilePath &= ResourceStrings.Lookup(1287122108)
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTWCLR"
        End If
        INIT(databaseFilePath, openMode)
        OpenWithTransaction = OpenWithModeAndTransaction(openMode, origin)
        RefreshBatchDate()
    End Function

    ''' <summary>
    ''' Selects index 0 with a 4-byte key, then stores the integer at key offset 0. SetIndex comes
    ''' first so the write lands in the key for the chosen index.
    ''' </summary>
    Public Sub SetBatchDate(ByVal rBatchDate As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(rBatchDate, 0)
    End Sub

    ''' <summary>
    ''' Same effect as SetBatchDate; it only forwards its argument.
    ''' </summary>
    Public Sub WriteBatchDate(ByVal rBatchDate As Integer)
        SetBatchDate(rBatchDate)
    End Sub

    ''' <summary>
    ''' Copies the record's dBatchDate into the index 0 key, so a following keyed operation uses the
    ''' record's current value. It also leaves index 0 selected.
    ''' </summary>
    Public Sub RefreshBatchDate()
        SetBatchDate(GetBatchRecord().dBatchDate)
    End Sub

    ''' <summary>
    ''' Index 1 is also a 4-byte integer key at offset 0. After this call index 1 is the current
    ''' index.
    ''' </summary>
    Public Sub SetBatch(ByVal rBatch As Int32)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(rBatch, 0)
    End Sub

    Public Sub WriteBatch(ByVal rBatch As Int32)
        SetBatch(rBatch)
    End Sub

    ''' <summary>
    ''' Re-keys on index 1 from the record's lBatch. Afterwards the batch-date index is no longer
    ''' the selected one.
    ''' </summary>
    Public Sub RefreshBatch()
        SetBatch(GetBatchRecord().lBatch)
    End Sub

    ''' <summary>
    ''' Returns the live record, not a copy, so edits made through the interface change the bytes
    ''' the table uses.
    ''' </summary>
    Public Function GetBatchRecord() As DalleNex.IMTWCLRRecord
        Return ilocalImtwclr
    End Function
    ''' <summary>
    ''' The client must be a BatchClearRecord: CType throws InvalidCastException for another
    ''' implementation, and a Nothing client fails when _recordBuffer2 is read. The key buffer is
    ''' not touched, so call a Refresh method afterwards if the key should follow the new record.
    ''' </summary>
    Public Sub AssignBatchRecord(ByVal client As DalleNex.IMTWCLRRecord)
        ilocalImtwclr = CType(client, BatchClearRecord)
        RecordBuffer = ilocalImtwclr._recordBuffer2
    End Sub

End Class
#End Region

#Region "Class AccountPeriodTable definition."

''' <summary>
''' Table wrapper whose default file name, key prefix and ReIndex target name all come from
''' ResourceStrings lookups instead of literals. Its record is a TextBlockRecord, and it has two
''' indexes: a 4-byte integer key and an 8-byte key built from two integers.
''' </summary>
Friend NotInheritable Class AccountPeriodTable
    Inherits TableBase

    ''' <summary>
    ''' Backing record. RefreshAccountPeriod and RefreshPeriodValues build their keys from its
    ''' GetFirstValue and GetSecondValue results.
    ''' </summary>
    Private ilocalAccountPeriod As TextBlockRecord

    ''' <summary>
    ''' Sets up state only; no file is opened and no key is seeded from the record.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119434)
        INIT(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode, then seeds the index 0 key from the record's first value.
    ''' </summary>
    Public Sub New(ByVal databasePath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119434)
        INIT(databasePath, btrOpen.Normal)
        OpenTable()
        RefreshAccountPeriod()
    End Sub
    ''' <summary>
    ''' Same as the single-path constructor, with the caller's open mode kept in _openMode.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal openMode As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119434)
        INIT(databasePath, openMode)
        OpenTable()
        RefreshAccountPeriod()
    End Sub
    ''' <summary>
    ''' An empty optionalTableName selects the looked-up default name; Nothing throws at .Length.
    ''' ReIndex passes its target name through this overload.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen)
        MyBase.New()
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = ResourceStrings.Lookup(1287119434)
        End If
        INIT(databasePath, openMode)
        OpenTable()
        RefreshAccountPeriod()
    End Sub
    ''' <summary>
    ''' Returns the looked-up default even when _fileName holds another name.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287119434)
        End Get
    End Property

    ''' <summary>
    ''' Same Zap, create and compact sequence as the other tables, using this class's own looked-up
    ''' target name in all three places.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287119451))
        Return CompactInto(Me, New AccountPeriodTable(GetFolderPath(), ResourceStrings.Lookup(1287119451), _openMode), ResourceStrings.Lookup(1287119451))
    End Function

    ''' <summary>
    ''' The initial 4-byte key buffer matches index 0. Index 1 needs 8 bytes, which SetPeriodValues
    ''' requests through SetIndex(1, 8).
    ''' </summary>
    Private Sub INIT(ByVal databaseFilePath As String, ByVal openMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287119414)
        ilocalAccountPeriod = New TextBlockRecord
        RecordBuffer = ilocalAccountPeriod._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(databaseFilePath)
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Adds the looked-up suffix to the path when it is missing, then opens in a transaction. The
    ''' index 0 refresh runs after the open regardless of its result.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal databaseFilePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen, ByVal origin As TransactionIds) As Boolean
        If (databaseFilePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False) Then databaseFilePath &= ResourceStrings.Lookup(1287122108)
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = ResourceStrings.Lookup(1287119434)
        End If
        INIT(databaseFilePath, openMode)
        OpenWithTransaction = OpenWithModeAndTransaction(openMode, origin)
        RefreshAccountPeriod()
    End Function

    ''' <summary>
    ''' Index 0 key: the period is a 4-byte integer at key offset 0.
    ''' </summary>
    Public Sub SetAccountPeriod(ByVal rPeriod As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(rPeriod, 0)
    End Sub

    ''' <summary>
    ''' Forwards to SetAccountPeriod unchanged.
    ''' </summary>
    Public Sub WriteAccountPeriod(ByVal rPeriod As Integer)
        SetAccountPeriod(rPeriod)
    End Sub

    ''' <summary>
    ''' Seeds the index 0 key from the record's GetFirstValue.
    ''' </summary>
    Public Sub RefreshAccountPeriod()
        SetAccountPeriod(GetAccountPeriodRecord().GetFirstValue())
    End Sub

    ''' <summary>
    ''' Index 1 is a composite of two 4-byte integers: rValue1 at key offset 0 and rValue2 at offset
    ''' 4. For example, arguments 3 and 7 put 3 in key bytes 0-3 and 7 in bytes 4-7. SetIndex is
    ''' called first so the 8-byte length is in force before the second write at offset 4.
    ''' </summary>
    Public Sub SetPeriodValues(ByVal rValue1 As Integer, ByVal rValue2 As Integer)
        SetIndex(1, 8)
        KeyBuffer.WriteInt32(rValue1, 0)
        KeyBuffer.WriteInt32(rValue2, 4)
    End Sub

    ''' <summary>
    ''' Forwards to SetPeriodValues unchanged.
    ''' </summary>
    Public Sub WritePeriodValues(ByVal rValue1 As Integer, ByVal rValue2 As Integer)
        SetPeriodValues(rValue1, rValue2)
    End Sub

    ''' <summary>
    ''' The getter values are crossed relative to the parameter names: GetSecondValue goes to key
    ''' offset 0 and GetFirstValue to offset 4. With a first value of 3 and a second value of 7, the
    ''' key holds 7 in bytes 0-3 and 3 in bytes 4-7.
    ''' </summary>
    Public Sub RefreshPeriodValues()
        SetPeriodValues(GetAccountPeriodRecord().GetSecondValue(), GetAccountPeriodRecord().GetFirstValue())
    End Sub

    ''' <summary>
    ''' Returns the concrete TextBlockRecord, where the other tables here return an interface type.
    ''' </summary>
    Public Function GetAccountPeriodRecord() As TextBlockRecord
        Return ilocalAccountPeriod
    End Function
    ''' <summary>
    ''' No cast is needed because the parameter is already a TextBlockRecord. A Nothing client still
    ''' fails when _recordBuffer2 is read, and the key buffer is not refreshed.
    ''' </summary>
    Public Sub AssignAccountPeriodRecord(ByVal client As TextBlockRecord)
        ilocalAccountPeriod = client
        RecordBuffer = ilocalAccountPeriod._recordBuffer2
    End Sub

End Class
#End Region

#Region "Class EffectiveDateTable definition."

''' <summary>
''' Wraps a table keyed only by a single 4-byte integer. Its record class is InterestRateRecord,
''' exposed as IMTAODINTRecord, and its file name, key prefix and ReIndex target come from
''' ResourceStrings lookups.
''' </summary>
Friend NotInheritable Class EffectiveDateTable
    Inherits TableBase

    ''' <summary>
    ''' Backing record. RefreshEffectiveDate reads dEffectiveDate from it through the interface.
    ''' </summary>
    Private ilocalEffectiveDate As InterestRateRecord

    ''' <summary>
    ''' Sets up state only; no open and no key seeding.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119378)
        INIT(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode and seeds index 0 from the record's dEffectiveDate.
    ''' </summary>
    Public Sub New(ByVal databasePath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119378)
        INIT(databasePath, btrOpen.Normal)
        OpenTable()
        RefreshEffectiveDate()
    End Sub
    ''' <summary>
    ''' As the single-path constructor, with a caller-chosen open mode stored for ReIndex.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal openMode As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287119378)
        INIT(databasePath, openMode)
        OpenTable()
        RefreshEffectiveDate()
    End Sub
    ''' <summary>
    ''' An empty optionalTableName selects the looked-up default; Nothing throws at .Length.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen)
        MyBase.New()
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = ResourceStrings.Lookup(1287119378)
        End If
        INIT(databasePath, openMode)
        OpenTable()
        RefreshEffectiveDate()
    End Sub
    ''' <summary>
    ''' Always the looked-up default name, whatever _fileName holds.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287119378)
        End Get
    End Property

    ''' <summary>
    ''' Zaps when the file name has the looked-up prefix, creates the target file, opens a second
    ''' table on it in the same folder and mode, and returns CompactInto's result.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287119843))
        Return CompactInto(Me, New EffectiveDateTable(GetFolderPath(), ResourceStrings.Lookup(1287119843), _openMode), ResourceStrings.Lookup(1287119843))
    End Function

    ''' <summary>
    ''' The key buffer length of 4 equals the only key this class selects, SetIndex(0, 4).
    ''' </summary>
    Private Sub INIT(ByVal databaseFilePath As String, ByVal openMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287119870)
        ilocalEffectiveDate = New InterestRateRecord
        RecordBuffer = ilocalEffectiveDate._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(databaseFilePath)
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Suffix check, then a transactional open. The refresh runs afterwards even if the open
    ''' returned False.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal databaseFilePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen, ByVal origin As TransactionIds) As Boolean
        If (databaseFilePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False) Then databaseFilePath &= ResourceStrings.Lookup(1287122108)
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = ResourceStrings.Lookup(1287119378)
        End If
        INIT(databaseFilePath, openMode)
        OpenWithTransaction = OpenWithModeAndTransaction(openMode, origin)
        RefreshEffectiveDate()
    End Function

    ''' <summary>
    ''' Index 0 key: a 4-byte integer at offset 0.
    ''' </summary>
    Public Sub SetEffectiveDate(ByVal rEffectiveDate As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(rEffectiveDate, 0)
    End Sub

    ''' <summary>
    ''' Forwards to SetEffectiveDate unchanged.
    ''' </summary>
    Public Sub WriteEffectiveDate(ByVal rEffectiveDate As Integer)
        SetEffectiveDate(rEffectiveDate)
    End Sub

    ''' <summary>
    ''' Copies the record's dEffectiveDate into the index 0 key.
    ''' </summary>
    Public Sub RefreshEffectiveDate()
        SetEffectiveDate(GetEffectiveDateRecord().dEffectiveDate)
    End Sub

    ''' <summary>
    ''' Returns the live record as its interface, not a copy.
    ''' </summary>
    Public Function GetEffectiveDateRecord() As DalleNex.IMTAODINTRecord
        Return ilocalEffectiveDate
    End Function
    ''' <summary>
    ''' The client must be an InterestRateRecord or the CType throws. RecordBuffer is re-pointed at
    ''' the new record's buffer, but the key is left as it was.
    ''' </summary>
    Public Sub AssignEffectiveDateRecord(ByVal client As DalleNex.IMTAODINTRecord)
        ilocalEffectiveDate = CType(client, InterestRateRecord)
        RecordBuffer = ilocalEffectiveDate._recordBuffer2
    End Sub

End Class
#End Region

#Region "Class ChartOfAccountsTable definition."

''' <summary>
''' Class used as recordset for table IMTWCOA
''' </summary>
Friend NotInheritable Class ChartOfAccountsTable
    Inherits TableBase

    ''' <summary>
    ''' Backing record. Its lNLAcct and sNLDept together form the single composite key.
    ''' </summary>
    Private ilocalImtwcoa As ChartOfAccountsRecord

    ''' <summary>
    ''' Sets up state only; no open and no key seeding.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = "IMTWCOA"
        INIT(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode, then builds the composite key from the record's account and
    ''' department.
    ''' </summary>
    Public Sub New(ByVal databasePath As String)
        MyBase.New()
        _fileName = "IMTWCOA"
        INIT(databasePath, btrOpen.Normal)
        OpenTable()
        RefreshAccountDept()
    End Sub
    ''' <summary>
    ''' As the single-path constructor, with a caller-chosen open mode stored in _openMode.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal openMode As btrOpen)
        MyBase.New()
        _fileName = "IMTWCOA"
        INIT(databasePath, openMode)
        OpenTable()
        RefreshAccountDept()
    End Sub
    ''' <summary>
    ''' An empty optionalTableName selects the fixed default; Nothing throws at .Length.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen)
        MyBase.New()
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTWCOA"
        End If
        INIT(databasePath, openMode)
        OpenTable()
        RefreshAccountDept()
    End Sub
    ''' <summary>
    ''' Fixed name, independent of any replacement in _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "IMTWCOA"
        End Get
    End Property

    ''' <summary>
    ''' Same Zap, create and compact sequence, using this class's looked-up target name for the
    ''' file, the second table and CompactInto.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287113014))
        Return CompactInto(Me, New ChartOfAccountsTable(GetFolderPath(), ResourceStrings.Lookup(1287113014), _openMode), ResourceStrings.Lookup(1287113014))
    End Function

    ''' <summary>
    ''' Key buffer of 7 bytes: a 4-byte account integer plus a 3-character department, the same
    ''' length SetIndex(0, 7) selects.
    ''' </summary>
    Private Sub INIT(ByVal databaseFilePath As String, ByVal openMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287112967)
        ilocalImtwcoa = New ChartOfAccountsRecord
        RecordBuffer = ilocalImtwcoa._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 7)
        SetFolderPath(databaseFilePath)
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Adds the looked-up suffix when missing, opens in a transaction, and refreshes the key
    ''' whatever the open returned.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal databaseFilePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen, ByVal origin As TransactionIds) As Boolean
        If (databaseFilePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False) Then databaseFilePath &= ResourceStrings.Lookup(1287122108)
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTWCOA"
        End If
        INIT(databaseFilePath, openMode)
        OpenWithTransaction = OpenWithModeAndTransaction(openMode, origin)
        RefreshAccountDept()
    End Function

    ''' <summary>
    ''' The account integer fills key bytes 0-3 and the department text bytes 4-6. For example,
    ''' account 4000 with a three-character department gives 4 + 3 = 7 bytes, the full key length.
    ''' WorkFlowRecord stores lNLAcct and sNLDept at these same offsets and widths.
    ''' </summary>
    Public Sub SetAccountDept(ByVal rNLAcct As Int32, ByVal rNLDept As String)
        SetIndex(0, 7)
        KeyBuffer.WriteInt32(rNLAcct, 0)
        KeyBuffer.WriteStringRaw(rNLDept, 4, 3)
    End Sub

    ''' <summary>
    ''' Forwards to SetAccountDept unchanged.
    ''' </summary>
    Public Sub WriteAccountDept(ByVal rNLAcct As Int32, ByVal rNLDept As String)
        SetAccountDept(rNLAcct, rNLDept)
    End Sub

    ''' <summary>
    ''' Builds the key from both fields of the current record. Both getter calls return the same
    ''' live record.
    ''' </summary>
    Public Sub RefreshAccountDept()
        SetAccountDept(GetChartOfAccountsRecord().lNLAcct, GetChartOfAccountsRecord().sNLDept)
    End Sub

    ''' <summary>
    ''' Returns the live record as its interface, not a copy.
    ''' </summary>
    Public Function GetChartOfAccountsRecord() As DalleNex.IMTWCOARecord
        Return ilocalImtwcoa
    End Function
    ''' <summary>
    ''' The client must be a ChartOfAccountsRecord or the CType throws. The key is not rebuilt, so
    ''' call RefreshAccountDept if it should follow the new record.
    ''' </summary>
    Public Sub AssignChartOfAccountsRecord(ByVal client As DalleNex.IMTWCOARecord)
        ilocalImtwcoa = CType(client, ChartOfAccountsRecord)
        RecordBuffer = ilocalImtwcoa._recordBuffer2
    End Sub

End Class
#End Region

#Region "Class WorkFlowRecord Definition"
''' <summary>
''' A fixed 68-byte record whose properties are typed views onto byte ranges of _recordBuffer2. The
''' fields cover bytes 0-63, leaving bytes 64-67 with no property. Its first 7 bytes, an account
''' integer then a 3-character department, match the key layout built by
''' ChartOfAccountsTable.SetAccountDept.
''' </summary>
Friend NotInheritable Class WorkFlowRecord
    Inherits RecordBase
    Implements DalleNex.IMTWFLOWRecord

    ''' <summary>
    ''' Creates a new instance of the WorkFlowRecord class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The length of 68 fixes the record size. Every offset below must lie inside it and must
        ' not overlap its neighbours.
        _recordBuffer2 = New RecordBuffer("fBatchFile", 68)
    End Sub

#Region "Field Definitions"
#Region "lNLAcct definition."
    ''' <summary>
    ''' Bytes 0-3.
    ''' </summary>
    Public Property lNLAcct() As Int32 Implements DalleNex.IMTWFLOWRecord.lNLAcct
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
#End Region

#Region "sNLDept definition."
    ''' <summary>
    ''' Bytes 4-6, right after the 4-byte account.
    ''' </summary>
    Public Property sNLDept() As String Implements DalleNex.IMTWFLOWRecord.sNLDept
        Get
            Return _recordBuffer2.ReadStringRaw(4, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 3)
        End Set
    End Property
#End Region

#Region "sIO definition."
    ''' <summary>
    ''' A single byte at offset 7, which brings the next integer to offset 8.
    ''' </summary>
    Public Property sIO() As String Implements DalleNex.IMTWFLOWRecord.sIO
        Get
            Return _recordBuffer2.ReadStringRaw(7, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 7, 1)
        End Set
    End Property
#End Region

#Region "dBatchDate definition."
    ''' <summary>
    ''' Bytes 8-11. BatchClearTable keys on a batch date of the same 4-byte integer width.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements DalleNex.IMTWFLOWRecord.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property
#End Region

#Region "lBatch definition."
    ''' <summary>
    ''' Bytes 12-15.
    ''' </summary>
    Public Property lBatch() As Integer Implements DalleNex.IMTWFLOWRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property
#End Region

#Region "sSource definition."
    ''' <summary>
    ''' Bytes 16-17.
    ''' </summary>
    Public Property sSource() As String Implements DalleNex.IMTWFLOWRecord.sSource
        Get
            Return _recordBuffer2.ReadStringRaw(16, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 2)
        End Set
    End Property
#End Region

#Region "sCode definition."
    ''' <summary>
    ''' Bytes 18-27, ten characters.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTWFLOWRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(18, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 18, 10)
        End Set
    End Property
#End Region

#Region "cAmt definition."
    ''' <summary>
    ''' An 8-byte slot at 28-35, since the next field starts at 36. ReadDecimal and WriteDecimal
    ''' therefore convert to and from an 8-byte stored form rather than the 16-byte in-memory
    ''' Decimal.
    ''' </summary>
    Public Property cAmt() As Decimal Implements DalleNex.IMTWFLOWRecord.cAmt
        Get
            Return _recordBuffer2.ReadDecimal(28)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 28)
        End Set
    End Property
#End Region

#Region "sDesc definition."
    ''' <summary>
    ''' Bytes 36-60, twenty-five characters.
    ''' </summary>
    Public Property sDesc() As String Implements DalleNex.IMTWFLOWRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(36, 25)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 36, 25)
        End Set
    End Property
#End Region

#Region "sWho definition."
    ''' <summary>
    ''' Bytes 61-63, the last mapped bytes of the record.
    ''' </summary>
    Public Property sWho() As String Implements DalleNex.IMTWFLOWRecord.sWho
        Get
            Return _recordBuffer2.ReadStringRaw(61, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 61, 3)
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Creates a new record with its own newly built buffer, then fills that buffer from this one
    ''' with CopyFrom. The result is returned through the interface.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTWFLOWRecord Implements DalleNex.IMTWFLOWRecord.Clone
        Dim copy As New WorkFlowRecord()
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function

    ''' <summary>
    ''' The value comes from the buffer's ComputeChecksum, not from the 68-byte length passed at
    ''' construction.
    ''' </summary>
    Public Function GetFlowRecordSize() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "Class PartRecord Definition"

''' <summary>
''' A 98-byte record whose properties map bytes 0-47. Byte 43 and bytes 48-97 have no property.
''' </summary>
Friend NotInheritable Class PartRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPARTRecord

    ''' <summary>
    ''' Creates a new instance of the PartRecord class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The buffer length of 98 bounds every offset used below.
        _recordBuffer2 = New RecordBuffer("dAccPartBin", 98)
    End Sub

#Region "Field Definitions"
#Region "sCode definition."
    ''' <summary>
    ''' Bytes 0-19.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAPARTRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 20)
        End Set
    End Property
#End Region

#Region "iPart definition."
    ''' <summary>
    ''' A 2-byte integer at 20-21.
    ''' </summary>
    Public Property iPart() As Short Implements DalleNex.IMTAPARTRecord.iPart
        Get
            Return _recordBuffer2.ReadInt16(20)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 20)
        End Set
    End Property
#End Region

#Region "sPart definition."
    ''' <summary>
    ''' Bytes 22-41.
    ''' </summary>
    Public Property sPart() As String Implements DalleNex.IMTAPARTRecord.sPart
        Get
            Return _recordBuffer2.ReadStringRaw(22, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 22, 20)
        End Set
    End Property
#End Region

#Region "sProdType definition."
    ''' <summary>
    ''' A single character at 42. Byte 43 has no property, and the next field starts at 44.
    ''' </summary>
    Public Property sProdType() As String Implements DalleNex.IMTAPARTRecord.sProdType
        Get
            Return _recordBuffer2.ReadStringRaw(42, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 42, 1)
        End Set
    End Property
#End Region

#Region "sngQty definition."
    ''' <summary>
    ''' A 4-byte single at 44-47, the last mapped field.
    ''' </summary>
    Public Property sngQty() As Single Implements DalleNex.IMTAPARTRecord.sngQty
        Get
            Return _recordBuffer2.ReadSingle(44)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 44)
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' A new record whose fresh buffer is filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPARTRecord Implements DalleNex.IMTAPARTRecord.Clone
        Dim copy As New PartRecord()
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum on the buffer.
    ''' </summary>
    Public Function GetPartRecordSize() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "Class SalespersonRecord Definition"

''' <summary>
''' A 3814-byte record. Text and rate fields run to byte 443, followed by six year-by-period arrays
''' and four year-to-date decimals that end at 3595. Bytes 3596-3813 have no property.
''' </summary>
Friend NotInheritable Class SalespersonRecord
    Inherits RecordBase
    Implements DalleNex.IMTASLSPRecord

    ''' <summary>
    ''' Creates a new instance of the SalespersonRecord class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The buffer name comes from a lookup; the length of 3814 bounds every offset below.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124348), 3814)
    End Sub

#Region "Field Definitions"
#Region "sCode definition."
    ''' <summary>
    ''' Bytes 0-2. The three-character width is the same as SalespersonTable's 3-byte key.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTASLSPRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 3)
        End Set
    End Property
#End Region

#Region "sName definition."
    ''' <summary>
    ''' Bytes 3-42.
    ''' </summary>
    Public Property sName() As String Implements DalleNex.IMTASLSPRecord.sName
        Get
            Return _recordBuffer2.ReadStringRaw(3, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 3, 40)
        End Set
    End Property
#End Region

#Region "sAddr definition."
    ''' <summary>
    ''' Indexed address lines starting at 43, 40 bytes per line, with bounds 1 and 4 handed to the
    ''' helper. sPostCode begins at 203 = 43 + 4 × 40, so the array takes four 40-byte slots
    ''' covering 43-202. This property has no Implements clause, so it is reachable only through the
    ''' concrete class.
    ''' </summary>
    Public Property sAddr(ByVal index As Integer) As String
        Get
            Return _recordBuffer2.ReadStringField(43, index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 43, index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
#End Region

#Region "sPostCode definition."
    ''' <summary>
    ''' Bytes 203-210.
    ''' </summary>
    Public Property sPostCode() As String Implements DalleNex.IMTASLSPRecord.sPostCode
        Get
            Return _recordBuffer2.ReadStringRaw(203, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 203, 8)
        End Set
    End Property
#End Region

#Region "sCountry definition."
    ''' <summary>
    ''' Bytes 211-250.
    ''' </summary>
    Public Property sCountry() As String Implements DalleNex.IMTASLSPRecord.sCountry
        Get
            Return _recordBuffer2.ReadStringRaw(211, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 211, 40)
        End Set
    End Property
#End Region

#Region "sTelephone definition."
    ''' <summary>
    ''' Bytes 251-270.
    ''' </summary>
    Public Property sTelephone() As String Implements DalleNex.IMTASLSPRecord.sTelephone
        Get
            Return _recordBuffer2.ReadStringRaw(251, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 251, 20)
        End Set
    End Property
#End Region

#Region "sMobile definition."
    ''' <summary>
    ''' Bytes 271-290.
    ''' </summary>
    Public Property sMobile() As String Implements DalleNex.IMTASLSPRecord.sMobile
        Get
            Return _recordBuffer2.ReadStringRaw(271, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 271, 20)
        End Set
    End Property
#End Region

#Region "sEMail definition."
    ''' <summary>
    ''' Bytes 291-350, sixty characters.
    ''' </summary>
    Public Property sEMail() As String Implements DalleNex.IMTASLSPRecord.sEMail
        Get
            Return _recordBuffer2.ReadStringRaw(291, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 291, 60)
        End Set
    End Property
#End Region

#Region "sAreaCov definition."
    ''' <summary>
    ''' Bytes 351-390.
    ''' </summary>
    Public Property sAreaCov() As String Implements DalleNex.IMTASLSPRecord.sAreaCov
        Get
            Return _recordBuffer2.ReadStringRaw(351, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 351, 40)
        End Set
    End Property
#End Region

#Region "sCountryCov definition."
    ''' <summary>
    ''' Bytes 391-430.
    ''' </summary>
    Public Property sCountryCov() As String Implements DalleNex.IMTASLSPRecord.sCountryCov
        Get
            Return _recordBuffer2.ReadStringRaw(391, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 391, 40)
        End Set
    End Property
#End Region

#Region "sCalcRate1SM definition."
    ''' <summary>
    ''' A single character at 431.
    ''' </summary>
    Public Property sCalcRate1SM() As String Implements DalleNex.IMTASLSPRecord.sCalcRate1SM
        Get
            Return _recordBuffer2.ReadStringRaw(431, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 431, 1)
        End Set
    End Property
#End Region

#Region "sCalcRate2SM definition."
    ''' <summary>
    ''' A single character at 432.
    ''' </summary>
    Public Property sCalcRate2SM() As String Implements DalleNex.IMTASLSPRecord.sCalcRate2SM
        Get
            Return _recordBuffer2.ReadStringRaw(432, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 432, 1)
        End Set
    End Property
#End Region

#Region "sReserved definition."
    ''' <summary>
    ''' Bytes 433-435, which bring the first single to offset 436.
    ''' </summary>
    Public Property sReserved() As String Implements DalleNex.IMTASLSPRecord.sReserved
        Get
            Return _recordBuffer2.ReadStringRaw(433, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 433, 3)
        End Set
    End Property
#End Region

#Region "sngCommRate1 definition."
    ''' <summary>
    ''' A 4-byte single at 436-439.
    ''' </summary>
    Public Property sngCommRate1() As Single Implements DalleNex.IMTASLSPRecord.sngCommRate1
        Get
            Return _recordBuffer2.ReadSingle(436)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 436)
        End Set
    End Property
#End Region

#Region "sngCommRate2 definition."
    ''' <summary>
    ''' A 4-byte single at 440-443, the last field before the arrays.
    ''' </summary>
    Public Property sngCommRate2() As Single Implements DalleNex.IMTASLSPRecord.sngCommRate2
        Get
            Return _recordBuffer2.ReadSingle(440)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 440)
        End Set
    End Property
#End Region

#Region "cQuota definition."
    ''' <summary>
    ''' A two-dimensional decimal grid at 444. The helper receives bounds 0-4 for the year and 1-13
    ''' for the period, giving 5 × 13 = 65 cells. At 8 bytes per cell that is 520 bytes, exactly the
    ''' gap to cSales at 964 (444 + 520). The enum arguments pass through CInt, so they must lie
    ''' within those bounds.
    ''' </summary>
    Public Property cQuota(ByVal Year As DalleNex.dranovanAccountingYear, ByVal Period As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTASLSPRecord.cQuota
        Get
            Return _recordBuffer2.ReadDecimalAt(444, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 444, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "cSales definition."
    ''' <summary>
    ''' The same 65-cell decimal grid from 964 to 1483; cCost starts at 964 + 520 = 1484.
    ''' </summary>
    Public Property cSales(ByVal Year As DalleNex.dranovanAccountingYear, ByVal Period As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTASLSPRecord.cSales
        Get
            Return _recordBuffer2.ReadDecimalAt(964, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 964, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "cCost definition."
    ''' <summary>
    ''' Decimal grid from 1484 to 2003; the next grid starts at 1484 + 520 = 2004.
    ''' </summary>
    Public Property cCost(ByVal Year As DalleNex.dranovanAccountingYear, ByVal Period As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTASLSPRecord.cCost
        Get
            Return _recordBuffer2.ReadDecimalAt(1484, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 1484, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "cMargin definition."
    ''' <summary>
    ''' Decimal grid from 2004 to 2523; cComm starts at 2004 + 520 = 2524.
    ''' </summary>
    Public Property cMargin(ByVal Year As DalleNex.dranovanAccountingYear, ByVal Period As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTASLSPRecord.cMargin
        Get
            Return _recordBuffer2.ReadDecimalAt(2004, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 2004, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "cComm definition."
    ''' <summary>
    ''' Decimal grid from 2524 to 3043, the last of the five decimal grids.
    ''' </summary>
    Public Property cComm(ByVal Year As DalleNex.dranovanAccountingYear, ByVal Period As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTASLSPRecord.cComm
        Get
            Return _recordBuffer2.ReadDecimalAt(2524, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 2524, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "sngCommPercSales definition."
    ''' <summary>
    ''' The same 5 × 13 grid in single precision: 65 cells × 4 bytes = 260 bytes, spanning
    ''' 3044-3303, so sngCommPercMargin starts at 3304.
    ''' </summary>
    Public Property sngCommPercSales(ByVal Year As DalleNex.dranovanAccountingYear, ByVal Period As DalleNex.dranovanAccountingPeriod) As Single Implements DalleNex.IMTASLSPRecord.sngCommPercSales
        Get
            Return _recordBuffer2.ReadSingleAt(3044, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingleAt(Value, 3044, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "sngCommPercMargin definition."
    ''' <summary>
    ''' Single grid from 3304 to 3563; the year-to-date fields start at 3304 + 260 = 3564.
    ''' </summary>
    Public Property sngCommPercMargin(ByVal Year As DalleNex.dranovanAccountingYear, ByVal Period As DalleNex.dranovanAccountingPeriod) As Single Implements DalleNex.IMTASLSPRecord.sngCommPercMargin
        Get
            Return _recordBuffer2.ReadSingleAt(3304, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingleAt(Value, 3304, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "cYTDQuota definition."
    ''' <summary>
    ''' An 8-byte decimal at 3564-3571.
    ''' </summary>
    Public Property cYTDQuota() As Decimal Implements DalleNex.IMTASLSPRecord.cYTDQuota
        Get
            Return _recordBuffer2.ReadDecimal(3564)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 3564)
        End Set
    End Property
#End Region

#Region "cYTDSales definition."
    ''' <summary>
    ''' An 8-byte decimal at 3572-3579.
    ''' </summary>
    Public Property cYTDSales() As Decimal Implements DalleNex.IMTASLSPRecord.cYTDSales
        Get
            Return _recordBuffer2.ReadDecimal(3572)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 3572)
        End Set
    End Property
#End Region

#Region "cYTDCost definition."
    ''' <summary>
    ''' An 8-byte decimal at 3580-3587.
    ''' </summary>
    Public Property cYTDCost() As Decimal Implements DalleNex.IMTASLSPRecord.cYTDCost
        Get
            Return _recordBuffer2.ReadDecimal(3580)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 3580)
        End Set
    End Property
#End Region

#Region "cYTDComm definition."
    ''' <summary>
    ''' An 8-byte decimal at 3588-3595, the last mapped bytes.
    ''' </summary>
    Public Property cYTDComm() As Decimal Implements DalleNex.IMTASLSPRecord.cYTDComm
        Get
            Return _recordBuffer2.ReadDecimal(3588)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 3588)
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' A new record whose own buffer is filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTASLSPRecord Implements DalleNex.IMTASLSPRecord.Clone
        Dim copy As New SalespersonRecord()
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum on the buffer, not the 3814 length.
    ''' </summary>
    Public Function GetSalespersonRecordSize() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "Class SalespersonTable Definition"

''' <summary>
''' Class used as recordset for table IMTASLSP
''' </summary>
Friend NotInheritable Class SalespersonTable
    Inherits TableBase

    ''' <summary>
    ''' Backing record. Its sCode feeds the table's only key.
    ''' </summary>
    Private ilocalImtaslsp As SalespersonRecord

    ''' <summary>
    ''' Sets up state only; no open and no key seeding.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = "IMTASLSP"
        INIT(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode and seeds the key from the record's sCode.
    ''' </summary>
    Public Sub New(ByVal databasePath As String)
        MyBase.New()
        _fileName = "IMTASLSP"
        INIT(databasePath, btrOpen.Normal)
        OpenTable()
        RefreshSalespersonCode()
    End Sub
    ''' <summary>
    ''' As the single-path constructor, with a caller-chosen open mode.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal openMode As btrOpen)
        MyBase.New()
        _fileName = "IMTASLSP"
        INIT(databasePath, openMode)
        OpenTable()
        RefreshSalespersonCode()
    End Sub
    ''' <summary>
    ''' An empty optionalTableName selects the fixed default; Nothing throws at .Length.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen)
        MyBase.New()
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTASLSP"
        End If
        INIT(databasePath, openMode)
        OpenTable()
        RefreshSalespersonCode()
    End Sub
    ''' <summary>
    ''' Fixed name, whatever _fileName holds.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "IMTASLSP"
        End Get
    End Property

    ''' <summary>
    ''' Same Zap, create and compact sequence, using this class's looked-up target name for the
    ''' file, the second table and CompactInto.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124317))
        Return CompactInto(Me, New SalespersonTable(GetFolderPath(), ResourceStrings.Lookup(1287124317), _openMode), ResourceStrings.Lookup(1287124317))
    End Function

    ''' <summary>
    ''' The 3-byte key buffer matches both SetIndex(0, 3) and the 3-character sCode field at record
    ''' offset 0.
    ''' </summary>
    Private Sub INIT(ByVal databaseFilePath As String, ByVal openMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124267)
        ilocalImtaslsp = New SalespersonRecord
        RecordBuffer = ilocalImtaslsp._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 3)
        SetFolderPath(databaseFilePath)
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Adds the suffix when missing, opens in a transaction, and refreshes the key whatever the
    ''' open returned.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal databaseFilePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen, ByVal origin As TransactionIds) As Boolean
        If (databaseFilePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False) Then databaseFilePath &= ResourceStrings.Lookup(1287122108)
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTASLSP"
        End If
        INIT(databaseFilePath, openMode)
        OpenWithTransaction = OpenWithModeAndTransaction(openMode, origin)
        RefreshSalespersonCode()
    End Function

    ''' <summary>
    ''' Index 0 key: the code written as 3 raw characters at key offset 0.
    ''' </summary>
    Public Sub SetSalespersonCode(ByVal rCode As String)
        SetIndex(0, 3)
        KeyBuffer.WriteStringRaw(rCode, 0, 3)
    End Sub

    ''' <summary>
    ''' Forwards to SetSalespersonCode unchanged.
    ''' </summary>
    Public Sub WriteSalespersonCode(ByVal rCode As String)
        SetSalespersonCode(rCode)
    End Sub

    ''' <summary>
    ''' Copies the record's sCode into the key.
    ''' </summary>
    Public Sub RefreshSalespersonCode()
        SetSalespersonCode(GetSalespersonRecord().sCode)
    End Sub

    ''' <summary>
    ''' Returns the live record as its interface, not a copy.
    ''' </summary>
    Public Function GetSalespersonRecord() As DalleNex.IMTASLSPRecord
        Return ilocalImtaslsp
    End Function
    ''' <summary>
    ''' The client must be a SalespersonRecord or the CType throws. The key is left unchanged until
    ''' RefreshSalespersonCode is called.
    ''' </summary>
    Public Sub AssignSalespersonRecord(ByVal client As DalleNex.IMTASLSPRecord)
        ilocalImtaslsp = CType(client, SalespersonRecord)
        RecordBuffer = ilocalImtaslsp._recordBuffer2
    End Sub

End Class
#End Region

#Region "Class SalesLedgerTotalRecord Definition"
''' <summary>
''' A 100-byte record in which every byte has a property except bytes 10-11, which lie between the
''' code and the first decimal.
''' </summary>
Friend NotInheritable Class SalesLedgerTotalRecord
    Inherits RecordBase
    Implements DalleNex.IMTASLTOPRecord

    ''' <summary>
    ''' Creates a new instance of the SalesLedgerTotalRecord class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The buffer length of 100 ends exactly where sUnused ends.
        _recordBuffer2 = New RecordBuffer("dToprank", 100)
    End Sub

#Region "Field Definitions"
#Region "sSLCode definition."
    ''' <summary>
    ''' Bytes 0-9. The ten-character width equals SalesLedgerTotalsTable's index 0 key length.
    ''' </summary>
    Public Property sSLCode() As String Implements DalleNex.IMTASLTOPRecord.sSLCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
#End Region

#Region "cOSBal definition."
    ''' <summary>
    ''' An 8-byte decimal at 12-19; bytes 10-11 are skipped. SalesLedgerTotalsTable's index 1 uses
    ''' the same 8-byte width.
    ''' </summary>
    Public Property cOSBal() As Decimal Implements DalleNex.IMTASLTOPRecord.cOSBal
        Get
            Return _recordBuffer2.ReadDecimal(12)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 12)
        End Set
    End Property
#End Region

#Region "cYTDSales definition."
    ''' <summary>
    ''' An 8-byte decimal at 20-27, feeding index 2.
    ''' </summary>
    Public Property cYTDSales() As Decimal Implements DalleNex.IMTASLTOPRecord.cYTDSales
        Get
            Return _recordBuffer2.ReadDecimal(20)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 20)
        End Set
    End Property
#End Region

#Region "cLifetimeSales definition."
    ''' <summary>
    ''' An 8-byte decimal at 28-35, feeding index 3.
    ''' </summary>
    Public Property cLifetimeSales() As Decimal Implements DalleNex.IMTASLTOPRecord.cLifetimeSales
        Get
            Return _recordBuffer2.ReadDecimal(28)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 28)
        End Set
    End Property
#End Region

#Region "sUnused definition."
    ''' <summary>
    ''' Bytes 36-99, filling the rest of the buffer.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTASLTOPRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(36, 64)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 36, 64)
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' A new record whose own buffer is filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTASLTOPRecord Implements DalleNex.IMTASLTOPRecord.Clone
        Dim copy As New SalesLedgerTotalRecord()
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum on the buffer.
    ''' </summary>
    Public Function GetLedgerTotalsRecordSize() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "Class SalesOrderDetailRecord Definition"

''' <summary>
''' A 240-byte detail-line record with properties on bytes 0-232; bytes 233-239 have no property.
''' Quantities are 4-byte singles, money fields are 8-byte decimal slots, rates are 2-byte integers,
''' and flags are single characters.
''' </summary>
Friend NotInheritable Class SalesOrderDetailRecord
    Inherits RecordBase
    Implements DalleNex.IMTASOBDRecord

    ''' <summary>
    ''' Creates a new instance of the SalesOrderDetailRecord class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' The length of 240 bounds every offset below.
        _recordBuffer2 = New RecordBuffer("dArcobf", 240)
    End Sub

#Region "Field Definitions"
#Region "lSONum definition."
    ''' <summary>
    ''' A 4-byte integer at 0-3.
    ''' </summary>
    Public Property lSONum() As Int32 Implements DalleNex.IMTASOBDRecord.lSONum
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
#End Region

#Region "iLine definition."
    ''' <summary>
    ''' A 2-byte integer at 4-5.
    ''' </summary>
    Public Property iLine() As Short Implements DalleNex.IMTASOBDRecord.iLine
        Get
            Return _recordBuffer2.ReadInt16(4)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 4)
        End Set
    End Property
#End Region

#Region "sPCode definition."
    ''' <summary>
    ''' Bytes 6-25.
    ''' </summary>
    Public Property sPCode() As String Implements DalleNex.IMTASOBDRecord.sPCode
        Get
            Return _recordBuffer2.ReadStringRaw(6, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 6, 20)
        End Set
    End Property
#End Region

#Region "sComplete definition."
    ''' <summary>
    ''' A single character at 26.
    ''' </summary>
    Public Property sComplete() As String Implements DalleNex.IMTASOBDRecord.sComplete
        Get
            Return _recordBuffer2.ReadStringRaw(26, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 26, 1)
        End Set
    End Property
#End Region

#Region "sInvYN definition."
    ''' <summary>
    ''' A single character at 27, which brings the first single to 28.
    ''' </summary>
    Public Property sInvYN() As String Implements DalleNex.IMTASOBDRecord.sInvYN
        Get
            Return _recordBuffer2.ReadStringRaw(27, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 27, 1)
        End Set
    End Property
#End Region

#Region "sngQty definition."
    ''' <summary>
    ''' A 4-byte single at 28-31.
    ''' </summary>
    Public Property sngQty() As Single Implements DalleNex.IMTASOBDRecord.sngQty
        Get
            Return _recordBuffer2.ReadSingle(28)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 28)
        End Set
    End Property
#End Region

#Region "sngBOQty definition."
    ''' <summary>
    ''' A 4-byte single at 32-35.
    ''' </summary>
    Public Property sngBOQty() As Single Implements DalleNex.IMTASOBDRecord.sngBOQty
        Get
            Return _recordBuffer2.ReadSingle(32)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 32)
        End Set
    End Property
#End Region

#Region "sngShipQty definition."
    ''' <summary>
    ''' A 4-byte single at 36-39.
    ''' </summary>
    Public Property sngShipQty() As Single Implements DalleNex.IMTASOBDRecord.sngShipQty
        Get
            Return _recordBuffer2.ReadSingle(36)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 36)
        End Set
    End Property
#End Region

#Region "sngInvdQty definition."
    ''' <summary>
    ''' A 4-byte single at 40-43.
    ''' </summary>
    Public Property sngInvdQty() As Single Implements DalleNex.IMTASOBDRecord.sngInvdQty
        Get
            Return _recordBuffer2.ReadSingle(40)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 40)
        End Set
    End Property
#End Region

#Region "cUnitPrice definition."
    ''' <summary>
    ''' An 8-byte decimal slot at 44-51.
    ''' </summary>
    Public Property cUnitPrice() As Decimal Implements DalleNex.IMTASOBDRecord.cUnitPrice
        Get
            Return _recordBuffer2.ReadDecimal(44)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 44)
        End Set
    End Property
#End Region

#Region "cUnitCost definition."
    ''' <summary>
    ''' An 8-byte decimal slot at 52-59.
    ''' </summary>
    Public Property cUnitCost() As Decimal Implements DalleNex.IMTASOBDRecord.cUnitCost
        Get
            Return _recordBuffer2.ReadDecimal(52)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 52)
        End Set
    End Property
#End Region

#Region "sngDiscPer definition."
    ''' <summary>
    ''' A 4-byte single at 60-63.
    ''' </summary>
    Public Property sngDiscPer() As Single Implements DalleNex.IMTASOBDRecord.sngDiscPer
        Get
            Return _recordBuffer2.ReadSingle(60)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 60)
        End Set
    End Property
#End Region

#Region "cDiscAmt definition."
    ''' <summary>
    ''' An 8-byte decimal slot at 64-71.
    ''' </summary>
    Public Property cDiscAmt() As Decimal Implements DalleNex.IMTASOBDRecord.cDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(64)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 64)
        End Set
    End Property
#End Region

#Region "iOrdVATRate definition."
    ''' <summary>
    ''' A 2-byte integer at 72-73.
    ''' </summary>
    Public Property iOrdVATRate() As Short Implements DalleNex.IMTASOBDRecord.iOrdVATRate
        Get
            Return _recordBuffer2.ReadInt16(72)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 72)
        End Set
    End Property
#End Region

#Region "iDefVATRate definition."
    ''' <summary>
    ''' A 2-byte integer at 74-75.
    ''' </summary>
    Public Property iDefVATRate() As Short Implements DalleNex.IMTASOBDRecord.iDefVATRate
        Get
            Return _recordBuffer2.ReadInt16(74)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 74)
        End Set
    End Property
#End Region

#Region "cNetAmt definition."
    ''' <summary>
    ''' An 8-byte decimal slot at 76-83.
    ''' </summary>
    Public Property cNetAmt() As Decimal Implements DalleNex.IMTASOBDRecord.cNetAmt
        Get
            Return _recordBuffer2.ReadDecimal(76)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 76)
        End Set
    End Property
#End Region

#Region "sDesc definition."
    ''' <summary>
    ''' Bytes 84-155, seventy-two characters.
    ''' </summary>
    Public Property sDesc() As String Implements DalleNex.IMTASOBDRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(84, 72)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 84, 72)
        End Set
    End Property
#End Region

#Region "cCostAmt definition."
    ''' <summary>
    ''' An 8-byte decimal slot at 156-163.
    ''' </summary>
    Public Property cCostAmt() As Decimal Implements DalleNex.IMTASOBDRecord.cCostAmt
        Get
            Return _recordBuffer2.ReadDecimal(156)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 156)
        End Set
    End Property
#End Region

#Region "sngGrWeight definition."
    ''' <summary>
    ''' A 4-byte single at 164-167.
    ''' </summary>
    Public Property sngGrWeight() As Single Implements DalleNex.IMTASOBDRecord.sngGrWeight
        Get
            Return _recordBuffer2.ReadSingle(164)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 164)
        End Set
    End Property
#End Region

#Region "lIntraKey definition."
    ''' <summary>
    ''' A 4-byte integer at 168-171.
    ''' </summary>
    Public Property lIntraKey() As Int32 Implements DalleNex.IMTASOBDRecord.lIntraKey
        Get
            Return _recordBuffer2.ReadInt32(168)
        End Get
        Set(ByVal Value As Int32)
            _recordBuffer2.WriteInt32(Value, 168)
        End Set
    End Property
#End Region

#Region "sISCommCode definition."
    ''' <summary>
    ''' Bytes 172-179.
    ''' </summary>
    Public Property sISCommCode() As String Implements DalleNex.IMTASOBDRecord.sISCommCode
        Get
            Return _recordBuffer2.ReadStringRaw(172, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 172, 8)
        End Set
    End Property
#End Region

#Region "sBinNum definition."
    ''' <summary>
    ''' Bytes 180-189.
    ''' </summary>
    Public Property sBinNum() As String Implements DalleNex.IMTASOBDRecord.sBinNum
        Get
            Return _recordBuffer2.ReadStringRaw(180, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 180, 10)
        End Set
    End Property
#End Region

#Region "sCommission definition."
    ''' <summary>
    ''' A single character at 190.
    ''' </summary>
    Public Property sCommission() As String Implements DalleNex.IMTASOBDRecord.sCommission
        Get
            Return _recordBuffer2.ReadStringRaw(190, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 190, 1)
        End Set
    End Property
#End Region

#Region "sType definition."
    ''' <summary>
    ''' A single character at 191.
    ''' </summary>
    Public Property sType() As String Implements DalleNex.IMTASOBDRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(191, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 191, 1)
        End Set
    End Property
#End Region

#Region "sANACode definition."
    ''' <summary>
    ''' Bytes 192-211.
    ''' </summary>
    Public Property sANACode() As String Implements DalleNex.IMTASOBDRecord.sANACode
        Get
            Return _recordBuffer2.ReadStringRaw(192, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 192, 20)
        End Set
    End Property
#End Region

#Region "sGSType definition."
    ''' <summary>
    ''' A single character at 212.
    ''' </summary>
    Public Property sGSType() As String Implements DalleNex.IMTASOBDRecord.sGSType
        Get
            Return _recordBuffer2.ReadStringRaw(212, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 212, 1)
        End Set
    End Property
#End Region

#Region "sIsRetailOrder definition."
    ''' <summary>
    ''' A single character at 213.
    ''' </summary>
    Public Property sIsRetailOrder() As String Implements DalleNex.IMTASOBDRecord.sIsRetailOrder
        Get
            Return _recordBuffer2.ReadStringRaw(213, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 213, 1)
        End Set
    End Property
#End Region

#Region "iInvVATRate definition."
    ''' <summary>
    ''' A 2-byte integer at 214-215.
    ''' </summary>
    Public Property iInvVATRate() As Short Implements DalleNex.IMTASOBDRecord.iInvVATRate
        Get
            Return _recordBuffer2.ReadInt16(214)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 214)
        End Set
    End Property
#End Region

#Region "cVATAmt definition."
    ''' <summary>
    ''' An 8-byte decimal slot at 216-223.
    ''' </summary>
    Public Property cVATAmt() As Decimal Implements DalleNex.IMTASOBDRecord.cVATAmt
        Get
            Return _recordBuffer2.ReadDecimal(216)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 216)
        End Set
    End Property
#End Region

#Region "cRetailUnitPrice definition."
    ''' <summary>
    ''' An 8-byte decimal slot at 224-231.
    ''' </summary>
    Public Property cRetailUnitPrice() As Decimal Implements DalleNex.IMTASOBDRecord.cRetailUnitPrice
        Get
            Return _recordBuffer2.ReadDecimal(224)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 224)
        End Set
    End Property
#End Region

#Region "sIsRCSLItem definition."
    ''' <summary>
    ''' A single character at 232, the last mapped byte.
    ''' </summary>
    Public Property sIsRCSLItem() As String Implements DalleNex.IMTASOBDRecord.sIsRCSLItem
        Get
            Return _recordBuffer2.ReadStringRaw(232, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 232, 1)
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' A new record whose own buffer is filled from this one by CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTASOBDRecord Implements DalleNex.IMTASOBDRecord.Clone
        Dim copy As New SalesOrderDetailRecord()
        copy._recordBuffer2.CopyFrom(_recordBuffer2)
        Return copy
    End Function

    ''' <summary>
    ''' Returns ComputeChecksum on the buffer.
    ''' </summary>
    Public Function GetOrderDetailRecordSize() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "Class SalesLedgerTotalsTable Definition"

''' <summary>
''' Class used as recordset for table IMTASLTOP
''' </summary>
Friend NotInheritable Class SalesLedgerTotalsTable
    Inherits TableBase

    ''' <summary>
    ''' Backing record feeding four keys: the 10-character code for index 0 and three decimals for
    ''' indexes 1 to 3.
    ''' </summary>
    Private ilocalImtasltop As SalesLedgerTotalRecord

    ''' <summary>
    ''' Sets up state only; no open and no key seeding.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = "IMTASLTOP"
        INIT(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode and seeds index 0 from the record's sSLCode. The three decimal indexes
    ''' are left unset.
    ''' </summary>
    Public Sub New(ByVal databasePath As String)
        MyBase.New()
        _fileName = "IMTASLTOP"
        INIT(databasePath, btrOpen.Normal)
        OpenTable()
        RefreshLedgerCode()
    End Sub
    ''' <summary>
    ''' As the single-path constructor, with a caller-chosen open mode.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal openMode As btrOpen)
        MyBase.New()
        _fileName = "IMTASLTOP"
        INIT(databasePath, openMode)
        OpenTable()
        RefreshLedgerCode()
    End Sub
    ''' <summary>
    ''' An empty optionalTableName selects the fixed default; Nothing throws at .Length.
    ''' </summary>
    Public Sub New(ByVal databasePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen)
        MyBase.New()
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTASLTOP"
        End If
        INIT(databasePath, openMode)
        OpenTable()
        RefreshLedgerCode()
    End Sub
    ''' <summary>
    ''' Fixed name, whatever _fileName holds.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return "IMTASLTOP"
        End Get
    End Property

    ''' <summary>
    ''' Same Zap, create and compact sequence, using this class's looked-up target name for the
    ''' file, the second table and CompactInto.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124711))
        Return CompactInto(Me, New SalesLedgerTotalsTable(GetFolderPath(), ResourceStrings.Lookup(1287124711), _openMode), ResourceStrings.Lookup(1287124711))
    End Function

    ''' <summary>
    ''' The key buffer starts at 10 bytes to match index 0. The decimal indexes ask for 8 bytes
    ''' through their own SetIndex calls.
    ''' </summary>
    Private Sub INIT(ByVal databaseFilePath As String, ByVal openMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124722)
        ilocalImtasltop = New SalesLedgerTotalRecord
        RecordBuffer = ilocalImtasltop._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)
        SetFolderPath(databaseFilePath)
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Adds the suffix when missing, opens in a transaction, and refreshes only the index 0 key,
    ''' whatever the open returned.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal databaseFilePath As String, ByVal optionalTableName As String, ByVal openMode As btrOpen, ByVal origin As TransactionIds) As Boolean
        If (databaseFilePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False) Then databaseFilePath &= ResourceStrings.Lookup(1287122108)
        If (optionalTableName.Length > 0) Then
            _fileName = optionalTableName
        Else
            _fileName = "IMTASLTOP"
        End If
        INIT(databaseFilePath, openMode)
        OpenWithTransaction = OpenWithModeAndTransaction(openMode, origin)
        RefreshLedgerCode()
    End Function

    ''' <summary>
    ''' Index 0 key: the code as 10 raw characters at key offset 0.
    ''' </summary>
    Public Sub SetLedgerCode(ByVal rSLCode As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(rSLCode, 0, 10)
    End Sub

    ''' <summary>
    ''' Forwards to SetLedgerCode unchanged.
    ''' </summary>
    Public Sub WriteLedgerCode(ByVal rSLCode As String)
        SetLedgerCode(rSLCode)
    End Sub

    ''' <summary>
    ''' Copies the record's sSLCode into the index 0 key.
    ''' </summary>
    Public Sub RefreshLedgerCode()
        SetLedgerCode(GetLedgerTotalsRecord().sSLCode)
    End Sub

    ''' <summary>
    ''' Index 1 key: an 8-byte decimal at key offset 0, the same width as cOSBal's slot in the
    ''' record.
    ''' </summary>
    Public Sub SetOpeningBalance(ByVal rOSBal As Decimal)
        SetIndex(1, 8)
        KeyBuffer.WriteDecimal(rOSBal, 0)
    End Sub

    ''' <summary>
    ''' Forwards to SetOpeningBalance unchanged.
    ''' </summary>
    Public Sub WriteOpeningBalance(ByVal rOSBal As Decimal)
        SetOpeningBalance(rOSBal)
    End Sub

    ''' <summary>
    ''' Selects index 1 and keys it from the record's cOSBal.
    ''' </summary>
    Public Sub RefreshOpeningBalance()
        SetOpeningBalance(GetLedgerTotalsRecord().cOSBal)
    End Sub

    ''' <summary>
    ''' Index 2 key: an 8-byte decimal at key offset 0.
    ''' </summary>
    Public Sub SetYtdSales(ByVal rYTDSales As Decimal)
        SetIndex(2, 8)
        KeyBuffer.WriteDecimal(rYTDSales, 0)
    End Sub

    ''' <summary>
    ''' Forwards to SetYtdSales unchanged.
    ''' </summary>
    Public Sub WriteYtdSales(ByVal rYTDSales As Decimal)
        SetYtdSales(rYTDSales)
    End Sub

    ''' <summary>
    ''' Selects index 2 and keys it from cYTDSales.
    ''' </summary>
    Public Sub RefreshYtdSales()
        SetYtdSales(GetLedgerTotalsRecord().cYTDSales)
    End Sub

    ''' <summary>
    ''' Index 3 key: an 8-byte decimal at key offset 0.
    ''' </summary>
    Public Sub SetLifetimeSales(ByVal rLifetimeSales As Decimal)
        SetIndex(3, 8)
        KeyBuffer.WriteDecimal(rLifetimeSales, 0)
    End Sub

    ''' <summary>
    ''' Forwards to SetLifetimeSales unchanged.
    ''' </summary>
    Public Sub WriteLifetimeSales(ByVal rLifetimeSales As Decimal)
        SetLifetimeSales(rLifetimeSales)
    End Sub

    ''' <summary>
    ''' Selects index 3 and keys it from cLifetimeSales. As with the other Refresh methods, the last
    ''' one called decides the current index.
    ''' </summary>
    Public Sub RefreshLifetimeSales()
        SetLifetimeSales(GetLedgerTotalsRecord().cLifetimeSales)
    End Sub

    ''' <summary>
    ''' Returns the live record as its interface, not a copy.
    ''' </summary>
    Public Function GetLedgerTotalsRecord() As DalleNex.IMTASLTOPRecord
        Return ilocalImtasltop
    End Function
    ''' <summary>
    ''' The client must be a SalesLedgerTotalRecord or the CType throws. None of the four keys is
    ''' rebuilt, so call the matching Refresh method afterwards.
    ''' </summary>
    Public Sub AssignLedgerTotalsRecord(ByVal client As DalleNex.IMTASLTOPRecord)
        ilocalImtasltop = CType(client, SalesLedgerTotalRecord)
        RecordBuffer = ilocalImtasltop._recordBuffer2
    End Sub

End Class
#End Region
