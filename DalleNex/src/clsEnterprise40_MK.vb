#Region "ForeignCurrencyAuditTable"
''' <summary>
''' This class contains data access methods for the foreign currency audit file.
''' </summary>
Friend NotInheritable Class ForeignCurrencyAuditTable
    Inherits TableBase

#Region "Save/Restore methods"
    ''' <summary>
    ''' The record object whose _recordBuffer2 serves as this table's record buffer. Create and
    ''' SetAuditRecord always replace the two together so they stay paired.
    ''' </summary>
    Private mRecord As CurrencyRateAuditRecord
#End Region

#Region "Constructors - Destructors"
    ''' <summary>
    ''' Only prepares the buffers, with an empty folder path and Normal mode. It neither opens the
    ''' file nor loads the key, so the caller has to open the table afterwards, for example through
    ''' OpenWithTrxId.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121670)
        Create(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(folderPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121670)
        ' Create must run before OpenTable because it sets the folder path, open mode and buffers
        ' that opening relies on. RefreshAuditKey then copies the fresh record's code and time
        ' into the key buffer.
        Me.Create(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        RefreshAuditKey()
    End Sub
    Public Sub New(folderPath As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121670)
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshAuditKey()
    End Sub
    ''' <summary>
    ''' A non-empty tableCode replaces the default file name, which is how ReIndex opens its work
    ''' copy. An empty string falls back to the default name.
    ''' </summary>
    Public Sub New(folderPath As String, tableCode As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287121670)
        End If
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshAuditKey()
    End Sub
#End Region

#Region "Base Class Support"
    ''' <summary>
    ''' Reports the default name even when a tableCode has made _fileName different.
    ''' </summary>
    Public Overloads Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287121670)
        End Get
    End Property
    ''' <summary>
    ''' Calls Zap first when the file name starts with a particular prefix. It then creates the work
    ''' file and passes this table and a new instance on that file to CompactInto, returning its
    ''' result. CreateFile has to come before the New call, because that constructor opens the file
    ''' straight away.
    ''' </summary>
    Public Overloads Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Call Zap()
        End If
        Call CreateFile(ResourceStrings.Lookup(1287121687))
        Return CompactInto(Me, New ForeignCurrencyAuditTable(GetFolderPath(), ResourceStrings.Lookup(1287121687), _openMode), ResourceStrings.Lookup(1287121687))
    End Function
#End Region

#Region "Open/Close Overrides"
    ''' <summary>
    ''' Shared setup for the constructors and OpenWithTrxId. It replaces mRecord, so a record
    ''' supplied earlier through SetAuditRecord is dropped.
    ''' </summary>
    Private Sub Create(folderPath As String, openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287120098)
        mRecord = New CurrencyRateAuditRecord
        Me.RecordBuffer = mRecord._recordBuffer2
        ' The key buffer is sized 12, matching the key SetCodeAndRate builds: 3 bytes of code at
        ' offsets 0 to 2, offset 3 left untouched, then an 8-byte Double at offsets 4 to 11.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 12)
        SetFolderPath(folderPath)
        _openMode = openMode
    End Sub
    ''' <summary>
    ''' Appends the expected suffix when folderPath lacks it, chooses the file name, rebuilds the
    ''' buffers, opens under the given transaction, and returns what OpenWithModeAndTransaction
    ''' reports.
    ''' </summary>
    Friend Function OpenWithTrxId(ByVal folderPath As String, tableCode As String, openMode As DalleNex.btrOpen, transactionId As DalleNex.TransactionIds) As Boolean
        ' Make sure the folder path ends with the expected suffix.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then folderPath &= ResourceStrings.Lookup(1287122108)
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287121670)
        End If
        Me.Create(folderPath, openMode)
        OpenWithTrxId = OpenWithModeAndTransaction(openMode, transactionId)
        ' Runs whatever the open result was, so the key buffer is filled even when False is
        ' returned.
        RefreshAuditKey()
    End Function
#End Region

#Region "Set Methods"
    Public Sub SetCodeAndRate(ByVal code As String, ByVal dateTimeChanged As Double)
        ' Selects index 0 with key length 12 before the fields are written, so the offsets below
        ' line up with that index.
        SetIndex(0S, 12L)
        Me.KeyBuffer.WriteStringRaw(code, 0, 3)
        ' The time value starts at offset 4, one byte past the 3-byte code.
        Me.KeyBuffer.WriteDouble(dateTimeChanged, 4)
    End Sub
    ''' <summary>
    ''' Has the same effect as SetCodeAndRate; it writes only to the key buffer, not to the file.
    ''' </summary>
    Public Sub SaveCodeAndRate(ByVal code As String, ByVal dateTimeChanged As Double)
        Me.SetCodeAndRate(code, dateTimeChanged)
    End Sub
    ''' <summary>
    ''' Takes the code and time from the current record. After a read, this rebuilds the key for
    ''' that record; straight after Create, it holds the new record's initial values.
    ''' </summary>
    Public Sub RefreshAuditKey()
        Me.SetCodeAndRate(GetAuditRecord().sCode, GetAuditRecord().dtDateTimeChanged)
    End Sub
#End Region

#Region "Get Methods"
    ''' <summary>
    ''' Returns the <see cref="DalleNex.IMTAFCAUDRecord"/> for external use.
    ''' </summary>
    Public Function GetAuditRecord() As DalleNex.IMTAFCAUDRecord
        Return mRecord
    End Function
    ''' <summary>
    ''' Public data object for external use.
    ''' </summary>
    Public Sub SetAuditRecord(ByVal data As DalleNex.IMTAFCAUDRecord)
        ' CType throws InvalidCastException when data is an IMTAFCAUDRecord of any concrete type
        ' other than CurrencyRateAuditRecord.
        mRecord = CType(data, CurrencyRateAuditRecord)
        ' Rebinding is needed so that later reads and writes go through the new record's buffer.
        ' Without it, the table keeps using the previous record's buffer.
        Me.RecordBuffer = mRecord._recordBuffer2
    End Sub
#End Region

End Class
#End Region

#Region "CurrencyInfoTable2"
''' <summary>
''' This class contains data access methods for the currency information file.
''' </summary>
Friend NotInheritable Class CurrencyInfoTable2
    Inherits TableBase

#Region "Instance Variables"
    ''' <summary>
    ''' The current record; its _recordBuffer2 is bound as the table's record buffer by Create and
    ''' by SetCurrencyInfoRecord.
    ''' </summary>
    Private mRecord As CurrencyInfoRecord
#End Region

#Region "Constructors - Destructors"
    ''' <summary>
    ''' Like the other tables, this leaves the file closed and the key unset until it is opened
    ''' later.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120078)
        Create(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(folderPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120078)
        Me.Create(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        RefreshKey()
    End Sub
    Public Sub New(folderPath As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120078)
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshKey()
    End Sub
    Public Sub New(folderPath As String, tableCode As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        ' A non-empty tableCode names the file to open, as ReIndex does for its work copy; an
        ' empty string keeps the default name.
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287120078)
        End If
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshKey()
    End Sub
#End Region

#Region "Base Class Support"
    Public Overloads Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120078)
        End Get
    End Property
    ''' <summary>
    ''' Same rebuild sequence as the other tables: an optional Zap, then CreateFile for the work
    ''' name, then CompactInto from this table into a new instance on that name with the same folder
    ''' and open mode.
    ''' </summary>
    Public Overloads Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Call Zap()
        End If
        Call CreateFile(ResourceStrings.Lookup(1287120095))
        Return CompactInto(Me, New CurrencyInfoTable2(GetFolderPath(), ResourceStrings.Lookup(1287120095), _openMode), ResourceStrings.Lookup(1287120095))
    End Function
#End Region

#Region "Open/Close Overrides"
    ''' <summary>
    ''' Replaces mRecord and rebinds the record buffer, so any earlier record is dropped.
    ''' </summary>
    Private Sub Create(folderPath As String, openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287120042)
        mRecord = New CurrencyInfoRecord
        Me.RecordBuffer = mRecord._recordBuffer2
        ' A 5-byte key buffer, because the key here is a single 5-byte field.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 5)
        SetFolderPath(folderPath)
        _openMode = openMode
    End Sub
    ''' <summary>
    ''' Adds the suffix when missing, picks the file name, rebuilds the buffers through Create,
    ''' opens under the given transaction, then refreshes the key from the new record.
    ''' </summary>
    Friend Function OpenWithTrxId(folderPath As String, tableCode As String,
                                  openMode As DalleNex.btrOpen, transactionId As DalleNex.TransactionIds) As Boolean
        ' Make sure the folder path ends with the expected suffix.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then folderPath &= ResourceStrings.Lookup(1287122108)
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287120078)
        End If
        Me.Create(folderPath, openMode)
        OpenWithModeAndTransaction(openMode, transactionId)
        RefreshKey()
    End Function
#End Region

#Region "Set Methods"
    ''' <summary>
    ''' Set the key field with the supplied value.
    ''' </summary>
    ''' <param name="key">key to set.</param>
    Public Sub SetCurrencyKey(ByVal key As String)
        ' Index 0 with length 5: the whole key is the one string written from offset 0.
        SetIndex(0S, 5L)
        Me.KeyBuffer.WriteStringRaw(key, 0, 5)
    End Sub
    Public Sub SaveCurrencyKey(ByVal key As String)
        Me.SetCurrencyKey(key)
    End Sub
    ''' <summary>
    ''' Rebuilds the key from the current record's sKey, for example after a record has been read.
    ''' </summary>
    Public Sub RefreshKey()
        Me.SetCurrencyKey(GetCurrencyInfoRecord().sKey)
    End Sub
#End Region

#Region "Get Methods"
    ''' <summary>
    ''' Returns the <see cref="DalleNex.IMTAFCINFRecord"/> for external use.
    ''' </summary>
    Public Function GetCurrencyInfoRecord() As DalleNex.IMTAFCINFRecord
        Return mRecord
    End Function
    ''' <summary>
    ''' Public data object for external use.
    ''' </summary>
    Public Sub SetCurrencyInfoRecord(ByVal data As DalleNex.IMTAFCINFRecord)
        ' Throws InvalidCastException unless data is a CurrencyInfoRecord. The buffer is rebound
        ' so that file operations use the new record.
        mRecord = CType(data, CurrencyInfoRecord)
        Me.RecordBuffer = mRecord._recordBuffer2
    End Sub
#End Region

End Class
#End Region

#Region "CurrencyTable2"
''' <summary>
''' This class contains data access methods for the currency file.
''' </summary>
Friend NotInheritable Class CurrencyTable2
    Inherits TableBase

#Region "Instance Variables"
    ''' <summary>
    ''' The current record; Create and SetCurrencyRecord keep it paired with the table's record
    ''' buffer.
    ''' </summary>
    Private mRecord As CurrencyRecord
#End Region

#Region "Constructors - Destructors"
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120022)
        Create(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(folderPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120022)
        Me.Create(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        RefreshKey()
    End Sub
    Public Sub New(folderPath As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287120022)
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshKey()
    End Sub
    Public Sub New(folderPath As String, tableCode As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287120022)
        End If
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshKey()
    End Sub
#End Region

#Region "Base Class Support"
    Public Overloads Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120022)
        End Get
    End Property
    Public Overloads Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Call Zap()
        End If
        Call CreateFile(ResourceStrings.Lookup(1287119975))
        Return CompactInto(Me, New CurrencyTable2(GetFolderPath(), ResourceStrings.Lookup(1287119975), _openMode), ResourceStrings.Lookup(1287119975))
    End Function
#End Region

#Region "Open/Close Overrides"
    Private Sub Create(folderPath As String, openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287119986)
        mRecord = New CurrencyRecord
        Me.RecordBuffer = mRecord._recordBuffer2
        ' The 3 is the length of the code key used by index 0.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 3)
        SetFolderPath(folderPath)
        _openMode = openMode
    End Sub
    Friend Function OpenWithTrxId(folderPath As String, tableCode As String,
                                  openMode As DalleNex.btrOpen, transactionId As DalleNex.TransactionIds) As Boolean
        ' Make sure the folder path ends with the expected suffix.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then folderPath &= ResourceStrings.Lookup(1287122108)
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287120022)
        End If
        Me.Create(folderPath, openMode)
        OpenWithModeAndTransaction(openMode, transactionId)
        RefreshKey()
    End Function
#End Region

#Region "Set Methods"
    ''' <summary>
    ''' Set the key fields with the supplied value.
    ''' </summary>
    ''' <param name="code">code to set.</param>
    Public Sub SetCurrencyCode(ByVal code As String)
        ' Index 0 is keyed on the 3-byte code alone, written at offsets 0 to 2.
        SetIndex(0S, 3L)
        Me.KeyBuffer.WriteStringRaw(code, 0, 3)
    End Sub
    Public Sub SaveCurrencyCode(ByVal code As String)
        Me.SetCurrencyCode(code)
    End Sub
    ''' <summary>
    ''' Rebuilds the index 0 key. RefreshEuroKey builds the index 1 key instead, and whichever of
    ''' the two ran last decides which index SetIndex has selected.
    ''' </summary>
    Public Sub RefreshKey()
        Me.SetCurrencyCode(GetCurrencyRecord().sCode)
    End Sub
    ''' <summary>
    ''' Set the key fields with the supplied value.
    ''' </summary>
    ''' <param name="isEZ">isEZ field to set.</param>
    ''' <param name="code">code to set.</param>
    Public Sub SetEuroFlagAndCode(ByVal isEZ As String, ByVal code As String)
        ' Index 1 uses a 4-byte key: the flag at offset 0 and the code at offsets 1 to 3. For
        ' example, flag "1" with code "ABC" lays out as "1ABC".
        SetIndex(1S, 4L)
        Me.KeyBuffer.WriteStringRaw(isEZ, 0, 1)
        Me.KeyBuffer.WriteStringRaw(code, 1, 3)
    End Sub
    Public Sub SaveEuroFlagAndCode(ByVal isEZ As String, ByVal code As String)
        Me.SetEuroFlagAndCode(isEZ, code)
    End Sub
    ''' <summary>
    ''' Use this before access by index 1. The constructors and OpenWithTrxId only call RefreshKey,
    ''' which leaves index 0 selected.
    ''' </summary>
    Public Sub RefreshEuroKey()
        Me.SetEuroFlagAndCode(GetCurrencyRecord().sIsEZ, GetCurrencyRecord().sCode)
    End Sub
#End Region

#Region "Get Methods"
    ''' <summary>
    ''' Returns the <see cref="DalleNex.IMTAFCNCYRecord"/> for external use.
    ''' </summary>
    Public Function GetCurrencyRecord() As DalleNex.IMTAFCNCYRecord
        Return mRecord
    End Function
    ''' <summary>
    ''' Public data object for external use.
    ''' </summary>
    ''' <param name="data">The structure containing the data.</param>
    Public Sub SetCurrencyRecord(ByVal data As DalleNex.IMTAFCNCYRecord)
        ' Throws InvalidCastException unless data is a CurrencyRecord. The buffer is rebound so
        ' that file operations use the new record's data.
        mRecord = CType(data, CurrencyRecord)
        Me.RecordBuffer = mRecord._recordBuffer2
    End Sub
#End Region

End Class
#End Region

#Region "UserFormPermissionTable"
''' <summary>
''' This class contains data access methods for the user form profiles file.
''' </summary>
Friend NotInheritable Class UserFormPermissionTable
    Inherits TableBase

#Region "Save/Restore methods"
    ''' <summary>
    ''' The current permission record, paired with the table's record buffer by Create and
    ''' SetPermissionRecord.
    ''' </summary>
    Private mRecord As FormProfileRecord
#End Region

#Region "Constructors - Destructors"
    ''' <summary>
    ''' Leaves the file unopened and the key unset, so it must be followed by an open call such as
    ''' OpenWithTrxId.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287127016)
        Create(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    Public Sub New(folderPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287127016)
        Me.Create(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        RefreshKey()
    End Sub
    Public Sub New(folderPath As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287127016)
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshKey()
    End Sub
    Public Sub New(folderPath As String, tableCode As String, openMode As DalleNex.btrOpen)
        MyBase.New()
        ' A non-empty tableCode overrides the default file name, which ReIndex uses for its work
        ' file.
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287127016)
        End If
        Me.Create(folderPath, openMode)
        OpenTable()
        RefreshKey()
    End Sub
#End Region

#Region "Base Class Support"
    Public Overloads Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287127016)
        End Get
    End Property
    ''' <summary>
    ''' Calls Zap when the name starts with a particular prefix, then creates the work file and
    ''' compacts into a new instance on it. The new instance is constructed only after CreateFile,
    ''' because its constructor opens the file at once.
    ''' </summary>
    Public Overloads Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Call Zap()
        End If
        Call CreateFile(ResourceStrings.Lookup(1287127035))
        Return CompactInto(Me, New UserFormPermissionTable(GetFolderPath(), ResourceStrings.Lookup(1287127035), _openMode), ResourceStrings.Lookup(1287127035))
    End Function
#End Region

#Region "Open/Close Overrides"
    Private Sub Create(folderPath As String, openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126984)
        mRecord = New FormProfileRecord
        Me.RecordBuffer = mRecord._recordBuffer2
        ' The key buffer is sized 23: a 3-byte user code followed by a 20-byte form name.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 23)
        SetFolderPath(folderPath)
        _openMode = openMode
    End Sub
    ''' <summary>
    ''' Normalises the folder suffix, sets the file name, rebuilds the buffers, and returns the
    ''' result of OpenWithModeAndTransaction. The key is refreshed whether or not that open
    ''' succeeded.
    ''' </summary>
    Friend Function OpenWithTrxId(ByVal folderPath As String, ByVal tableCode As String, ByVal openMode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        ' Make sure the folder path ends with the expected suffix.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then folderPath &= ResourceStrings.Lookup(1287122108)
        If (tableCode.Length > 0) Then
            _fileName = tableCode
        Else
            _fileName = ResourceStrings.Lookup(1287127016)
        End If
        Me.Create(folderPath, openMode)
        OpenWithTrxId = OpenWithModeAndTransaction(openMode, transactionId)
        RefreshKey()
    End Function
#End Region

#Region "Set Methods"
    Public Sub SetPermissionKey(ByVal userCode As String, ByVal formName As String)
        ' The user code fills offsets 0 to 2 and the form name offsets 3 to 22, so the two fields
        ' together make up the whole 23-byte index 0 key.
        SetIndex(0S, 23L)
        Me.KeyBuffer.WriteStringRaw(userCode, 0, 3)
        Me.KeyBuffer.WriteStringRaw(formName, 3, 20)
    End Sub
    ''' <summary>
    ''' Same effect as SetPermissionKey; only the key buffer changes.
    ''' </summary>
    Public Sub SavePermissionKey(ByVal userCode As String, ByVal formName As String)
        Me.SetPermissionKey(userCode, formName)
    End Sub
    ''' <summary>
    ''' Builds the key from the current record's user code and form name, so it reflects the last
    ''' record read or supplied.
    ''' </summary>
    Public Sub RefreshKey()
        Me.SetPermissionKey(GetPermissionRecord().sUserCode, GetPermissionRecord().sFormName)
    End Sub
#End Region

#Region "Get Methods"
    ''' <summary>
    ''' Returns the <see cref="DalleNex.IMTAPRFRecord"/> for external use.
    ''' </summary>
    Public Function GetPermissionRecord() As DalleNex.IMTAPRFRecord
        Return mRecord
    End Function
    ''' <summary>
    ''' Public data object for external use.
    ''' </summary>
    Public Sub SetPermissionRecord(ByVal data As DalleNex.IMTAPRFRecord)
        ' Throws InvalidCastException unless data is a FormProfileRecord. Rebinding keeps later
        ' reads and writes on the new record's buffer.
        mRecord = CType(data, FormProfileRecord)
        Me.RecordBuffer = mRecord._recordBuffer2
    End Sub
#End Region

End Class
#End Region
