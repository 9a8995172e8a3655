' Maps fixed-layout records onto byte buffers and wraps the files that hold them, pairing table
' classes derived from TableBase with record classes derived from RecordBase. A table's InitClass
' creates a fresh record, points the base RecordBuffer at that record's _recordBuffer2 and builds
' a KeyBuffer sized for index 0, so record properties and base-class file operations work on one
' shared byte array. SetKey methods pick an index by number and write key fields at fixed offsets
' into KeyBuffer, and the SeekCurrent variants copy those fields from the record in memory. Tables
' are opened by the path constructors or by OpenForTransaction, and ReIndex rebuilds a table by
' creating a second file and compacting into it. TransactionLineRecord is a buffer class with no
' table here. Option Strict Off is what lets SetCurrentRecord assign an interface argument to a
' concrete record field.
Option Strict Off
Option Explicit On

#Region "Audit Trails"

''' <summary>
''' Keyed access to the audit file through four indexes built by the SetKey methods: index 0 is id
''' then type (5 bytes), indexes 1 and 2 are type, a three-character code and id (8 bytes), and
''' index 3 is one 8-byte Double.
''' </summary>
Friend NotInheritable Class AuditTable
    Inherits TableBase

    ' this
    Private mrec As AuditRecord

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor, taking no parameters
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New()
        ' Sets the default file name and prepares the buffers through InitClass with an empty
        ' path, but opens nothing; a later call such as OpenForTransaction has to open the file.
        _fileName = ResourceStrings.Lookup(1287124081)
        InitClass(String.Empty, btrOpen.Normal)
    End Sub

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor, taking the path of the data file to be opened
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New(ByVal path As String)
        ' Opens straight away in Normal mode, then primes KeyBuffer for index 0 from the record
        ' InitClass just created.
        _fileName = ResourceStrings.Lookup(1287124081)
        InitClass(path, btrOpen.Normal)
        ' Open this view
        OpenTable()
        SeekCurrentRecord()
    End Sub

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor, taking the path of the data file to be opened,
    ''' and the mode to open it
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New(ByVal path As String, _
                   ByVal openMode As btrOpen)
        ' Like the single-path constructor, but the mode given is stored in _openMode, which
        ' ReIndex later passes to the table it builds.
        _fileName = ResourceStrings.Lookup(1287124081)
        InitClass(path, openMode)
        ' Open this view
        OpenTable()
        SeekCurrentRecord()
    End Sub

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New(ByVal path As String, _
                   ByVal database As String, _
                   ByVal mode As btrOpen)

        ' An empty name falls back to the default file name; Length is read directly, so database
        ' must not be Nothing.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287124081)
        End If

        ' ReIndex uses this overload to open the newly created file, in the same folder, under the
        ' alternate name it passes as database.
        InitClass(path, mode)

        ' Open this view
        OpenTable()
        SeekCurrentRecord()
    End Sub

    ''' <summary>
    ''' Returns the default name even when a different database name was passed to a constructor, so
    ''' TableName and _fileName can differ, as they do for the table ReIndex creates.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124081)
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Reindex the table
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the current file name begins with the prefix looked up here; for any
        ' other name this step is skipped.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        ' The target file is created before the second table is constructed, because that
        ' constructor opens the file at once.
        CreateFile(ResourceStrings.Lookup(1287124033))

        ' Builds a second AuditTable over the new file with the same folder and open mode, then
        ' passes this table, the new one and the new file name to CompactInto; its Boolean result
        ' is what ReIndex returns.
        Return CompactInto(Me, New AuditTable(GetFolderPath(), ResourceStrings.Lookup(1287124033), _openMode), ResourceStrings.Lookup(1287124033))

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Initialise the class (sharable)
    ''' </summary>
    ''' --------------------------------------------------------------------
    Private Sub InitClass(ByVal path As String, _
                        ByVal openMode As btrOpen)

        ' Set the entity display
        _keyPrefix = ResourceStrings.Lookup(1287124063)

        ' Set the instance data
        mrec = New AuditRecord

        ' Set the record buffer
        RecordBuffer = mrec._recordBuffer2

        ' Set the key buffer
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 5)

        ' Set the path to the file
        SetFolderPath(path)

        ' Set the mode for next time Open is called
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Opens within a transaction: makes sure the path ends with the looked-up suffix, picks the
    ''' file name the way the three-argument constructor does, resets buffers through InitClass and
    ''' opens with the given mode and transaction id.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal path As String, _
                        ByVal database As String, _
                        ByVal openMode As btrOpen, _
                        ByVal trxID As TransactionIds) As Boolean
        ' Build out the filename + path
        If Not path.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            ' The suffix is added only when missing, so a path that already ends with it is not
            ' extended twice; the constructors make no such check.
            path += ResourceStrings.Lookup(1287122108)
        End If

        ' database must not be Nothing here either; an empty string selects the default file name.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287124081)
        End If

        ' Init the class
        InitClass(path, openMode)
        ' Open it
        OpenForTransaction = OpenWithModeAndTransaction(openMode, trxID)

        ' Assigning to the function name above sets the result without leaving the function, so
        ' this key setup runs whether or not the open succeeded.
        SeekCurrentRecord()
    End Function

    ''' <summary>
    ''' Builds the 5-byte key for index 0: the Int32 id fills bytes 0 to 3 and the type goes into
    ''' the single byte at 4; for example id 42 with type "A" gives 42 in bytes 0 to 3 and "A" at
    ''' byte 4.
    ''' </summary>
    Public Sub SetKeyIdAndType(ByVal lID As Integer, ByVal sType As String)
        SetIndex(0, 5)
        KeyBuffer.WriteInt32(lID, 0)
        KeyBuffer.WriteStringRaw(sType, 4, 1)
    End Sub

    ''' <summary>
    ''' Only selects the index and loads KeyBuffer; no read happens here, so any lookup by this key
    ''' comes from a later call on the table.
    ''' </summary>
    Public Sub SeekByIdAndType(ByVal lID As Integer, ByVal sType As String)
        Me.SetKeyIdAndType(lID, sType)
    End Sub

    ''' <summary>
    ''' Keys index 0 from the id and type of the record now in memory; both GetCurrentRecord calls
    ''' return the same mrec object.
    ''' </summary>
    Public Sub SeekCurrentRecord()
        Me.SetKeyIdAndType(GetCurrentRecord().lID, GetCurrentRecord().sType)
    End Sub

    ''' <summary>
    ''' Index 1 key: type at byte 0, the three-character user code at bytes 1 to 3 and the Int32 id
    ''' at bytes 4 to 7, which adds up to the length 8 passed to SetIndex (1 + 3 + 4).
    ''' </summary>
    Public Sub SetKeyTypeUserCodeId(ByVal sType As String, _
                                ByVal sUserCode As String, _
                                ByVal lID As Integer)
        SetIndex(1, 8)
        KeyBuffer.WriteStringRaw(sType, 0, 1)
        KeyBuffer.WriteStringRaw(sUserCode, 1, 3)
        KeyBuffer.WriteInt32(lID, 4)
    End Sub

    ''' <summary>
    ''' Loads KeyBuffer for index 1 and reads nothing from the file.
    ''' </summary>
    Public Sub SeekByTypeUserCodeId(ByVal sType As String, _
                                ByVal sUserCode As String, _
                                ByVal lID As Integer)
        Me.SetKeyTypeUserCodeId(sType, sUserCode, lID)
    End Sub

    ''' <summary>
    ''' Copies type, user code and id from the current record into the index 1 key, in the same byte
    ''' layout as SetKeyTypeUserCodeId.
    ''' </summary>
    Public Sub SeekCurrentTypeUserCode()
        Me.SetKeyTypeUserCodeId(GetCurrentRecord().sType, GetCurrentRecord().sUserCode, GetCurrentRecord().lID)
    End Sub

    Public Sub SetKeyTypeProgramId(ByVal sType As String, _
                                ByVal sProgram As String, _
                                ByVal lID As Integer)
        ' Index 2 uses the same 8-byte shape as index 1, with the three-character program value in
        ' bytes 1 to 3 in place of the user code.
        SetIndex(2, 8)
        KeyBuffer.WriteStringRaw(sType, 0, 1)
        KeyBuffer.WriteStringRaw(sProgram, 1, 3)
        KeyBuffer.WriteInt32(lID, 4)
    End Sub

    ''' <summary>
    ''' Loads KeyBuffer for index 2 and reads nothing from the file.
    ''' </summary>
    Public Sub SeekByTypeProgramId(ByVal sType As String, _
                                ByVal sProgram As String, _
                                ByVal lID As Integer)
        Me.SetKeyTypeProgramId(sType, sProgram, lID)
    End Sub

    Public Sub SeekCurrentTypeProgram()
        ' Keys index 2 from the current record's type, program and id.
        Me.SetKeyTypeProgramId(GetCurrentRecord().sType, GetCurrentRecord().sProgram, GetCurrentRecord().lID)
    End Sub

    Public Sub SetKeyDateTime(ByVal dTransDate As Double)
        ' Index 3 is one Double written at offset 0, so its declared length of 8 is exactly one
        ' Double.
        SetIndex(3, 8)
        KeyBuffer.WriteDouble(dTransDate, 0)
    End Sub

    Public Sub SeekByDateTime(ByVal dTransDate As Double)
        ' Loads KeyBuffer for index 3 and reads nothing from the file.
        Me.SetKeyDateTime(dTransDate)
    End Sub

    Public Sub SeekCurrentDateTime()
        ' Keys index 3 from the current record's dtDateTime, which the key stores as a Double.
        Me.SetKeyDateTime(GetCurrentRecord().dtDateTime)
    End Sub

    ''' <summary>
    ''' Returns the live record object, not a copy, so writing its properties changes the bytes
    ''' RecordBuffer refers to.
    ''' </summary>
    Public Function GetCurrentRecord() As IMTASAUDRecord
        Return mrec
    End Function

    ''' <summary>
    ''' Under Option Strict Off the interface argument is cast to the concrete record class on
    ''' assignment, so an object of another class fails here at run time; RecordBuffer is then
    ''' repointed so base-class I/O uses the new record's buffer.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal buffer As IMTASAUDRecord)
        mrec = buffer
        RecordBuffer = mrec._recordBuffer2
    End Sub

End Class

#End Region

#Region "TAS Category Totals (TCT)"

#Region "Direct Data Access"

''' <summary>
''' Keyed access to category rows through two indexes: index 0 on the 10-character category, and
''' index 1 on parent then category, 20 bytes in all.
''' </summary>
Friend NotInheritable Class CategoryTable2
    Inherits TableBase

    ' this
    Private rec As CategoryRecord2

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor, taking no parameters
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New()
        ' Prepares buffers under the default category file name without opening anything.
        _fileName = ResourceStrings.Lookup(1287124029)
        InitClass(String.Empty, btrOpen.Normal)
    End Sub

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor, taking the path of the data file to be opened
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New(ByVal path As String)
        ' Opens in Normal mode, then keys index 0 from the new record's sCat.
        _fileName = ResourceStrings.Lookup(1287124029)
        InitClass(path, btrOpen.Normal)
        ' Open this view
        OpenTable()
        SeekCurrentCat()
    End Sub

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor, taking the path of the data file to be opened,
    ''' and the mode to open it
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New(ByVal path As String, _
                   ByVal openMode As btrOpen)
        ' Stores openMode in _openMode before opening, and ReIndex reuses it for the rebuilt
        ' table.
        _fileName = ResourceStrings.Lookup(1287124029)
        InitClass(path, openMode)
        ' Open this view
        OpenTable()
        SeekCurrentCat()
    End Sub

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New(ByVal path As String, _
                   ByVal database As String, _
                   ByVal mode As btrOpen)

        ' database must not be Nothing; an empty string keeps the default category file name.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287124029)
        End If

        ' ReIndex opens its target file through this overload, passing the alternate file name as
        ' database.
        InitClass(path, mode)

        ' Open this view
        OpenTable()
        SeekCurrentCat()
    End Sub

    ''' <summary>
    ''' Returns the default category name no matter which file this instance was opened on.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124029)
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Reindex the table
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only for file names that begin with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        ' Creates the alternate category file first, because the constructor on the next line
        ' opens it straight away.
        CreateFile(ResourceStrings.Lookup(1287123981))

        ' Passes this table, a new CategoryTable2 over the alternate file in the same folder and
        ' mode, and that file name to CompactInto, and returns its result.
        Return CompactInto(Me, New CategoryTable2(GetFolderPath(), ResourceStrings.Lookup(1287123981), _openMode), ResourceStrings.Lookup(1287123981))

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Initialise the class (sharable)
    ''' </summary>
    ''' --------------------------------------------------------------------
    Private Sub InitClass(ByVal path As String, _
                        ByVal openMode As btrOpen)

        ' Set the entity display
        _keyPrefix = ResourceStrings.Lookup(1287123995)

        ' Set the instance data
        rec = New CategoryRecord2

        ' Set the record buffer
        RecordBuffer = rec._recordBuffer2

        ' Set the key buffer
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 10)

        ' Set the path to the file
        SetFolderPath(path)

        ' Set the mode for next time Open is called
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Transactional open for the category file, following the same steps as the audit version:
    ''' suffix check, file name choice, InitClass, open, then keying index 0.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal path As String, _
                        ByVal database As String, _
                        ByVal openMode As btrOpen, _
                        ByVal trxID As TransactionIds) As Boolean
        ' Build out the filename + path
        If Not path.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            ' The suffix is appended only when the path does not already end with it.
            path += ResourceStrings.Lookup(1287122108)
        End If

        ' An empty database name selects the default category file; Nothing would throw on Length.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287124029)
        End If

        ' Init the class
        InitClass(path, openMode)
        ' Open it
        OpenForTransaction = OpenWithModeAndTransaction(openMode, trxID)

        ' Runs after the open whatever its outcome, because the result was set by assigning to the
        ' function name.
        SeekCurrentCat()
    End Function

    ''' <summary>
    ''' Index 0 key is the category alone, 10 bytes at offset 0, matching the 10-byte KeyBuffer
    ''' created in InitClass.
    ''' </summary>
    Public Sub SetKeyCat(ByVal sCat As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(sCat, 0, 10)
    End Sub

    ''' <summary>
    ''' Only loads the index 0 key; reading by it is left to a later call.
    ''' </summary>
    Public Sub SeekByCat(ByVal sCat As String)
        Me.SetKeyCat(sCat)
    End Sub

    Public Sub SeekCurrentCat()
        ' Keys index 0 from the current record's sCat, taken from bytes 10 to 19 of its buffer.
        Me.SetKeyCat(GetCurrentRecord().sCat)
    End Sub

    ''' <summary>
    ''' Parent at bytes 0 to 9 and category at 10 to 19, the same widths and order as sParent and
    ''' sCat at record offsets 0 and 10, so this key matches the record's first 20 bytes.
    ''' </summary>
    Public Sub SetKeyParentCat(ByVal sParent As String, _
                                 ByVal sCat As String)
        SetIndex(1, 20)
        KeyBuffer.WriteStringRaw(sParent, 0, 10)
        KeyBuffer.WriteStringRaw(sCat, 10, 10)
    End Sub

    ''' <summary>
    ''' Only loads the index 1 key; no record is read here.
    ''' </summary>
    Public Sub SeekByParentCat(ByVal sParent As String, _
                                 ByVal sCat As String)
        Me.SetKeyParentCat(sParent, sCat)
    End Sub

    Public Sub SeekCurrentParentCat()
        ' Builds the index 1 key from the current record's parent and category.
        Me.SetKeyParentCat(GetCurrentRecord().sParent, GetCurrentRecord().sCat)
    End Sub

    ''' <summary>
    ''' Returns the live category record; changes to its properties change the bytes behind
    ''' RecordBuffer.
    ''' </summary>
    Public Function GetCurrentRecord() As IMTASCATRecord
        Return rec
    End Function

    ''' <summary>
    ''' The argument must be a CategoryRecord2, since Option Strict Off casts it to that class on
    ''' assignment and any other implementation fails at run time.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal Buffer As IMTASCATRecord)

        rec = Buffer
        RecordBuffer = rec._recordBuffer2
    End Sub

End Class
#End Region

#Region "Buffers"

''' <summary>
''' 830-byte category buffer: text in bytes 0 to 59, a block of period amounts starting at 60, a
''' year-to-date amount at 580 and a supplier count at 588.
''' </summary>
Friend NotInheritable Class CategoryRecord2
    Inherits RecordBase
    Implements IMTASCATRecord

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Empty constructor - preferred.
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New()
        ' Runs the base constructor, then gives this record its own 830-byte buffer named by the
        ' looked-up resource.
        MyBase.New()
        ' Create the Data transfer buffer
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124012), 830)
    End Sub

    ''' <summary>
    ''' Parent category, 10 characters at bytes 0 to 9; these bytes are also the first half of the
    ''' index 1 key.
    ''' </summary>
    Public Property sParent() As String Implements IMTASCATRecord.sParent
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property

    ''' <summary>
    ''' Category code, 10 characters at bytes 10 to 19; index 0 keys on this field alone.
    ''' </summary>
    Public Property sCat() As String Implements IMTASCATRecord.sCat
        Get
            Return _recordBuffer2.ReadStringRaw(10, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 10)
        End Set
    End Property

    ''' <summary>
    ''' Description, 40 characters at bytes 20 to 59, ending where the period amounts begin.
    ''' </summary>
    Public Property sDesc() As String Implements IMTASCATRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(20, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 40)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes one amount in the block that starts at offset 60. That block runs up to
    ''' cYTDPurch at 580, so it is 520 bytes, room for 65 eight-byte amounts, which equals the 5 and
    ''' 13 passed here (5 × 13 = 65). This property does not implement IMTASCATRecord, so callers
    ''' holding only the interface cannot reach it.
    ''' </summary>
    Public Property cPurch(ByVal lYear As tasAccountingYear, ByVal lPeriod As tasAccountingPeriod) As Decimal
        Get
            Return _recordBuffer2.ReadDecimalAt(60, lYear, lPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 60, lYear, lPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    ''' <summary>
    ''' Year-to-date amount at bytes 580 to 587, straight after the period block; nothing here
    ''' computes it from the cPurch values, so it holds whatever was last stored.
    ''' </summary>
    Public Property cYTDPurch() As Decimal Implements IMTASCATRecord.cYTDPurch
        Get
            Return _recordBuffer2.ReadDecimal(580)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 580)
        End Set
    End Property

    ''' <summary>
    ''' Supplier count as an Int32 at bytes 588 to 591; no property here maps the bytes from 592 up
    ''' to 829.
    ''' </summary>
    Public Property lSuppliers() As Integer Implements IMTASCATRecord.lSuppliers
        Get
            Return _recordBuffer2.ReadInt32(588)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 588)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new CategoryRecord2 whose buffer is filled through CopyFrom from this one, so the
    ''' clone and the original are separate objects.
    ''' </summary>
    Public Function Clone() As IMTASCATRecord Implements IMTASCATRecord.Clone
        Dim mNewRec As New CategoryRecord2
        mNewRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = mNewRec
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#End Region


#Region "Scheduler Files"
#Region "Data Access"

''' <summary>
''' Keyed access to the recurring header file through three indexes: index 0 on the unique id, index
''' 1 on status and next-due value, and index 2 on status and frequency.
''' </summary>
Friend NotInheritable Class RecurringHeaderTable
    Inherits TableBase

    ''' <summary>
    ''' Current header record, shared with the base class through RecordBuffer until
    ''' SetCurrentRecord replaces both.
    ''' </summary>
    Private rec As RecurringHeaderRecord

#Region "Interface"

    Public Sub New()
        ' Prepares buffers under the default header file name and opens nothing.
        _fileName = ResourceStrings.Lookup(1287125529)
        InitClass(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        ' Opens in Normal mode, then keys index 0 from the new record's lUniqueID.
        _fileName = ResourceStrings.Lookup(1287125529)
        InitClass(path, btrOpen.Normal)
        OpenTable()
        SeekCurrentUniqueId()
    End Sub

    Public Sub New(ByVal path As String, _
                   ByVal openMode As btrOpen)
        ' The given mode is stored for later opens, including the one ReIndex makes.
        _fileName = ResourceStrings.Lookup(1287125529)
        InitClass(path, openMode)
        OpenTable()
        SeekCurrentUniqueId()
    End Sub

    Public Sub New(ByVal path As String, _
                   ByVal database As String, _
                   ByVal mode As btrOpen)

        ' database must not be Nothing; an empty string selects the default header file.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287125529)
        End If

        ' ReIndex reaches this overload with the alternate file name as database.
        InitClass(path, mode)
        OpenTable()
        SeekCurrentUniqueId()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default header name even for an instance opened on another file.
            Return ResourceStrings.Lookup(1287125529)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        ' Zap is called only when _fileName starts with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        ' The alternate header file is created before the next line constructs a table that opens
        ' it.
        CreateFile(ResourceStrings.Lookup(1287125993))

        ' Passes this table, a new RecurringHeaderTable over the alternate file in the same folder
        ' and mode, and that file name to CompactInto, and returns its result.
        Return CompactInto(Me, New RecurringHeaderTable(GetFolderPath(), ResourceStrings.Lookup(1287125993), _openMode), ResourceStrings.Lookup(1287125993))

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Initialise the class (sharable)
    ''' </summary>
    ''' --------------------------------------------------------------------
    Private Sub InitClass(ByVal path As String, _
                        ByVal openMode As btrOpen)

        ' Set the key prefix
        _keyPrefix = ResourceStrings.Lookup(1287125959)

        ' Set the instance data
        rec = New RecurringHeaderRecord

        ' Set the record buffer
        RecordBuffer = rec._recordBuffer2

        ' Set the key buffer
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)

        ' Set the path to the file
        SetFolderPath(path)

        ' Set the mode for next time Open is called
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Transactional open for the header file, with the same sequence as the other tables: suffix
    ''' check, file name choice, InitClass, open with mode and transaction id, then keying index 0.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal path As String, _
                        ByVal database As String, _
                        ByVal openMode As btrOpen, _
                        ByVal trxID As TransactionIds) As Boolean
        ' Build out the filename + path
        If Not path.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            ' Adds the suffix only when the path lacks it.
            path += ResourceStrings.Lookup(1287122108)
        End If

        ' An empty database selects the default header file; Nothing would throw on Length.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287125529)
        End If

        ' Init the class
        InitClass(path, openMode)
        ' Open it
        OpenForTransaction = OpenWithModeAndTransaction(openMode, trxID)

        ' Keys index 0 after the open whatever it returned, because the result was set by
        ' assignment rather than by Return.
        SeekCurrentUniqueId()
    End Function

    Public Sub SetKeyUniqueId(ByVal lUniqueID As Integer)
        ' Index 0 is a single Int32, 4 bytes at offset 0, which is the size of the KeyBuffer
        ' InitClass creates for this table.
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub

    Public Sub SeekByUniqueId(ByVal lUniqueID As Integer)
        ' Only loads the key; no header is read here.
        Me.SetKeyUniqueId(lUniqueID)
    End Sub

    Public Sub SeekCurrentUniqueId()
        ' Keys index 0 from bytes 0 to 3 of the current record.
        Me.SetKeyUniqueId(GetCurrentRecord().lUniqueID)
    End Sub

    Public Sub SetKeyStatusNextDue(ByVal sStatus As String, _
                          ByVal dNextDue As Integer)
        ' Index 1 is 8 bytes: status at byte 0 and the Int32 next-due value at bytes 4 to 7; this
        ' method writes nothing to bytes 1 to 3.
        SetIndex(1, 8)
        KeyBuffer.WriteStringRaw(sStatus, 0, 1)
        KeyBuffer.WriteInt32(dNextDue, 4)
    End Sub

    Public Sub SeekByStatusNextDue(ByVal sStatus As String, _
                          ByVal dNextDue As Integer)
        ' Loads the index 1 key without reading.
        Me.SetKeyStatusNextDue(sStatus, dNextDue)
    End Sub

    Public Sub SeekCurrentStatusNextDue()
        ' Takes sStatus (record byte 83) and dNextDue (record bytes 44 to 47) from the current
        ' record.
        Me.SetKeyStatusNextDue(GetCurrentRecord().sStatus, GetCurrentRecord().dNextDue)
    End Sub

    Public Sub SetKeyStatusFrequency(ByVal sStatus As String, _
                          ByVal iFrequency As Short)
        ' Index 2 is 6 bytes: status at byte 0 and the Int16 frequency at bytes 4 to 5; bytes 1 to
        ' 3 are not written by this method.
        SetIndex(2, 6)
        KeyBuffer.WriteStringRaw(sStatus, 0, 1)
        KeyBuffer.WriteInt16(iFrequency, 4)
    End Sub

    Public Sub SeekByStatusFrequency(ByVal sStatus As String, _
                          ByVal iFrequency As Short)
        ' Loads the index 2 key without reading.
        Me.SetKeyStatusFrequency(sStatus, iFrequency)
    End Sub

    Public Sub SeekCurrentStatusFrequency()
        ' Takes sStatus and iFrequency (record bytes 36 to 37) from the current record.
        Me.SetKeyStatusFrequency(GetCurrentRecord().sStatus, GetCurrentRecord().iFrequency)
    End Sub

    ''' <summary>
    ''' Returns the live header record rather than a copy.
    ''' </summary>
    Public Function GetCurrentRecord() As IMTARHDRRecord
        Return rec
    End Function

    Public Sub SetCurrentRecord(ByVal Buffer As IMTARHDRRecord)
        ' Option Strict Off casts the interface argument to RecurringHeaderRecord, so any other
        ' implementation fails at run time; RecordBuffer is repointed to match.
        rec = Buffer
        RecordBuffer = rec._recordBuffer2
    End Sub
#End Region

End Class

#End Region

''' <summary>
''' 137-byte header buffer whose mapped fields run from offset 0 to 135; bytes 84 to 86 and byte 136
''' have no property.
''' </summary>
Friend NotInheritable Class RecurringHeaderRecord
    Inherits RecordBase
    Implements IMTARHDRRecord

    Sub New()
        ' Gives this record its own 137-byte buffer named by the looked-up resource.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125512), 137)
    End Sub

    ''' <summary>
    ''' Int32 at bytes 0 to 3; this is the value index 0 keys on and that RecurringHistoryRecord and
    ''' RecurringInvoiceLineRecord also hold at their offset 0.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTARHDRRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Two characters at bytes 4 to 5.
    ''' </summary>
    Public Property sSource() As String Implements IMTARHDRRecord.sSource
        Get
            Return _recordBuffer2.ReadStringRaw(4, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 2)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 6, with sSubType in the next byte.
    ''' </summary>
    Public Property sType() As String Implements IMTARHDRRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(6, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 6, 1)
        End Set
    End Property

    Public Property sSubType() As String Implements IMTARHDRRecord.sSubType
        Get
            Return _recordBuffer2.ReadStringRaw(7, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 7, 1)
        End Set
    End Property

    ''' <summary>
    ''' Eight characters at bytes 8 to 15.
    ''' </summary>
    Public Property sReference() As String Implements IMTARHDRRecord.sReference
        Get
            Return _recordBuffer2.ReadStringRaw(8, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 8)
        End Set
    End Property

    ''' <summary>
    ''' Amount stored in 8 bytes at 16 to 23; the next field starts at 24, which gives that width.
    ''' </summary>
    Public Property cAmt() As Decimal Implements IMTARHDRRecord.cAmt
        Get
            Return _recordBuffer2.ReadDecimal(16)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 16)
        End Set
    End Property

    ''' <summary>
    ''' Ten characters at bytes 24 to 33, followed by a run of Int16 fields from 34 to 39.
    ''' </summary>
    Public Property sCode() As String Implements IMTARHDRRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(24, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 24, 10)
        End Set
    End Property

    Public Property iFromBankAcct() As Short Implements IMTARHDRRecord.iFromBankAcct
        Get
            Return _recordBuffer2.ReadInt16(34)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 34)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at bytes 36 to 37; it is the second part of the index 2 key.
    ''' </summary>
    Public Property iFrequency() As Short Implements IMTARHDRRecord.iFrequency
        Get
            Return _recordBuffer2.ReadInt16(36)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 36)
        End Set
    End Property

    Public Property iMethod() As Short Implements IMTARHDRRecord.iMethod
        Get
            Return _recordBuffer2.ReadInt16(38)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 38)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 40 to 43; like dNextDue, this value is kept as a plain Integer.
    ''' </summary>
    Public Property dLastPosted() As Integer Implements IMTARHDRRecord.dLastPosted
        Get
            Return _recordBuffer2.ReadInt32(40)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 40)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 44 to 47; it is the second part of the index 1 key.
    ''' </summary>
    Public Property dNextDue() As Integer Implements IMTARHDRRecord.dNextDue
        Get
            Return _recordBuffer2.ReadInt32(44)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 44)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at bytes 48 to 49, followed by the two posting counters at 50 and 52.
    ''' </summary>
    Public Property iToBankAcct() As Short Implements IMTARHDRRecord.iToBankAcct
        Get
            Return _recordBuffer2.ReadInt16(48)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 48)
        End Set
    End Property

    Public Property iTimesPosted() As Short Implements IMTARHDRRecord.iTimesPosted
        Get
            Return _recordBuffer2.ReadInt16(50)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 50)
        End Set
    End Property

    Public Property iTimesLeftToPost() As Short Implements IMTARHDRRecord.iTimesLeftToPost
        Get
            Return _recordBuffer2.ReadInt16(52)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 52)
        End Set
    End Property

    ''' <summary>
    ''' Description, 29 characters at bytes 54 to 82, so sStatus lands on byte 83.
    ''' </summary>
    Public Property sDesc() As String Implements IMTARHDRRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(54, 29)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 54, 29)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 83; it leads both the index 1 and index 2 keys.
    ''' </summary>
    Public Property sStatus() As String Implements IMTARHDRRecord.sStatus
        Get
            Return _recordBuffer2.ReadStringRaw(83, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 83, 1)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 87; no property maps bytes 84 to 86.
    ''' </summary>
    Public Property sIR35Trx() As String Implements IMTARHDRRecord.sIR35Trx
        Get
            Return _recordBuffer2.ReadStringRaw(87, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 87, 1)
        End Set
    End Property

    ''' <summary>
    ''' Int16 fields at bytes 88 to 89 and, in the next property, 90 to 91.
    ''' </summary>
    Public Property iFilterSourceID() As Short Implements IMTARHDRRecord.iFilterSourceID
        Get
            Return _recordBuffer2.ReadInt16(88)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 88)
        End Set
    End Property

    Public Property iFilterTypeID() As Short Implements IMTARHDRRecord.iFilterTypeID
        Get
            Return _recordBuffer2.ReadInt16(90)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 90)
        End Set
    End Property

    ''' <summary>
    ''' Ten characters at bytes 92 to 101.
    ''' </summary>
    Public Property sProjectCode() As String Implements IMTARHDRRecord.sProjectCode
        Get
            Return _recordBuffer2.ReadStringRaw(92, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 92, 10)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at bytes 102 to 103.
    ''' </summary>
    Public Property iTrxType() As Short Implements IMTARHDRRecord.iTrxType
        Get
            Return _recordBuffer2.ReadInt16(102)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 102)
        End Set
    End Property

    ''' <summary>
    ''' Ten characters at bytes 104 to 113, then sDelCode at 114 to 123.
    ''' </summary>
    Public Property sMktCode() As String Implements IMTARHDRRecord.sMktCode
        Get
            Return _recordBuffer2.ReadStringRaw(104, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 104, 10)
        End Set
    End Property

    Public Property sDelCode() As String Implements IMTARHDRRecord.sDelCode
        Get
            Return _recordBuffer2.ReadStringRaw(114, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 114, 10)
        End Set
    End Property

    ''' <summary>
    ''' Three characters at bytes 124 to 126.
    ''' </summary>
    Public Property sSlsp() As String Implements IMTARHDRRecord.sSlsp
        Get
            Return _recordBuffer2.ReadStringRaw(124, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 124, 3)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 127, right before the last amount.
    ''' </summary>
    Public Property sIsRetailOrder() As String Implements IMTARHDRRecord.sIsRetailOrder
        Get
            Return _recordBuffer2.ReadStringRaw(127, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 127, 1)
        End Set
    End Property

    ''' <summary>
    ''' Amount in bytes 128 to 135, the last mapped field; the buffer's 137th byte has no property.
    ''' </summary>
    Public Property cMaxRCSLAmt() As Decimal Implements IMTARHDRRecord.cMaxRCSLAmt
        Get
            Return _recordBuffer2.ReadDecimal(128)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 128)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new RecurringHeaderRecord whose buffer is filled through CopyFrom from this one.
    ''' </summary>
    Public Function Clone() As IMTARHDRRecord Implements IMTARHDRRecord.Clone
        Dim mNewRec As New RecurringHeaderRecord
        mNewRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = mNewRec
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class

#End Region

#Region "Scheduler History Files"
#Region "Data Access"

''' <summary>
''' Keyed access to recurring history rows through one 8-byte index made of the unique id and a post
''' date.
''' </summary>
Friend NotInheritable Class RecurringHistoryTable
    Inherits TableBase

    ''' <summary>
    ''' Current history record, shared with the base class through RecordBuffer.
    ''' </summary>
    Private rec As RecurringHistoryRecord

    Public Sub New()
        ' Prepares buffers under the default history file name without opening.
        _fileName = ResourceStrings.Lookup(1287125925)
        InitClass(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        ' Opens in Normal mode, then keys index 0 from the new record's id and post date.
        _fileName = ResourceStrings.Lookup(1287125925)
        InitClass(path, btrOpen.Normal)
        OpenTable()
        SeekCurrentUniqueIdPostDate()
    End Sub

    Public Sub New(ByVal path As String, _
                   ByVal openMode As btrOpen)
        ' The mode is kept in _openMode for later opens and for ReIndex.
        _fileName = ResourceStrings.Lookup(1287125925)
        InitClass(path, openMode)
        OpenTable()
        SeekCurrentUniqueIdPostDate()
    End Sub

    Public Sub New(ByVal path As String, _
                   ByVal database As String, _
                   ByVal mode As btrOpen)

        ' database must not be Nothing; an empty string selects the default history file.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287125925)
        End If

        ' ReIndex uses this overload to open the alternate history file it has just created.
        InitClass(path, mode)
        OpenTable()
        SeekCurrentUniqueIdPostDate()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default history name, independent of the file actually opened.
            Return ResourceStrings.Lookup(1287125925)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        ' Zap runs only for file names beginning with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        ' The alternate history file must exist before the next line opens it.
        CreateFile(ResourceStrings.Lookup(1287125941))

        ' Passes this table, a new RecurringHistoryTable over the alternate file in the same
        ' folder and mode, and that file name to CompactInto, and returns its result.
        Return CompactInto(Me, New RecurringHistoryTable(GetFolderPath(), ResourceStrings.Lookup(1287125941), _openMode), ResourceStrings.Lookup(1287125941))

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Initialise the class (sharable)
    ''' </summary>
    ''' --------------------------------------------------------------------
    Private Sub InitClass(ByVal path As String, _
                        ByVal openMode As btrOpen)

        ' The KeyBuffer made below is 8 bytes, which fits the two Int32 values of index 0.
        _keyPrefix = ResourceStrings.Lookup(1287125891)

        ' Set the instance data
        rec = New RecurringHistoryRecord

        ' Set the record buffer
        RecordBuffer = rec._recordBuffer2

        ' Set the key buffer
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 8)

        ' Set the path to the file
        SetFolderPath(path)

        ' Set the mode for next time Open is called
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Transactional open for the history file, using the same steps as the other tables.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal path As String, _
                        ByVal database As String, _
                        ByVal openMode As btrOpen, _
                        ByVal trxID As TransactionIds) As Boolean
        ' Build out the filename + path
        If Not path.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            ' Adds the suffix only when it is missing from the path.
            path += ResourceStrings.Lookup(1287122108)
        End If

        ' An empty database name keeps the default history file; Nothing would throw on Length.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287125925)
        End If

        ' Init the class
        InitClass(path, openMode)
        ' Open it
        OpenForTransaction = OpenWithModeAndTransaction(openMode, trxID)

        ' Runs after the open whatever its outcome, since the result was assigned to the function
        ' name.
        SeekCurrentUniqueIdPostDate()
    End Function

    Public Sub SetKeyUniqueIdPostDate(ByVal luniqueid As Integer, ByVal dTransDate As Integer)
        ' Id at bytes 0 to 3 and the date at 4 to 7, the same offsets as lUniqueID and
        ' dTrxPostDate in RecurringHistoryRecord, so the key equals the record's first 8 bytes.
        SetIndex(0, 8)
        KeyBuffer.WriteInt32(luniqueid, 0)
        KeyBuffer.WriteInt32(dTransDate, 4)
    End Sub

    Public Sub SeekByUniqueIdPostDate(ByVal luniqueid As Integer, ByVal dTransDate As Integer)
        ' Only loads the key; no history row is read here.
        Me.SetKeyUniqueIdPostDate(luniqueid, dTransDate)
    End Sub

    Public Sub SeekCurrentUniqueIdPostDate()
        ' Builds the key from the current record's id and post date.
        Me.SetKeyUniqueIdPostDate(GetCurrentRecord().lUniqueID, GetCurrentRecord().dTrxPostDate)
    End Sub

    Public Function GetCurrentRecord() As IMTARHISRecord
        ' Returns the live history record, not a copy.
        Return rec
    End Function

    Public Sub SetCurrentRecord(ByVal Buffer As IMTARHISRecord)

        ' Option Strict Off casts the argument to RecurringHistoryRecord, which fails at run time
        ' for any other implementation; RecordBuffer follows the new record.
        rec = Buffer
        RecordBuffer = rec._recordBuffer2
    End Sub

End Class

#End Region

#Region "Buffer"

''' <summary>
''' 40-byte history buffer with fields mapped in bytes 0 to 18; bytes 19 to 39 have no property.
''' </summary>
Friend NotInheritable Class RecurringHistoryRecord
    Inherits RecordBase
    Implements IMTARHISRecord

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Empty constructor - preferred.
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New()
        ' Gives this record its own 40-byte buffer named by the looked-up resource.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125972), 40)
    End Sub

    ''' <summary>
    ''' Int32 at bytes 0 to 3, the first half of the table's only key.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTARHISRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 4 to 7, the second half of the key.
    ''' </summary>
    Public Property dTrxPostDate() As Integer Implements IMTARHISRecord.dTrxPostDate
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 8 to 11.
    ''' </summary>
    Public Property lBatchNo() As Integer Implements IMTARHISRecord.lBatchNo
        Get
            Return _recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 8)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 12 to 15.
    ''' </summary>
    Public Property dWhoPostDate() As Integer Implements IMTARHISRecord.dWhoPostDate
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 12)
        End Set
    End Property

    ''' <summary>
    ''' Three characters at bytes 16 to 18.
    ''' </summary>
    Public Property sWho() As String Implements IMTARHISRecord.sWho
        Get
            Return _recordBuffer2.ReadStringRaw(16, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 3)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new RecurringHistoryRecord whose buffer is filled through CopyFrom from this one.
    ''' </summary>
    Public Function Clone() As IMTARHISRecord Implements IMTARHISRecord.Clone
        Dim mNewRec As New RecurringHistoryRecord
        mNewRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = mNewRec
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

End Class

#End Region

#End Region

#Region "Order Codes - for Converters"
#Region "Data Access"

''' <summary>
''' Standalone class for Conversion utilities
''' </summary>
Friend NotInheritable Class OrderLineTable
    Inherits TableBase

    ''' <summary>
    ''' Current order line record, shared with the base class through RecordBuffer.
    ''' </summary>
    Private mrec As OrderLineRecord

#Region "Interface"

    Public Sub New()
        ' Prepares buffers under the default order line file name without opening.
        _fileName = ResourceStrings.Lookup(1287124422)
        InitClass(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        ' Opens in Normal mode, then keys index 0 from the new record's code and line.
        _fileName = ResourceStrings.Lookup(1287124422)
        InitClass(path, btrOpen.Normal)
        OpenTable()
        SeekCurrentCodeLine()
    End Sub

    Public Sub New(ByVal path As String, ByVal openMode As btrOpen)
        ' Stores the mode for later opens and for ReIndex.
        _fileName = ResourceStrings.Lookup(1287124422)
        InitClass(path, openMode)
        OpenTable()
        SeekCurrentCodeLine()
    End Sub

    Public Sub New(ByVal path As String, _
                   ByVal database As String, _
                   ByVal mode As btrOpen)

        ' database must not be Nothing; an empty string selects the default order line file.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287124422)
        End If

        ' ReIndex opens the alternate order line file through this overload.
        InitClass(path, mode)
        OpenTable()
        SeekCurrentCodeLine()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name, independent of the database argument used.
            Return ResourceStrings.Lookup(1287124422)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean

        ' Zap runs only when _fileName begins with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        ' Creates the alternate file before the next line constructs a table that opens it.
        CreateFile(ResourceStrings.Lookup(1287124439))

        ' Passes this table, a new OrderLineTable over the alternate file in the same folder and
        ' mode, and that file name to CompactInto, and returns its result.
        Return CompactInto(Me, New OrderLineTable(GetFolderPath(), ResourceStrings.Lookup(1287124439), _openMode), ResourceStrings.Lookup(1287124439))

    End Function

#End Region

#Region "Class Functions"

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Initialise the class (sharable)
    ''' </summary>
    ''' --------------------------------------------------------------------
    Private Sub InitClass(ByVal path As String, _
                        ByVal openMode As btrOpen)
        ' Set the key prefix
        _keyPrefix = ResourceStrings.Lookup(1287124386)

        ' Set the instance data
        mrec = New OrderLineRecord

        ' Set the record buffer
        RecordBuffer = mrec._recordBuffer2

        ' Set the key buffer
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 22)

        ' Set the path to the file
        SetFolderPath(path)

        ' Set the mode for next time Open is called
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Transactional open for the order line file, with the same steps as the other tables.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal path As String, _
                        ByVal database As String, _
                        ByVal openMode As btrOpen, _
                        ByVal trxID As TransactionIds) As Boolean
        ' Build out the filename + path
        If Not path.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            ' Appends the suffix only when it is missing.
            path += ResourceStrings.Lookup(1287122108)
        End If

        ' An empty database selects the default file; Nothing would throw on Length.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287124422)
        End If

        ' Init the class
        InitClass(path, openMode)
        ' Open it
        OpenForTransaction = OpenWithModeAndTransaction(openMode, trxID)

        ' Keys index 0 after the open regardless of its result.
        SeekCurrentCodeLine()
    End Function

    Public Sub SetKeyCodeLine(ByVal sCode As String, ByVal iLine As Short)
        ' 22-byte key: the 20-character code at bytes 0 to 19 and the Int16 line at 20 to 21; in
        ' the record these sit at offsets 0 and 112, so the key joins two fields that are not next
        ' to each other.
        SetIndex(0, 22)
        KeyBuffer.WriteStringRaw(sCode, 0, 20)
        KeyBuffer.WriteInt16(iLine, 20)
    End Sub

    Public Sub SeekByCodeLine(ByVal sCode As String, ByVal iLine As Short)
        ' Only loads the key; no order line is read here.
        Me.SetKeyCodeLine(sCode, iLine)
    End Sub

    Public Sub SeekCurrentCodeLine()
        ' Builds the key from the current record's sCode and iLine.
        Me.SetKeyCodeLine(GetCurrentRecord().sCode, GetCurrentRecord().iLine)
    End Sub

    Public Function GetCurrentRecord() As IMTASKORDRecord

        ' Hands back the live record, so edits to it change RecordBuffer's bytes.
        Return mrec

    End Function

    Public Sub SetCurrentRecord(ByVal Buffer As IMTASKORDRecord)

        ' Option Strict Off casts the argument to OrderLineRecord, so any other implementation
        ' fails at run time; RecordBuffer is repointed to match.
        mrec = Buffer
        RecordBuffer = mrec._recordBuffer2

    End Sub

#End Region
End Class


#End Region

#Region "Buffers"

''' <summary>
''' Data buffer for orders
''' </summary>
Friend NotInheritable Class OrderLineRecord
    Inherits RecordBase
    Implements IMTASKORDRecord

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Empty constructor - preferred.
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New()
        ' Runs the base constructor, then creates a 230-byte buffer; the mapped fields end at byte
        ' 123 and the rest has no property.
        MyBase.New()
        ' Create the Data transfer buffer
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124456), 230)
    End Sub

    ''' <summary>
    ''' Code, 20 characters at bytes 0 to 19; it is the first part of the table's key.
    ''' </summary>
    Public Property sCode() As String Implements IMTASKORDRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 20)
        End Set
    End Property

    ''' <summary>
    ''' Twenty characters at bytes 20 to 39.
    ''' </summary>
    Public Property sPCode() As String Implements IMTASKORDRecord.sPCode
        Get
            Return _recordBuffer2.ReadStringRaw(20, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 20)
        End Set
    End Property

    ''' <summary>
    ''' Description, 72 characters at bytes 40 to 111.
    ''' </summary>
    Public Property sDesc() As String Implements IMTASKORDRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(40, 72)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 40, 72)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at bytes 112 to 113; it is the second part of the key.
    ''' </summary>
    Public Property iLine() As Short Implements IMTASKORDRecord.iLine
        Get
            Return _recordBuffer2.ReadInt16(112)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 112)
        End Set
    End Property

    ''' <summary>
    ''' Two characters at bytes 114 to 115, filling the gap between iLine and sngQty so that sngQty
    ''' starts at 116.
    ''' </summary>
    Public Property sByteAlign() As String Implements IMTASKORDRecord.sByteAlign
        Get
            Return _recordBuffer2.ReadStringRaw(114, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 114, 2)
        End Set
    End Property

    ''' <summary>
    ''' Single at bytes 116 to 119.
    ''' </summary>
    Public Property sngQty() As Single Implements IMTASKORDRecord.sngQty
        Get
            Return _recordBuffer2.ReadSingle(116)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 116)
        End Set
    End Property

    ''' <summary>
    ''' Single at bytes 120 to 123, the last mapped field.
    ''' </summary>
    Public Property sngDiscPerc() As Single Implements IMTASKORDRecord.sngDiscPerc
        Get
            Return _recordBuffer2.ReadSingle(120)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 120)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new OrderLineRecord whose buffer is filled through CopyFrom from this one.
    ''' </summary>
    Public Function Clone() As IMTASKORDRecord Implements IMTASKORDRecord.Clone
        Dim mNewRec As New OrderLineRecord
        mNewRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Clone = mNewRec
    End Function

    Public Function GetRecordLength() As Integer
        GetRecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class

#End Region

#End Region

#Region "ARIB Files - INLINE"

''' <summary>
''' Standalone data class for the ARIB layer - since enhanced back-orders uses
''' specific data for this
''' </summary>
Friend NotInheritable Class RecurringInvoiceLineTable
    Inherits TableBase

#Region "Class Buffers"
    ' this
    Private mrec As RecurringInvoiceLineRecord

#End Region

#Region "Interface"

    Public Sub New()
        ' Prepares buffers under the default recurring invoice line file name without opening.
        _fileName = ResourceStrings.Lookup(1287125857)
        InitClass(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        ' Opens in Normal mode, then keys index 0 from the new record's id and line.
        _fileName = ResourceStrings.Lookup(1287125857)
        InitClass(path, btrOpen.Normal)
        OpenTable()
        SeekCurrentUniqueIdLine()
    End Sub

    Public Sub New(ByVal path As String, ByVal openMode As btrOpen)
        ' The mode is kept for later opens and for ReIndex.
        _fileName = ResourceStrings.Lookup(1287125857)
        InitClass(path, openMode)
        OpenTable()
        SeekCurrentUniqueIdLine()
    End Sub

    Public Sub New(ByVal path As String, _
                   ByVal database As String, _
                   ByVal mode As btrOpen)

        ' database must not be Nothing; an empty string selects the default file.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287125857)
        End If

        ' ReIndex reaches this overload with the alternate file name as database.
        InitClass(path, mode)
        OpenTable()
        SeekCurrentUniqueIdLine()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name whichever file was opened.
            Return ResourceStrings.Lookup(1287125857)
        End Get
    End Property

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Reindex the table
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Overrides Function ReIndex() As Boolean
        ' Zap is called only for names beginning with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If

        ' The alternate file is created before the next line opens it through a new table.
        CreateFile(ResourceStrings.Lookup(1287125873))

        ' Passes this table, a new RecurringInvoiceLineTable over the alternate file in the same
        ' folder and mode, and that file name to CompactInto, and returns its result.
        Return CompactInto(Me, New RecurringInvoiceLineTable(GetFolderPath(), ResourceStrings.Lookup(1287125873), _openMode), ResourceStrings.Lookup(1287125873))

    End Function

#End Region

#Region "Class Functions"

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Initialise the class (sharable)
    ''' </summary>
    ''' --------------------------------------------------------------------
    Private Sub InitClass(ByVal path As String, _
                        ByVal openMode As btrOpen)

        ' Set the entity display
        _keyPrefix = ResourceStrings.Lookup(1287125839)

        ' Set the instance data
        mrec = New RecurringInvoiceLineRecord

        ' Set the record buffer
        RecordBuffer = mrec._recordBuffer2

        ' Set the key buffer
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 6)

        ' Set the path to the file
        SetFolderPath(path)

        ' Set the mode for next time Open is called
        _openMode = openMode
    End Sub

    ''' <summary>
    ''' Transactional open for the recurring invoice line file, with the same steps as the other
    ''' tables.
    ''' </summary>
    Friend Function OpenForTransaction(ByVal path As String, _
                        ByVal database As String, _
                        ByVal openMode As btrOpen, _
                        ByVal trxID As TransactionIds) As Boolean
        ' Build out the filename + path
        If Not path.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            ' Adds the suffix only when the path does not already end with it.
            path += ResourceStrings.Lookup(1287122108)
        End If

        ' An empty database keeps the default file; Nothing would throw on Length.
        If database.Length > 0 Then
            ' Set the database
            _fileName = database
        Else
            _fileName = ResourceStrings.Lookup(1287125857)
        End If

        ' Init the class
        InitClass(path, openMode)
        ' Open it
        OpenForTransaction = OpenWithModeAndTransaction(openMode, trxID)

        ' Keys index 0 after the open, whatever the open returned.
        SeekCurrentUniqueIdLine()
    End Function

    Public Sub SetKeyUniqueIdLine(ByVal lUniqueID As Integer, ByVal iLine As Short)
        ' 6-byte key: Int32 id at bytes 0 to 3 and Int16 line at 4 to 5, the same offsets as the
        ' record's lUniqueID and iLine, so it matches the record's first 6 bytes.
        SetIndex(0, 6)
        KeyBuffer.WriteInt32(lUniqueID, 0)
        KeyBuffer.WriteInt16(iLine, 4)
    End Sub

    Public Sub SeekByUniqueIdLine(ByVal lUniqueID As Integer, ByVal iLine As Short)
        ' Only loads the key; no line is read here.
        Me.SetKeyUniqueIdLine(lUniqueID, iLine)
    End Sub

    Public Sub SeekCurrentUniqueIdLine()
        ' Builds the key from the current record's id and line.
        Me.SetKeyUniqueIdLine(GetCurrentRecord().lUniqueID, GetCurrentRecord().iLine)
    End Sub

    Public Function GetCurrentRecord() As IMTARIBDRecord
        ' Returns the live line record, not a copy.
        Return mrec
    End Function

    Public Sub SetCurrentRecord(ByVal Buffer As IMTARIBDRecord)

        ' Option Strict Off casts the argument to RecurringInvoiceLineRecord, which fails at run
        ' time for any other implementation; RecordBuffer is repointed to follow it.
        mrec = Buffer
        RecordBuffer = mrec._recordBuffer2
    End Sub

#End Region

End Class

''' <summary>
''' Data buffer for each item in arib
''' </summary>
Friend NotInheritable Class RecurringInvoiceLineRecord
    Inherits RecordBase
    Implements IMTARIBDRecord

#Region "Interface"

    ''' --------------------------------------------------------------------
    ''' <summary>
    ''' Empty constructor - preferred.
    ''' </summary>
    ''' --------------------------------------------------------------------
    Public Sub New()
        ' Runs the base constructor, then creates a 160-byte buffer; the mapped fields stop at
        ' byte 116.
        MyBase.New()
        ' Create the Data transfer buffer
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125904), 160)

    End Sub

    ''' <summary>
    ''' Int32 at bytes 0 to 3, the same id value the recurring header holds at its offset 0.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTARIBDRecord.lUniqueID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at bytes 4 to 5; no property maps bytes 6 to 7, so sPCode starts at 8.
    ''' </summary>
    Public Property iLine() As Short Implements IMTARIBDRecord.iLine
        Get
            Return _recordBuffer2.ReadInt16(4)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Twenty characters at bytes 8 to 27.
    ''' </summary>
    Public Property sPCode() As String Implements IMTARIBDRecord.sPCode
        Get
            Return _recordBuffer2.ReadStringRaw(8, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 20)
        End Set
    End Property

    ''' <summary>
    ''' Description, 72 characters at bytes 28 to 99.
    ''' </summary>
    Public Property sDesc() As String Implements IMTARIBDRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(28, 72)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 28, 72)
        End Set
    End Property

    ''' <summary>
    ''' Single at bytes 100 to 103.
    ''' </summary>
    Public Property sngQty() As Single Implements IMTARIBDRecord.sngQty
        Get
            Return _recordBuffer2.ReadSingle(100)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 100)
        End Set
    End Property

    ''' <summary>
    ''' Unit price in 8 bytes at 104 to 111.
    ''' </summary>
    Public Property cUnitPrice() As Decimal Implements IMTARIBDRecord.cUnitPrice
        Get
            Return _recordBuffer2.ReadDecimal(104)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 104)
        End Set
    End Property

    ''' <summary>
    ''' Single at bytes 112 to 115.
    ''' </summary>
    Public Property sngDiscPer() As Single Implements IMTARIBDRecord.sngDiscPer
        Get
            Return _recordBuffer2.ReadSingle(112)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 112)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 116, the last mapped field; bytes 117 to 159 have no property.
    ''' </summary>
    Public Property sIsRCSLItem() As String Implements IMTARIBDRecord.sIsRCSLItem
        Get
            Return _recordBuffer2.ReadStringRaw(116, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 116, 1)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new RecurringInvoiceLineRecord whose buffer is filled through CopyFrom from this
    ''' one.
    ''' </summary>
    Public Function Clone() As IMTARIBDRecord Implements IMTARIBDRecord.Clone
        Dim mNewRec As New RecurringInvoiceLineRecord
        mNewRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = mNewRec
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function

#End Region

End Class

#End Region

#Region "Data / Buffer Classes"

''' --------------------------------------------------------------------
''' <summary>
''' Standalone Buffer class for TASStockLines importer utilities
''' </summary>
''' --------------------------------------------------------------------
Friend NotInheritable Class TransactionLineRecord
    Inherits RecordBase
    Implements IMTASLINRecord

#Region "Interface"

    ''' <summary>
    ''' Runs the base constructor, then creates a 280-byte buffer; the mapped fields end at byte
    ''' 247.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Create the Data transfer buffer
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124400), 280)

    End Sub

    ''' <summary>
    ''' Declared before sCode but stored after it, four characters at bytes 10 to 13; the property
    ''' order here does not follow the byte order.
    ''' </summary>
    Public Property sSlsp() As String Implements IMTASLINRecord.sSlsp
        Get
            Return _recordBuffer2.ReadStringRaw(10, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 10, 4)
        End Set
    End Property

    ''' <summary>
    ''' Code, 10 characters at bytes 0 to 9.
    ''' </summary>
    Public Property sCode() As String Implements IMTASLINRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 10)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 14, with sIO at byte 15.
    ''' </summary>
    Public Property sType() As String Implements IMTASLINRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(14, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 14, 1)
        End Set
    End Property

    Public Property sIO() As String Implements IMTASLINRecord.sIO
        Get
            Return _recordBuffer2.ReadStringRaw(15, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 15, 1)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 16 to 19, followed by lInvNum at 20 to 23.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTASLINRecord.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property

    Public Property lInvNum() As Integer Implements IMTASLINRecord.lInvNum
        Get
            Return _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 20)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at bytes 24 to 25.
    ''' </summary>
    Public Property iInvLine() As Short Implements IMTASLINRecord.iInvLine
        Get
            Return _recordBuffer2.ReadInt16(24)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 24)
        End Set
    End Property

    ''' <summary>
    ''' Twenty characters at bytes 26 to 45, then sPCode at 46 to 65.
    ''' </summary>
    Public Property sPCat() As String Implements IMTASLINRecord.sPCat
        Get
            Return _recordBuffer2.ReadStringRaw(26, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 26, 20)
        End Set
    End Property

    Public Property sPCode() As String Implements IMTASLINRecord.sPCode
        Get
            Return _recordBuffer2.ReadStringRaw(46, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 46, 20)
        End Set
    End Property

    ''' <summary>
    ''' Description, 50 characters at bytes 66 to 115.
    ''' </summary>
    Public Property sDesc() As String Implements IMTASLINRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(66, 50)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 66, 50)
        End Set
    End Property

    ''' <summary>
    ''' First of three 8-byte amounts at 116, 124 and 132.
    ''' </summary>
    Public Property cUnitPrice() As Decimal Implements IMTASLINRecord.cUnitPrice
        Get
            Return _recordBuffer2.ReadDecimal(116)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 116)
        End Set
    End Property

    Public Property cUnitCost() As Decimal Implements IMTASLINRecord.cUnitCost
        Get
            Return _recordBuffer2.ReadDecimal(124)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 124)
        End Set
    End Property

    Public Property cLineDiscAmt() As Decimal Implements IMTASLINRecord.cLineDiscAmt
        Get
            Return _recordBuffer2.ReadDecimal(132)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 132)
        End Set
    End Property

    ''' <summary>
    ''' First of five Single values, at 140, 144, 148, 152 and 156.
    ''' </summary>
    Public Property sngLineDiscPerc() As Single Implements IMTASLINRecord.sngLineDiscPerc
        Get
            Return _recordBuffer2.ReadSingle(140)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 140)
        End Set
    End Property

    Public Property sngOrdQty() As Single Implements IMTASLINRecord.sngOrdQty
        Get
            Return _recordBuffer2.ReadSingle(144)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 144)
        End Set
    End Property

    Public Property sngTDQty() As Single Implements IMTASLINRecord.sngTDQty
        Get
            Return _recordBuffer2.ReadSingle(148)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 148)
        End Set
    End Property

    Public Property sngNowQty() As Single Implements IMTASLINRecord.sngNowQty
        Get
            Return _recordBuffer2.ReadSingle(152)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 152)
        End Set
    End Property

    Public Property sngBOQty() As Single Implements IMTASLINRecord.sngBOQty
        Get
            Return _recordBuffer2.ReadSingle(156)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 156)
        End Set
    End Property

    ''' <summary>
    ''' Three more 8-byte amounts follow at 160, 168 and 176.
    ''' </summary>
    Public Property cCostAmt() As Decimal Implements IMTASLINRecord.cCostAmt
        Get
            Return _recordBuffer2.ReadDecimal(160)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 160)
        End Set
    End Property


    Public Property cNetAmt() As Decimal Implements IMTASLINRecord.cNetAmt
        Get
            Return _recordBuffer2.ReadDecimal(168)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 168)
        End Set
    End Property

    Public Property cVATAmt() As Decimal Implements IMTASLINRecord.cVATAmt
        Get
            Return _recordBuffer2.ReadDecimal(176)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 176)
        End Set
    End Property

    ''' <summary>
    ''' Single at bytes 184 to 187.
    ''' </summary>
    Public Property sngVatRate() As Single Implements IMTASLINRecord.sngVatRate
        Get
            Return _recordBuffer2.ReadSingle(184)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 184)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 188 to 191, then iBatchLine as Int16 at 192 to 193.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTASLINRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(188)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 188)
        End Set
    End Property

    Public Property iBatchLine() As Short Implements IMTASLINRecord.iBatchLine
        Get
            Return _recordBuffer2.ReadInt16(192)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 192)
        End Set
    End Property


    ''' <summary>
    ''' Int32 at bytes 196 to 199; no property maps bytes 194 to 195.
    ''' </summary>
    Public Property lOrdNum() As Integer Implements IMTASLINRecord.lOrdNum
        Get
            Return _recordBuffer2.ReadInt32(196)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 196)
        End Set
    End Property

    ''' <summary>
    ''' Int16 at bytes 200 to 201, then iVATRate at 202 to 203.
    ''' </summary>
    Public Property iOrdLine() As Short Implements IMTASLINRecord.iOrdLine
        Get
            Return _recordBuffer2.ReadInt16(200)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 200)
        End Set
    End Property

    Public Property iVATRate() As Short Implements IMTASLINRecord.iVATRate
        Get
            Return _recordBuffer2.ReadInt16(202)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 202)
        End Set
    End Property


    ''' <summary>
    ''' Four characters at bytes 204 to 207.
    ''' </summary>
    Public Property sPMS() As String Implements IMTASLINRecord.sPMS
        Get
            Return _recordBuffer2.ReadStringRaw(204, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 204, 4)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 208, then sGMV fills the eight bytes 209 to 216.
    ''' </summary>
    Public Property sCommission() As String Implements IMTASLINRecord.sCommission
        Get
            Return _recordBuffer2.ReadStringRaw(208, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 208, 1)
        End Set
    End Property

    Public Property sGMV() As String Implements IMTASLINRecord.sGMV
        Get
            Return _recordBuffer2.ReadStringRaw(209, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 209, 8)
        End Set
    End Property

    ''' <summary>
    ''' Three characters at bytes 217 to 219.
    ''' </summary>
    Public Property sChgWho() As String Implements IMTASLINRecord.sChgWho
        Get
            Return _recordBuffer2.ReadStringRaw(217, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 217, 3)
        End Set
    End Property

    ''' <summary>
    ''' Ten characters at bytes 220 to 229.
    ''' </summary>
    Public Property sMarketCode() As String Implements IMTASLINRecord.sMarketCode
        Get
            Return _recordBuffer2.ReadStringRaw(220, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 220, 10)
        End Set
    End Property

    ''' <summary>
    ''' One-character fields at bytes 230 and 231.
    ''' </summary>
    Public Property sUserComplete() As String Implements IMTASLINRecord.sUserComplete
        Get
            Return _recordBuffer2.ReadStringRaw(230, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 230, 1)
        End Set
    End Property

    Public Property sUpdatedStock() As String Implements IMTASLINRecord.sUpdatedStock
        Get
            Return _recordBuffer2.ReadStringRaw(231, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 231, 1)
        End Set
    End Property

    ''' <summary>
    ''' Int32 at bytes 232 to 235.
    ''' </summary>
    Public Property dInvDate() As Integer Implements IMTASLINRecord.dInvDate
        Get
            Return _recordBuffer2.ReadInt32(232)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 232)
        End Set
    End Property

    ''' <summary>
    ''' One-character fields at bytes 236 and 237.
    ''' </summary>
    Public Property sGSType() As String Implements IMTASLINRecord.sGSType
        Get
            Return _recordBuffer2.ReadStringRaw(236, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 236, 1)
        End Set
    End Property

    Public Property sIsRetailInvoice() As String Implements IMTASLINRecord.sIsRetailInvoice
        Get
            Return _recordBuffer2.ReadStringRaw(237, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 237, 1)
        End Set
    End Property

    ''' <summary>
    ''' One character at byte 239; no property maps byte 238.
    ''' </summary>
    Public Property sIsRCSLItem() As String Implements IMTASLINRecord.sIsRCSLItem
        Get
            Return _recordBuffer2.ReadStringRaw(239, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 239, 1)
        End Set
    End Property

    ''' <summary>
    ''' Amount in bytes 240 to 247, the last mapped field; bytes 248 to 279 have no property.
    ''' </summary>
    Public Property cRetailUnitPrice() As Decimal Implements IMTASLINRecord.cRetailUnitPrice
        Get
            Return _recordBuffer2.ReadDecimal(240)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 240)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new TransactionLineRecord whose buffer is filled through CopyFrom from this one.
    ''' </summary>
    Public Function Clone() As IMTASLINRecord Implements IMTASLINRecord.Clone
        Dim mNewRec As New TransactionLineRecord
        mNewRec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = mNewRec
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function


#End Region

End Class

#End Region
