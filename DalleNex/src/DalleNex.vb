''' <summary>
''' Gives table cursors over four fixed-layout record files and defines three record types whose
''' properties read and write fields at fixed byte offsets in a RecordBuffer. Each table owns one
''' record object and points the inherited RecordBuffer at that record's buffer, so file I/O and
''' property access work on the same bytes. Each table builds search keys in KeyBuffer: a Set...Key
''' method picks a key number and length with SetIndex and writes the fields at key offsets, Seek...
''' forwards to it, and SeekBy... takes the values from the current record. Constructors given a
''' folder open the file and then prime key 0 from a fresh record. ReIndex creates a second file and
''' compacts into a table opened on it.
''' </summary>
Friend NotInheritable Class AtradTable
    Inherits TableBase

    ''' <summary>
    ''' The record the cursor reads into and writes from; InitBtrieveATRADCursor and BindRecord
    ''' replace it, and each time they also repoint RecordBuffer at its buffer so the two never go
    ''' out of step.
    ''' </summary>
    Private B_IMTATRADRecord As AtrTradeRecord

#Region "Constructors"
    ''' <summary>
    ''' Only sets up the name, record and key buffers; unlike the other constructors it does not
    ''' open the file or prime a key, so callers must open it later, for example through the
    ''' OpenTable overload below.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124845)
        Call InitBtrieveATRADCursor(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens the file in Normal mode in folderPath and then primes key 0 from the freshly created
    ''' record.
    ''' </summary>
    Public Sub New(ByVal folderPath As String)
        _fileName = ResourceStrings.Lookup(1287124845)
        Call InitBtrieveATRADCursor(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        Call SeekByOrder()
    End Sub
    ''' <summary>
    ''' Same as the folder-only constructor but with a caller-chosen open mode, which is also stored
    ''' in _openMode for ReIndex to reuse.
    ''' </summary>
    Public Sub New(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287124845)
        Call InitBtrieveATRADCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByOrder()
    End Sub

    ''' <summary>
    ''' An empty tableName falls back to the default file name, so the same constructor serves both
    ''' the normal file and the temporary file ReIndex builds.
    ''' </summary>
    Public Sub New(ByVal folderPath As String, ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287124845)
        End If
        Call InitBtrieveATRADCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByOrder()
    End Sub
#End Region

    ''' <summary>
    ''' Always reports the default name, even when the instance was opened on a different file
    ''' through tableName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287124845)
        End Get
    End Property


    ''' <summary>
    ''' Rebuilds the file by copying it into a fresh one: Zap runs only when the current file name
    ''' starts with the looked-up prefix, then the target file is created, and CompactInto gets this
    ''' table, a new table opened on the target, and the target name.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If


        ' Must run before the new AtradTable below is built, because that constructor calls
        ' OpenTable on this file name straight away.
        Call CreateFile(ResourceStrings.Lookup(1287124861))

        ' The new table reuses this table's folder and _openMode, so both sides of the compaction
        ' share the same location and access mode.
        Return CompactInto(Me, New AtradTable(GetFolderPath(), ResourceStrings.Lookup(1287124861), _openMode), ResourceStrings.Lookup(1287124861))
    End Function
    ''' <summary>
    ''' Shared set-up for every constructor and the OpenTable overload; it always discards the
    ''' current record for a new, empty one, so a record bound earlier with BindRecord is dropped.
    ''' </summary>
    Private Sub InitBtrieveATRADCursor(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124811)
        B_IMTATRADRecord = New AtrTradeRecord
        ' RecordBuffer now refers to the record's own buffer, so what TableBase reads lands
        ' directly in the properties that CurrentRecord exposes.
        RecordBuffer = B_IMTATRADRecord._recordBuffer2
        ' The key buffer starts from the key prefix with "0" appended and the given length; each
        ' Set...Key method then overwrites the bytes it needs.
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 10)

        SetFolderPath(folderPath)
        _openMode = newOpenMode

    End Sub

    ''' <summary>
    ''' Reopens this instance on another folder or file inside a transaction and returns whether
    ''' OpenWithModeAndTransaction succeeded.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal folderPath As String, _
                              ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen, _
                              ByVal TrxID As DalleNex.TransactionIds) As Boolean

        ' Appends the looked-up terminator only when it is missing, so a folder path that already
        ' ends with it is not doubled.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folderPath = folderPath & ResourceStrings.Lookup(1287122108)
        End If

        ' Same fallback as the three-argument constructor: an empty tableName means the default
        ' file.
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287124845)
        End If

        ' Resets the record and key buffers before the open, so any record bound earlier is lost.
        Call InitBtrieveATRADCursor(folderPath, newOpenMode)

        ' The result is stored first; SeekByOrder below runs whether or not the open succeeded.
        OpenTable = OpenWithModeAndTransaction(newOpenMode, TrxID)

        ' Primes key 0 from the new, empty record so the cursor starts with a defined key.
        Call SeekByOrder()
    End Function

    ''' <summary>
    ''' Builds key 0, 10 bytes: the one-character indicator at byte 0, the order number at bytes 4–7
    ''' and the order line at bytes 8–9. Bytes 1–3 are not written here. Example: ("A", 1500, 2)
    ''' puts "A" at 0, 1500 at 4 and 2 at 8.
    ''' </summary>
    Public Sub SetOrderKey(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)

        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(sAD, 0, 1)
        KeyBuffer.WriteInt32(lOrdNum, 4)
        KeyBuffer.WriteInt16(iOrdLine, 8)

    End Sub

    ''' <summary>
    ''' Only fills the key; it performs no read itself, so a caller still has to run a positioning
    ''' operation afterwards.
    ''' </summary>
    Public Sub SeekOrderKey(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
        SetOrderKey(sAD, lOrdNum, iOrdLine)
    End Sub
    ''' <summary>
    ''' Copies the indicator, order number and line from the current record into key 0, which is how
    ''' the constructors give the cursor a starting key.
    ''' </summary>
    Public Sub SeekByOrder()
        Call SetOrderKey(CurrentRecord().AdIndicator, CurrentRecord().lOrdNum, CurrentRecord().iOrdLine)
    End Sub


    ''' <summary>
    ''' Key 1 is 4 bytes, with the whole integer at offset 0.
    ''' </summary>
    Public Sub SetOrderNumber(ByVal lOrdNum As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(lOrdNum, 0)

    End Sub
    Public Sub SeekOrderNumber(ByVal lOrdNum As Integer)
        SetOrderNumber(lOrdNum)
    End Sub
    ''' <summary>
    ''' Fills key 1 with the current record's lBatch value rather than its order number.
    ''' </summary>
    Public Sub SeekBatch()
        Call SetOrderNumber(CurrentRecord().lBatch)
    End Sub


    ''' <summary>
    ''' Key 2 is 11 bytes: the indicator at byte 0 and a 10-character code at bytes 1–10, so codes
    ''' of the same indicator sort together.
    ''' </summary>
    Public Sub SetTypeKey(ByVal sAD As String, ByVal sCode As String)
        SetIndex(2, 11)
        KeyBuffer.WriteStringRaw(sAD, 0, 1)
        KeyBuffer.WriteStringRaw(sCode, 1, 10)

    End Sub
    Public Sub SeekTypeKey(ByVal sAD As String, ByVal sCode As String)
        SetTypeKey(sAD, sCode)
    End Sub
    Public Sub SeekByCode()
        Call SetTypeKey(CurrentRecord().AdIndicator, CurrentRecord().sCode)
    End Sub


    ''' <summary>
    ''' Key 3 is 5 bytes: the indicator at byte 0 and a 4-character period at bytes 1–4.
    ''' </summary>
    Public Sub SetPeriodKey(ByVal sAD As String, ByVal sPeriod As String)
        SetIndex(3, 5)
        KeyBuffer.WriteStringRaw(sAD, 0, 1)
        KeyBuffer.WriteStringRaw(sPeriod, 1, 4)

    End Sub
    Public Sub SeekPeriodKey(ByVal sAD As String, ByVal sPeriod As String)
        SetPeriodKey(sAD, sPeriod)
    End Sub
    Public Sub SeekByPeriod()
        Call SetPeriodKey(CurrentRecord().AdIndicator, CurrentRecord().sPeriod)
    End Sub


    ''' <summary>
    ''' Key 4 is 9 bytes: the indicator at byte 0 and an 8-character goods movement reference at
    ''' bytes 1–8.
    ''' </summary>
    Public Sub SetGmvKey(ByVal sAD As String, ByVal sGMV As String)
        SetIndex(4, 9)
        KeyBuffer.WriteStringRaw(sAD, 0, 1)
        KeyBuffer.WriteStringRaw(sGMV, 1, 8)

    End Sub
    Public Sub SeekGmvKey(ByVal sAD As String, ByVal sGMV As String)
        SetGmvKey(sAD, sGMV)
    End Sub
    Public Sub SeekByGmv()
        Call SetGmvKey(CurrentRecord().AdIndicator, CurrentRecord().GoodsMovementReference)
    End Sub


    ''' <summary>
    ''' Key 5 is 4 bytes holding only the integer at offset 0.
    ''' </summary>
    Public Sub SetIntraKey(ByVal lIntraKey As Integer)
        SetIndex(5, 4)
        KeyBuffer.WriteInt32(lIntraKey, 0)

    End Sub
    Public Sub SeekIntraKey(ByVal lIntraKey As Integer)
        SetIntraKey(lIntraKey)
    End Sub
    Public Sub SeekByIntraKey()
        Call SetIntraKey(CurrentRecord().lIntraKey)
    End Sub


    ''' <summary>
    ''' Returns the live record object, not a copy, so writing to its properties changes the bytes
    ''' the next write to the file will send.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTATRADRecord
        CurrentRecord = B_IMTATRADRecord
    End Function
    ''' <summary>
    ''' Lets a caller supply its own record; after this, reads and writes use that record's buffer.
    ''' </summary>
    Public Sub BindRecord(ByVal newBtrADRecord As DalleNex.IMTATRADRecord)
        ' CType fails with InvalidCastException if the argument implements the interface with some
        ' other class, and a Nothing argument fails on the next line when its buffer is read.
        B_IMTATRADRecord = CType(newBtrADRecord, AtrTradeRecord)
        RecordBuffer = B_IMTATRADRecord._recordBuffer2
    End Sub

End Class

''' <summary>
''' Cursor over the transaction file; it follows the same pattern as AtradTable but its default key
''' is the code key, so every opening path ends in SeekByCode.
''' </summary>
Friend NotInheritable Class TransactionTable2
    Inherits TableBase

    ''' <summary>
    ''' The record the cursor reads and writes; it is replaced, together with RecordBuffer, by
    ''' InitBtrieveATRNCursor and BindRecord.
    ''' </summary>
    Private B_IMTATRNRecord As TransactionRecord

#Region "Constructors"
    ''' <summary>
    ''' Sets up buffers without opening the file and without priming a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124776)
        Call InitBtrieveATRNCursor(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode and primes key 0 from the fresh record's code field.
    ''' </summary>
    Public Sub New(ByVal folderPath As String)
        _fileName = ResourceStrings.Lookup(1287124776)
        Call InitBtrieveATRNCursor(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        Call SeekByCode()
    End Sub
    Public Sub New(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287124776)
        Call InitBtrieveATRNCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByCode()
    End Sub

    ''' <summary>
    ''' An empty tableName selects the default file; ReIndex uses a non-empty one for the rebuild
    ''' target.
    ''' </summary>
    Public Sub New(ByVal folderPath As String, ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287124776)
        End If
        Call InitBtrieveATRNCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByCode()
    End Sub
#End Region

    ''' <summary>
    ''' Fixed default name, independent of the file actually opened.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287124776)
        End Get
    End Property


    ''' <summary>
    ''' Same rebuild sequence as AtradTable: conditional Zap on the file name prefix, create the
    ''' target, then compact this table into a new TransactionTable2 opened on it with the same
    ''' folder and mode.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If


        ' Created before the target table is constructed, because that constructor opens the file
        ' immediately.
        Call CreateFile(ResourceStrings.Lookup(1287124795))

        Return CompactInto(Me, New TransactionTable2(GetFolderPath(), ResourceStrings.Lookup(1287124795), _openMode), ResourceStrings.Lookup(1287124795))
    End Function
    ''' <summary>
    ''' Creates a new empty TransactionRecord on every call and repoints RecordBuffer at it, so
    ''' anything bound before is dropped.
    ''' </summary>
    Private Sub InitBtrieveATRNCursor(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124744)
        B_IMTATRNRecord = New TransactionRecord
        RecordBuffer = B_IMTATRNRecord._recordBuffer2
        ' The key buffer starts as the prefix with "0" appended and the given length; the
        ' Set...Key methods overwrite the bytes each key uses.
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 10)

        SetFolderPath(folderPath)
        _openMode = newOpenMode

    End Sub

    ''' <summary>
    ''' Reopens on a new folder and file within a transaction; returns the open result while still
    ''' priming the code key afterwards.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal folderPath As String, _
                              ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen, _
                              ByVal TrxID As DalleNex.TransactionIds) As Boolean

        ' Adds the terminator only when absent, so repeated calls with an already terminated path
        ' leave it unchanged.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folderPath = folderPath & ResourceStrings.Lookup(1287122108)
        End If

        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287124776)
        End If

        ' Resets the record and key before the open, so callers must bind or fill a record
        ' afterwards.
        Call InitBtrieveATRNCursor(folderPath, newOpenMode)

        ' Returned value; the seek that follows does not change it.
        OpenTable = OpenWithModeAndTransaction(newOpenMode, TrxID)

        Call SeekByCode()
    End Function

    ''' <summary>
    ''' Key 0 is 10 bytes: the whole code at offset 0.
    ''' </summary>
    Public Sub SetCodeKey(ByVal sCode As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(sCode, 0, 10)
    End Sub

    ''' <summary>
    ''' Only fills the key; positioning is left to a later operation.
    ''' </summary>
    Public Sub SeekCode(ByVal sCode As String)
        SetCodeKey(sCode)
    End Sub
    Public Sub SeekByCode()
        Call SetCodeKey(CurrentRecord().sCode)
    End Sub


    ''' <summary>
    ''' Key 1 is 28 bytes: code 0–9, account 12–15, department 16–18, batch date 20–23 and batch
    ''' 24–27. Bytes 10–11 and 19 are not written, and the account, department, date and batch
    ''' offsets match where TransactionRecord keeps those fields.
    ''' </summary>
    Public Sub SetNominalKey(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
        SetIndex(1, 28)
        KeyBuffer.WriteStringRaw(sCode, 0, 10)
        KeyBuffer.WriteInt32(lNLAcct, 12)
        KeyBuffer.WriteStringRaw(sNLDept, 16, 3)
        KeyBuffer.WriteInt32(dBatchDate, 20)
        KeyBuffer.WriteInt32(lBatch, 24)

    End Sub
    Public Sub SeekNominal(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
        SetNominalKey(sCode, lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    ''' <summary>
    ''' Takes all five parts from the current record, so after a read the key lines up with that
    ''' record's place in the nominal order.
    ''' </summary>
    Public Sub SeekByNominal()
        Call SetNominalKey(CurrentRecord().sCode, CurrentRecord().lNLAcct, CurrentRecord().sNLDept, CurrentRecord().dBatchDate, CurrentRecord().lBatch)
    End Sub


    ''' <summary>
    ''' Key 2 is 16 bytes: account 0–3, department 4–6, batch date 8–11 and batch 12–15. Byte 7 is
    ''' not written. Example: (4000, "ABC", d, 77) puts 4000 at 0, "ABC" at 4, d at 8 and 77 at 12.
    ''' </summary>
    Public Sub SetBatchAccountKey(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
        SetIndex(2, 16)
        KeyBuffer.WriteInt32(lNLAcct, 0)
        KeyBuffer.WriteStringRaw(sNLDept, 4, 3)
        KeyBuffer.WriteInt32(dBatchDate, 8)
        KeyBuffer.WriteInt32(lBatch, 12)

    End Sub
    Public Sub SeekBatchAccount(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
        SetBatchAccountKey(lNLAcct, sNLDept, dBatchDate, lBatch)
    End Sub
    Public Sub SeekByBatchAccount()
        Call SetBatchAccountKey(CurrentRecord().lNLAcct, CurrentRecord().sNLDept, CurrentRecord().dBatchDate, CurrentRecord().lBatch)
    End Sub


    ''' <summary>
    ''' Key 3 is 6 bytes: batch number 0–3 and line number 4–5. Example: (1234, 3) gives 1234 in
    ''' bytes 0–3 and 3 in bytes 4–5, so lines of one batch sort together.
    ''' </summary>
    Public Sub SetBatchLineKey(ByVal lBatch As Integer, ByVal iLinum As Short)
        SetIndex(3, 6)
        KeyBuffer.WriteInt32(lBatch, 0)
        KeyBuffer.WriteInt16(iLinum, 4)

    End Sub
    Public Sub SeekBatchLine(ByVal lBatch As Integer, ByVal iLinum As Short)
        SetBatchLineKey(lBatch, iLinum)
    End Sub
    Public Sub SeekByBatchLine()
        Call SetBatchLineKey(CurrentRecord().lBatch, CurrentRecord().iLinum)
    End Sub


    ''' <summary>
    ''' Key 4 is the 4-byte batch number alone.
    ''' </summary>
    Public Sub SetBatchKey(ByVal lBatch As Integer)
        SetIndex(4, 4)
        KeyBuffer.WriteInt32(lBatch, 0)

    End Sub
    Public Sub SeekBatch(ByVal lBatch As Integer)
        SetBatchKey(lBatch)
    End Sub
    Public Sub SeekByBatch()
        Call SetBatchKey(CurrentRecord().lBatch)
    End Sub


    ''' <summary>
    ''' Key 5 is 6 bytes: the reconciliation reference alone.
    ''' </summary>
    Public Sub SetReconRefKey(ByVal sReconRef As String)
        SetIndex(5, 6)
        KeyBuffer.WriteStringRaw(sReconRef, 0, 6)

    End Sub
    Public Sub SeekReconRef(ByVal sReconRef As String)
        SetReconRefKey(sReconRef)
    End Sub
    Public Sub SeekByReconRef()
        Call SetReconRefKey(CurrentRecord().sReconRef)
    End Sub


    ''' <summary>
    ''' Key 6 is 7 bytes: the one-character reconciled flag at byte 0, then the 6-character
    ''' reference at 1–6, so references group by flag.
    ''' </summary>
    Public Sub SetReconKey(ByVal sReconciled As String, ByVal sReconRef As String)
        SetIndex(6, 7)
        KeyBuffer.WriteStringRaw(sReconciled, 0, 1)
        KeyBuffer.WriteStringRaw(sReconRef, 1, 6)

    End Sub
    Public Sub SeekRecon(ByVal sReconciled As String, ByVal sReconRef As String)
        SetReconKey(sReconciled, sReconRef)
    End Sub
    Public Sub SeekByRecon()
        Call SetReconKey(CurrentRecord().sReconciled, CurrentRecord().sReconRef)
    End Sub


    ''' <summary>
    ''' Key 7 is 20 bytes: completed flag at 0, code 1–10, account 12–15 and batch date 16–19. Byte
    ''' 11 is not written.
    ''' </summary>
    Public Sub SetCompletedKey(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer)
        SetIndex(7, 20)
        KeyBuffer.WriteStringRaw(sCompleted, 0, 1)
        KeyBuffer.WriteStringRaw(sCode, 1, 10)
        KeyBuffer.WriteInt32(lNLAcct, 12)
        KeyBuffer.WriteInt32(dBatchDate, 16)

    End Sub
    Public Sub SeekCompleted(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer)
        SetCompletedKey(sCompleted, sCode, lNLAcct, dBatchDate)
    End Sub
    Public Sub SeekByCompleted()
        Call SetCompletedKey(CurrentRecord().sCompleted, CurrentRecord().sCode, CurrentRecord().lNLAcct, CurrentRecord().dBatchDate)
    End Sub


    ''' <summary>
    ''' Returns the live record, so property writes go straight into RecordBuffer.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTATRNRecord
        CurrentRecord = B_IMTATRNRecord
    End Function
    ''' <summary>
    ''' Replaces the current record with the caller's; CType requires a TransactionRecord
    ''' underneath, else InvalidCastException.
    ''' </summary>
    Public Sub BindRecord(ByVal newBtrATRNRecord As DalleNex.IMTATRNRecord)
        B_IMTATRNRecord = CType(newBtrATRNRecord, TransactionRecord)
        RecordBuffer = B_IMTATRNRecord._recordBuffer2
    End Sub

End Class

''' <summary>
''' Cursor over the font file, keyed by user, program, report number, type and element; key 0 is the
''' default.
''' </summary>
Friend NotInheritable Class FontTable
    Inherits TableBase

    ''' <summary>
    ''' The record the cursor reads and writes; replaced with RecordBuffer by
    ''' InitBtrieveAUFONTCursor and BindRecord.
    ''' </summary>
    Private B_IMTAUFONTRecord As FontRecord

#Region "Constructors"
    ''' <summary>
    ''' Sets up buffers only; no open and no key priming.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287123190)
        Call InitBtrieveAUFONTCursor(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode and primes key 0 from the fresh record.
    ''' </summary>
    Public Sub New(ByVal folderPath As String)
        _fileName = ResourceStrings.Lookup(1287123190)
        Call InitBtrieveAUFONTCursor(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        Call SeekByUserReport()
    End Sub
    Public Sub New(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287123190)
        Call InitBtrieveAUFONTCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByUserReport()
    End Sub

    ''' <summary>
    ''' An empty tableName falls back to the default font file name.
    ''' </summary>
    Public Sub New(ByVal folderPath As String, ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287123190)
        End If
        Call InitBtrieveAUFONTCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByUserReport()
    End Sub
#End Region

    ''' <summary>
    ''' Fixed default name, independent of the file actually opened.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287123190)
        End Get
    End Property


    ''' <summary>
    ''' Same rebuild sequence as the other tables: conditional Zap, create the target, then compact
    ''' into a new FontTable on it with this folder and mode.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If


        ' Must precede the construction below, which opens the target at once.
        Call CreateFile(ResourceStrings.Lookup(1287123143))

        Return CompactInto(Me, New FontTable(GetFolderPath(), ResourceStrings.Lookup(1287123143), _openMode), ResourceStrings.Lookup(1287123143))
    End Function
    ''' <summary>
    ''' Always creates a new FontRecord and repoints RecordBuffer at it, so a previously bound
    ''' record is lost.
    ''' </summary>
    Private Sub InitBtrieveAUFONTCursor(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287123154)
        B_IMTAUFONTRecord = New FontRecord
        RecordBuffer = B_IMTAUFONTRecord._recordBuffer2
        ' The key buffer length here is 12, the same as key 0's length.
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 12)

        SetFolderPath(folderPath)
        _openMode = newOpenMode

    End Sub

    ''' <summary>
    ''' Reopens on a new folder and file in a transaction and returns the open result; key 0 is
    ''' primed afterwards either way.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal folderPath As String, _
                              ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen, _
                              ByVal TrxID As DalleNex.TransactionIds) As Boolean

        ' Adds the terminator only when it is missing.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folderPath = folderPath & ResourceStrings.Lookup(1287122108)
        End If

        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287123190)
        End If

        ' Resets record and key before the open.
        Call InitBtrieveAUFONTCursor(folderPath, newOpenMode)

        OpenTable = OpenWithModeAndTransaction(newOpenMode, TrxID)

        Call SeekByUserReport()
    End Function

    ''' <summary>
    ''' Key 0 is 12 bytes: user 0–2, program 3–5, report number 6–7, type 8 and element 10–11. Byte
    ''' 9 is not written. These offsets match the first 12 bytes of FontRecord, so the key mirrors
    ''' the record's leading fields.
    ''' </summary>
    Public Sub SetUserReportKey(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short)
        SetIndex(0, 12)
        KeyBuffer.WriteStringRaw(sUser, 0, 3)
        KeyBuffer.WriteStringRaw(sProg, 3, 3)
        KeyBuffer.WriteInt16(iRepNo, 6)
        KeyBuffer.WriteStringRaw(sType, 8, 1)
        KeyBuffer.WriteInt16(iElement, 10)

    End Sub
    Public Sub SeekUserReport(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short)
        SetUserReportKey(sUser, sProg, iRepNo, sType, iElement)
    End Sub
    ''' <summary>
    ''' Pulls all five key parts from the current record, using its ReportNumber for the report
    ''' number slot.
    ''' </summary>
    Public Sub SeekByUserReport()
        Call SetUserReportKey(CurrentRecord().sUser, CurrentRecord().sProg, CurrentRecord().ReportNumber, CurrentRecord().sType, CurrentRecord().iElement)
    End Sub


    ''' <summary>
    ''' Returns the live record, not a copy.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTAUFONTRecord
        CurrentRecord = B_IMTAUFONTRecord
    End Function
    ''' <summary>
    ''' CType requires a FontRecord underneath, else InvalidCastException.
    ''' </summary>
    Public Sub BindRecord(ByVal newBtrAUFONTRecord As DalleNex.IMTAUFONTRecord)
        B_IMTAUFONTRecord = CType(newBtrAUFONTRecord, FontRecord)
        RecordBuffer = B_IMTAUFONTRecord._recordBuffer2
    End Sub

End Class

''' <summary>
''' Cursor over the delivery address file with one key: type, account code and delivery code.
''' </summary>
Friend NotInheritable Class DeliveryTable
    Inherits TableBase

    ''' <summary>
    ''' The record the cursor reads and writes; replaced with RecordBuffer by InitBtrieveDELCursor
    ''' and BindRecord.
    ''' </summary>
    Private B_IMTADELRecord As AddressRecord

#Region "Constructors"
    ''' <summary>
    ''' Sets up buffers only; no open and no key priming.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287121232)
        Call InitBtrieveDELCursor(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode and primes key 0 from the fresh record.
    ''' </summary>
    Public Sub New(ByVal folderPath As String)
        _fileName = ResourceStrings.Lookup(1287121232)
        Call InitBtrieveDELCursor(folderPath, DalleNex.btrOpen.Normal)
        OpenTable()
        Call SeekByDelivery()
    End Sub
    Public Sub New(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287121232)
        Call InitBtrieveDELCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByDelivery()
    End Sub

    ''' <summary>
    ''' An empty tableName falls back to the default delivery file name.
    ''' </summary>
    Public Sub New(ByVal folderPath As String, ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121232)
        End If
        Call InitBtrieveDELCursor(folderPath, newOpenMode)
        OpenTable()
        Call SeekByDelivery()
    End Sub
#End Region

    ''' <summary>
    ''' Fixed default name, independent of the file actually opened.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287121232)
        End Get
    End Property


    ''' <summary>
    ''' Same rebuild sequence: conditional Zap, create the target, compact into a new DeliveryTable
    ''' on it with this folder and mode.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If


        ' Must precede the construction below, which opens the target immediately.
        Call CreateFile(ResourceStrings.Lookup(1287121187))

        Return CompactInto(Me, New DeliveryTable(GetFolderPath(), ResourceStrings.Lookup(1287121187), _openMode), ResourceStrings.Lookup(1287121187))
    End Function
    ''' <summary>
    ''' Always creates a new AddressRecord and repoints RecordBuffer at it, dropping any bound
    ''' record.
    ''' </summary>
    Private Sub InitBtrieveDELCursor(ByVal folderPath As String, ByVal newOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287121200)
        B_IMTADELRecord = New AddressRecord
        RecordBuffer = B_IMTADELRecord._recordBuffer2
        ' The key buffer length here is 21, the same as key 0's length.
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 21)

        SetFolderPath(folderPath)
        _openMode = newOpenMode

    End Sub

    ''' <summary>
    ''' Reopens on a new folder and file in a transaction and returns the open result; key 0 is
    ''' primed afterwards either way.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal folderPath As String, _
                              ByVal tableName As String, ByVal newOpenMode As DalleNex.btrOpen, _
                              ByVal TrxID As DalleNex.TransactionIds) As Boolean

        ' Adds the terminator only when it is missing.
        If Not folderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folderPath = folderPath & ResourceStrings.Lookup(1287122108)
        End If

        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121232)
        End If

        ' Resets record and key before the open.
        Call InitBtrieveDELCursor(folderPath, newOpenMode)

        OpenTable = OpenWithModeAndTransaction(newOpenMode, TrxID)

        Call SeekByDelivery()
    End Function

    ''' <summary>
    ''' Key 0 is 21 bytes with no gaps: type at 0, account code 1–10 and delivery code 11–20.
    ''' Example: ("D", "C001", "MAIN") puts "D" at 0, "C001" from byte 1 and "MAIN" from byte 11.
    ''' </summary>
    Public Sub SetDeliveryKey(ByVal sType As String, ByVal sSLCode As String, ByVal sDCode As String)
        SetIndex(0, 21)
        KeyBuffer.WriteStringRaw(sType, 0, 1)
        KeyBuffer.WriteStringRaw(sSLCode, 1, 10)
        KeyBuffer.WriteStringRaw(sDCode, 11, 10)

    End Sub

    ''' <summary>
    ''' Only fills the key; positioning is left to a later operation.
    ''' </summary>
    Public Sub SeekDelivery(ByVal sType As String, ByVal sSLCode As String, ByVal sDCode As String)
        SetDeliveryKey(sType, sSLCode, sDCode)
    End Sub
    Public Sub SeekByDelivery()
        Call SetDeliveryKey(CurrentRecord().sType, CurrentRecord().sSLCode, CurrentRecord().sDCode)
    End Sub


    ''' <summary>
    ''' Returns the live record, not a copy.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTADELRecord
        CurrentRecord = B_IMTADELRecord
    End Function
    ''' <summary>
    ''' CType requires an AddressRecord underneath, else InvalidCastException.
    ''' </summary>
    Public Sub BindRecord(ByVal newBtrDELRecord As DalleNex.IMTADELRecord)
        B_IMTADELRecord = CType(newBtrDELRecord, AddressRecord)
        RecordBuffer = B_IMTADELRecord._recordBuffer2
    End Sub

End Class

#Region "Btrieve Layer Classes"

''' <summary>
''' Transaction record over a 208-byte buffer; each property reads or writes one field at a fixed
''' offset, and TransactionTable2 reads the file into and writes the file from this buffer.
''' </summary>
Friend NotInheritable Class TransactionRecord
    Inherits RecordBase
    Implements DalleNex.IMTATRNRecord

    ''' <summary>
    ''' Each instance gets its own buffer, which is what lets Clone and BindRecord keep records
    ''' apart.
    ''' </summary>
    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124824), 208)
    End Sub

    ''' <summary>
    ''' Bytes 0–1; the code field follows directly at byte 2.
    ''' </summary>
    Public Property sSource() As String Implements DalleNex.IMTATRNRecord.sSource
        Get
            Return _recordBuffer2.ReadStringRaw(0, 2)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 2)
        End Set
    End Property

    Public Property sCode() As String Implements DalleNex.IMTATRNRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(2, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 2, 10)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 12–15, directly after the 10-byte code, which is why the table keys put the account at
    ''' offset 12 too.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements DalleNex.IMTATRNRecord.lNLAcct
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 12)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 16–18; byte 19 holds EdiFlag, so the next integer starts on offset 20.
    ''' </summary>
    Public Property sNLDept() As String Implements DalleNex.IMTATRNRecord.sNLDept
        Get
            Return _recordBuffer2.ReadStringRaw(16, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 16, 3)
        End Set
    End Property

    Public Property EdiFlag() As String Implements DalleNex.IMTATRNRecord.EdiFlag
        Get
            Return _recordBuffer2.ReadStringRaw(19, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 19, 1)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 20–23; the batch number follows at 24–27.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements DalleNex.IMTATRNRecord.dBatchDate
        Get
            Return _recordBuffer2.ReadInt32(20)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 20)
        End Set
    End Property

    Public Property lBatch() As Integer Implements DalleNex.IMTATRNRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(24)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 24)
        End Set
    End Property

    Public Property iLinum() As Short Implements DalleNex.IMTATRNRecord.iLinum
        Get
            Return _recordBuffer2.ReadInt16(28)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 28)
        End Set
    End Property

    Public Property sType() As String Implements DalleNex.IMTATRNRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(30, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 30, 1)
        End Set
    End Property

    Public Property sSubType() As String Implements DalleNex.IMTATRNRecord.sSubType
        Get
            Return _recordBuffer2.ReadStringRaw(31, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 31, 1)
        End Set
    End Property

    Public Property sCurCode() As String Implements DalleNex.IMTATRNRecord.sCurCode
        Get
            Return _recordBuffer2.ReadStringRaw(32, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 32, 3)
        End Set
    End Property

    Public Property sCurSource() As String Implements DalleNex.IMTATRNRecord.sCurSource
        Get
            Return _recordBuffer2.ReadStringRaw(35, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 35, 1)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 36–39 as a single-precision value, ahead of the five 8-byte decimal fields at 40, 48,
    ''' 56, 64 and 72.
    ''' </summary>
    Public Property sngRate() As Single Implements DalleNex.IMTATRNRecord.sngRate
        Get
            Return _recordBuffer2.ReadSingle(36)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 36)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 40–47; each decimal field here is read and written with an 8-byte stride.
    ''' </summary>
    Public Property Amount() As Decimal Implements DalleNex.IMTATRNRecord.Amount
        Get
            Return _recordBuffer2.ReadDecimal(40)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 40)
        End Set
    End Property

    Public Property ForeignAmount() As Decimal Implements DalleNex.IMTATRNRecord.ForeignAmount
        Get
            Return _recordBuffer2.ReadDecimal(48)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 48)
        End Set
    End Property

    Public Property RemainingBalance() As Decimal Implements DalleNex.IMTATRNRecord.RemainingBalance
        Get
            Return _recordBuffer2.ReadDecimal(56)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 56)
        End Set
    End Property

    Public Property cReval() As Decimal Implements DalleNex.IMTATRNRecord.cReval
        Get
            Return _recordBuffer2.ReadDecimal(64)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 64)
        End Set
    End Property

    Public Property EmuAmount() As Decimal Implements DalleNex.IMTATRNRecord.EmuAmount
        Get
            Return _recordBuffer2.ReadDecimal(72)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 72)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 80–83, after the last decimal field ends at 79.
    ''' </summary>
    Public Property sngEMURate() As Single Implements DalleNex.IMTATRNRecord.sngEMURate
        Get
            Return _recordBuffer2.ReadSingle(80)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 80)
        End Set
    End Property

    Public Property sFlag1() As String Implements DalleNex.IMTATRNRecord.sFlag1
        Get
            Return _recordBuffer2.ReadStringRaw(84, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 84, 1)
        End Set
    End Property

    Public Property sFlag2() As String Implements DalleNex.IMTATRNRecord.sFlag2
        Get
            Return _recordBuffer2.ReadStringRaw(85, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 85, 1)
        End Set
    End Property

    Public Property sInvNum() As String Implements DalleNex.IMTATRNRecord.sInvNum
        Get
            Return _recordBuffer2.ReadStringRaw(86, 8)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 86, 8)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 94–122, the longest text field in the record.
    ''' </summary>
    Public Property sDesc() As String Implements DalleNex.IMTATRNRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(94, 29)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 94, 29)
        End Set
    End Property

    ''' <summary>
    ''' Byte 123; this is the flag that key 7 of TransactionTable2 puts first.
    ''' </summary>
    Public Property sCompleted() As String Implements DalleNex.IMTATRNRecord.sCompleted
        Get
            Return _recordBuffer2.ReadStringRaw(123, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 123, 1)
        End Set
    End Property

    Public Property dInvDate() As Integer Implements DalleNex.IMTATRNRecord.dInvDate
        Get
            Return _recordBuffer2.ReadInt32(124)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 124)
        End Set
    End Property

    Public Property lOrdNum() As Integer Implements DalleNex.IMTATRNRecord.lOrdNum
        Get
            Return _recordBuffer2.ReadInt32(128)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 128)
        End Set
    End Property

    Public Property Gmv() As String Implements DalleNex.IMTATRNRecord.Gmv
        Get
            Return _recordBuffer2.ReadStringRaw(132, 8)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 132, 8)
        End Set
    End Property

    Public Property dChgDate() As Integer Implements DalleNex.IMTATRNRecord.dChgDate
        Get
            Return _recordBuffer2.ReadInt32(140)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 140)
        End Set
    End Property

    Public Property Who() As String Implements DalleNex.IMTATRNRecord.Who
        Get
            Return _recordBuffer2.ReadStringRaw(144, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 144, 3)
        End Set
    End Property

    ''' <summary>
    ''' Byte 147; key 6 of TransactionTable2 puts this flag before the reference at 148–153.
    ''' </summary>
    Public Property sReconciled() As String Implements DalleNex.IMTATRNRecord.sReconciled
        Get
            Return _recordBuffer2.ReadStringRaw(147, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 147, 1)
        End Set
    End Property

    Public Property sReconRef() As String Implements DalleNex.IMTATRNRecord.sReconRef
        Get
            Return _recordBuffer2.ReadStringRaw(148, 6)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 148, 6)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 154–155; the next mapped field starts at 159, so bytes 156–158 have no property.
    ''' </summary>
    Public Property iSeq() As Short Implements DalleNex.IMTATRNRecord.iSeq
        Get
            Return _recordBuffer2.ReadInt16(154)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 154)
        End Set
    End Property

    Public Property sNoPmtAlloc() As String Implements DalleNex.IMTATRNRecord.sNoPmtAlloc
        Get
            Return _recordBuffer2.ReadStringRaw(159, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 159, 1)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 160–161; the minor number follows at 162–163.
    ''' </summary>
    Public Property MajorVersion() As Short Implements DalleNex.IMTATRNRecord.MajorVersion
        Get
            Return _recordBuffer2.ReadInt16(160)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 160)
        End Set
    End Property

    Public Property iMinVer() As Short Implements DalleNex.IMTATRNRecord.iMinVer
        Get
            Return _recordBuffer2.ReadInt16(162)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 162)
        End Set
    End Property

    Public Property sProdVer() As String Implements DalleNex.IMTATRNRecord.sProdVer
        Get
            Return _recordBuffer2.ReadStringRaw(164, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 164, 3)
        End Set
    End Property

    Public Property sTagCode() As String Implements DalleNex.IMTATRNRecord.sTagCode
        Get
            Return _recordBuffer2.ReadStringRaw(167, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 167, 10)
        End Set
    End Property

    Public Property sUnused() As String Implements DalleNex.IMTATRNRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(177, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 177, 3)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 180–183, the last mapped field; bytes 184–207 of the 208 have no property.
    ''' </summary>
    Public Property LastOverdueInterestChange() As Integer Implements DalleNex.IMTATRNRecord.LastOverdueInterestChange
        Get
            Return _recordBuffer2.ReadInt32(180)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 180)
        End Set
    End Property

    ''' <summary>
    ''' Builds a new record with its own buffer and fills it with CopyFrom from this one, so the
    ''' clone does not share this record's RecordBuffer instance.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTATRNRecord Implements DalleNex.IMTATRNRecord.Clone
        Dim newBtrATRNRecord As TransactionRecord

        newBtrATRNRecord = New TransactionRecord
        newBtrATRNRecord._recordBuffer2.CopyFrom(_recordBuffer2)
        Return (newBtrATRNRecord)

    End Function
    Public Function RecordLength() As Integer

        Return (_recordBuffer2.ComputeChecksum())

    End Function

End Class


''' <summary>
''' Font setting record over a 60-byte buffer; its first 12 bytes hold exactly the fields FontTable
''' packs into key 0.
''' </summary>
Friend NotInheritable Class FontRecord
    Inherits RecordBase
    Implements DalleNex.IMTAUFONTRecord

    Public Sub New()
        ' Each instance owns a fresh 60-byte buffer.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287124760), 60)
    End Sub

    Public Property sUser() As String Implements DalleNex.IMTAUFONTRecord.sUser
        Get
            Return _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 3)
        End Set
    End Property

    Public Property sProg() As String Implements DalleNex.IMTAUFONTRecord.sProg
        Get
            Return _recordBuffer2.ReadStringRaw(3, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 3, 3)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 6–7; byte 8 holds the type, and byte 9 is not mapped by any property.
    ''' </summary>
    Public Property ReportNumber() As Short Implements DalleNex.IMTAUFONTRecord.ReportNumber
        Get
            Return _recordBuffer2.ReadInt16(6)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 6)
        End Set
    End Property

    Public Property sType() As String Implements DalleNex.IMTAUFONTRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 8, 1)
        End Set
    End Property

    Public Property iElement() As Short Implements DalleNex.IMTAUFONTRecord.iElement
        Get
            Return _recordBuffer2.ReadInt16(10)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 10)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 12–35, 24 characters, starting right after the element number that ends the key
    ''' region.
    ''' </summary>
    Public Property sName() As String Implements DalleNex.IMTAUFONTRecord.sName
        Get
            Return _recordBuffer2.ReadStringRaw(12, 24)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 12, 24)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 36–39 as a single-precision value.
    ''' </summary>
    Public Property sngSize() As Single Implements DalleNex.IMTAUFONTRecord.sngSize
        Get
            Return _recordBuffer2.ReadSingle(36)
        End Get
        Set(ByVal value As Single)
            _recordBuffer2.WriteSingle(value, 36)
        End Set
    End Property

    Public Property lColour() As Integer Implements DalleNex.IMTAUFONTRecord.lColour
        Get
            Return _recordBuffer2.ReadInt32(40)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 40)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 44–45, the last mapped field; bytes 46–59 have no property.
    ''' </summary>
    Public Property iStyle() As Short Implements DalleNex.IMTAUFONTRecord.iStyle
        Get
            Return _recordBuffer2.ReadInt16(44)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 44)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new record with its own buffer filled through CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAUFONTRecord Implements DalleNex.IMTAUFONTRecord.Clone
        Dim newBtrAUFONTRecord As FontRecord

        newBtrAUFONTRecord = New FontRecord
        newBtrAUFONTRecord._recordBuffer2.CopyFrom(_recordBuffer2)
        Return (newBtrAUFONTRecord)

    End Function
    Public Function RecordLength() As Integer

        Return (_recordBuffer2.ComputeChecksum())

    End Function

End Class


''' <summary>
''' User settings record over a 1972-byte buffer, with flag, number and text fields at fixed offsets
''' plus an indexed printer name block and password checking.
''' </summary>
Friend NotInheritable Class UserSettingsRecord
    Inherits RecordBase
    Implements DalleNex.IMTAUPF1Record

    Public Sub New()
        ' Each instance owns a fresh 1972-byte buffer.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122983), 1972)
    End Sub

    Public Property sUserName() As String Implements DalleNex.IMTAUPF1Record.sUserName
        Get
            Return _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 3)
        End Set
    End Property

    Public Property sFullName() As String Implements DalleNex.IMTAUPF1Record.sFullName
        Get
            Return _recordBuffer2.ReadStringRaw(3, 40)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 3, 40)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 43–54, 12 characters; CheckPassword compares against this field, either as stored or
    ''' after encoding it.
    ''' </summary>
    Public Property sPassword() As String Implements DalleNex.IMTAUPF1Record.sPassword
        Get
            Return _recordBuffer2.ReadStringRaw(43, 12)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 43, 12)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 55–354, a 300-character block.
    ''' </summary>
    Public Property sAccess() As String Implements DalleNex.IMTAUPF1Record.sAccess
        Get
            Return _recordBuffer2.ReadStringRaw(55, 300)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 55, 300)
        End Set
    End Property

    Public Property sEdit() As String Implements DalleNex.IMTAUPF1Record.sEdit
        Get
            Return _recordBuffer2.ReadStringRaw(355, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 355, 1)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 356–363 as a double, right after the single-byte edit flag at 355.
    ''' </summary>
    Public Property dLastLogin() As Double Implements DalleNex.IMTAUPF1Record.dLastLogin
        Get
            Return _recordBuffer2.ReadDouble(356)
        End Get
        Set(ByVal value As Double)
            _recordBuffer2.WriteDouble(value, 356)
        End Set
    End Property

    Public Property sEnterPass() As String Implements DalleNex.IMTAUPF1Record.sEnterPass
        Get
            Return _recordBuffer2.ReadStringRaw(364, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 364, 1)
        End Set
    End Property

    Public Property sLoggedIn() As String Implements DalleNex.IMTAUPF1Record.sLoggedIn
        Get
            Return _recordBuffer2.ReadStringRaw(365, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 365, 1)
        End Set
    End Property

    Public Property sSPVRights() As String Implements DalleNex.IMTAUPF1Record.sSPVRights
        Get
            Return _recordBuffer2.ReadStringRaw(366, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 366, 1)
        End Set
    End Property

    Public Property sShowToolBar() As String Implements DalleNex.IMTAUPF1Record.sShowToolBar
        Get
            Return _recordBuffer2.ReadStringRaw(367, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 367, 1)
        End Set
    End Property

    Public Property iPositionDDCursor() As Short Implements DalleNex.IMTAUPF1Record.iPositionDDCursor
        Get
            Return _recordBuffer2.ReadInt16(368)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 368)
        End Set
    End Property

    Public Property sSDK() As String Implements DalleNex.IMTAUPF1Record.sSDK
        Get
            Return _recordBuffer2.ReadStringRaw(370, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 370, 1)
        End Set
    End Property

    Public Property sUseColourScheme() As String Implements DalleNex.IMTAUPF1Record.sUseColourScheme
        Get
            Return _recordBuffer2.ReadStringRaw(371, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 371, 1)
        End Set
    End Property

    Public Property lColourSchemeID() As Integer Implements DalleNex.IMTAUPF1Record.lColourSchemeID
        Get
            Return _recordBuffer2.ReadInt32(372)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 372)
        End Set
    End Property

    Public Property iShowPref() As Short Implements DalleNex.IMTAUPF1Record.iShowPref
        Get
            Return _recordBuffer2.ReadInt16(376)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 376)
        End Set
    End Property

    Public Property sShowScreenSizeWarning() As String Implements DalleNex.IMTAUPF1Record.sShowScreenSizeWarning
        Get
            Return _recordBuffer2.ReadStringRaw(378, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 378, 1)
        End Set
    End Property

    Public Property sShowColourDepthWarning() As String Implements DalleNex.IMTAUPF1Record.sShowColourDepthWarning
        Get
            Return _recordBuffer2.ReadStringRaw(379, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 379, 1)
        End Set
    End Property

    Public Property sShowRelNotes() As String Implements DalleNex.IMTAUPF1Record.sShowRelNotes
        Get
            Return _recordBuffer2.ReadStringRaw(380, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 380, 1)
        End Set
    End Property

    Public Property sAllowSearch() As String Implements DalleNex.IMTAUPF1Record.sAllowSearch
        Get
            Return _recordBuffer2.ReadStringRaw(381, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 381, 1)
        End Set
    End Property

    Public Property sEditOrders() As String Implements DalleNex.IMTAUPF1Record.sEditOrders
        Get
            Return _recordBuffer2.ReadStringRaw(382, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 382, 1)
        End Set
    End Property

    Public Property sAllowCustomLookups() As String Implements DalleNex.IMTAUPF1Record.sAllowCustomLookups
        Get
            Return _recordBuffer2.ReadStringRaw(383, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 383, 1)
        End Set
    End Property

    Public Property lTB3BackColour() As Integer Implements DalleNex.IMTAUPF1Record.lTB3BackColour
        Get
            Return _recordBuffer2.ReadInt32(384)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 384)
        End Set
    End Property

    Public Property sLocked() As String Implements DalleNex.IMTAUPF1Record.sLocked
        Get
            Return _recordBuffer2.ReadStringRaw(388, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 388, 1)
        End Set
    End Property

    Public Property PasswordRequired() As String Implements DalleNex.IMTAUPF1Record.PasswordRequired
        Get
            Return _recordBuffer2.ReadStringRaw(389, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 389, 1)
        End Set
    End Property

    Public Property sUseDefaultPrinter() As String Implements DalleNex.IMTAUPF1Record.sUseDefaultPrinter
        Get
            Return _recordBuffer2.ReadStringRaw(390, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 390, 1)
        End Set
    End Property

    Public Property sAllowClearUserLogin() As String Implements DalleNex.IMTAUPF1Record.sAllowClearUserLogin
        Get
            Return _recordBuffer2.ReadStringRaw(391, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 391, 1)
        End Set
    End Property

    ''' <summary>
    ''' Indexed text field starting at byte 392. The layout leaves bytes 392–1671 before the next
    ''' field at 1672, which is 1280 bytes, or ten 128-byte slots, matching the 128, 0 and 9 passed
    ''' here. It is not part of the interface implementation, so only code holding a
    ''' UserSettingsRecord can reach it.
    ''' </summary>
    Public Property sPrinterName(ByVal index As Integer) As String
        Get
            Return _recordBuffer2.ReadStringField(392, index, 128, ResourceStrings.Lookup(1287122163), 0, 9)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringField(value, 392, index, 128, ResourceStrings.Lookup(1287122163), 0, 9)
        End Set
    End Property

    ''' <summary>
    ''' Byte 1672, the first byte after the printer name block.
    ''' </summary>
    Public Property sShowDashboardOnLogin() As String Implements DalleNex.IMTAUPF1Record.sShowDashboardOnLogin
        Get
            Return _recordBuffer2.ReadStringRaw(1672, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1672, 1)
        End Set
    End Property

    Public Property sVATReturnUIStyle() As String Implements DalleNex.IMTAUPF1Record.sVATReturnUIStyle
        Get
            Return _recordBuffer2.ReadStringRaw(1673, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1673, 1)
        End Set
    End Property

    Public Property sEnableIntellisense() As String Implements DalleNex.IMTAUPF1Record.sEnableIntellisense
        Get
            Return _recordBuffer2.ReadStringRaw(1674, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1674, 1)
        End Set
    End Property

    Public Property sBackupReminder() As String Implements DalleNex.IMTAUPF1Record.sBackupReminder
        Get
            Return _recordBuffer2.ReadStringRaw(1675, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1675, 1)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 1676–1679.
    ''' </summary>
    Public Property lLoginAttempts() As Integer Implements DalleNex.IMTAUPF1Record.lLoginAttempts
        Get
            Return _recordBuffer2.ReadInt32(1676)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 1676)
        End Set
    End Property

    Public Property sShowToolIconsInMenu() As String Implements DalleNex.IMTAUPF1Record.sShowToolIconsInMenu
        Get
            Return _recordBuffer2.ReadStringRaw(1680, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1680, 1)
        End Set
    End Property

    Public Property sRSSCheckFeed() As String Implements DalleNex.IMTAUPF1Record.sRSSCheckFeed
        Get
            Return _recordBuffer2.ReadStringRaw(1681, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1681, 1)
        End Set
    End Property

    Public Property iRSSFilterFlags() As Short Implements DalleNex.IMTAUPF1Record.iRSSFilterFlags
        Get
            Return _recordBuffer2.ReadInt16(1682)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1682)
        End Set
    End Property

    Public Property lRSSLastItemID() As Integer Implements DalleNex.IMTAUPF1Record.lRSSLastItemID
        Get
            Return _recordBuffer2.ReadInt32(1684)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 1684)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 1688–1695 as a double.
    ''' </summary>
    Public Property dblRSSLatestNewsItemTime() As Double Implements DalleNex.IMTAUPF1Record.dblRSSLatestNewsItemTime
        Get
            Return _recordBuffer2.ReadDouble(1688)
        End Get
        Set(ByVal value As Double)
            _recordBuffer2.WriteDouble(value, 1688)
        End Set
    End Property

    Public Property lRSSCheckIntervalID() As Integer Implements DalleNex.IMTAUPF1Record.lRSSCheckIntervalID
        Get
            Return _recordBuffer2.ReadInt32(1696)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 1696)
        End Set
    End Property

    Public Property sShowRSSOnStartup() As String Implements DalleNex.IMTAUPF1Record.sShowRSSOnStartup
        Get
            Return _recordBuffer2.ReadStringRaw(1700, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1700, 1)
        End Set
    End Property

    Public Property sHomePostcode() As String Implements DalleNex.IMTAUPF1Record.sHomePostcode
        Get
            Return _recordBuffer2.ReadStringRaw(1701, 8)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1701, 8)
        End Set
    End Property

    Public Property sLastPostcode() As String Implements DalleNex.IMTAUPF1Record.sLastPostcode
        Get
            Return _recordBuffer2.ReadStringRaw(1709, 8)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1709, 8)
        End Set
    End Property

    Public Property sEnableProtx() As String Implements DalleNex.IMTAUPF1Record.sEnableProtx
        Get
            Return _recordBuffer2.ReadStringRaw(1717, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1717, 1)
        End Set
    End Property

    Public Property iPasswordStrength() As Short Implements DalleNex.IMTAUPF1Record.iPasswordStrength
        Get
            Return _recordBuffer2.ReadInt16(1718)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1718)
        End Set
    End Property

    Public Property sRemindToDoStatus() As String Implements DalleNex.IMTAUPF1Record.sRemindToDoStatus
        Get
            Return _recordBuffer2.ReadStringRaw(1720, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1720, 1)
        End Set
    End Property

    Public Property sRemindSalesInv() As String Implements DalleNex.IMTAUPF1Record.sRemindSalesInv
        Get
            Return _recordBuffer2.ReadStringRaw(1721, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1721, 1)
        End Set
    End Property

    Public Property sRemindPurchInv() As String Implements DalleNex.IMTAUPF1Record.sRemindPurchInv
        Get
            Return _recordBuffer2.ReadStringRaw(1722, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1722, 1)
        End Set
    End Property

    Public Property sRemindRecurSLTrn() As String Implements DalleNex.IMTAUPF1Record.sRemindRecurSLTrn
        Get
            Return _recordBuffer2.ReadStringRaw(1723, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1723, 1)
        End Set
    End Property

    Public Property iRemindToDoDays() As Short Implements DalleNex.IMTAUPF1Record.iRemindToDoDays
        Get
            Return _recordBuffer2.ReadInt16(1724)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1724)
        End Set
    End Property

    Public Property iRemindSalesDays() As Short Implements DalleNex.IMTAUPF1Record.iRemindSalesDays
        Get
            Return _recordBuffer2.ReadInt16(1726)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1726)
        End Set
    End Property

    Public Property iRemindPurchDays() As Short Implements DalleNex.IMTAUPF1Record.iRemindPurchDays
        Get
            Return _recordBuffer2.ReadInt16(1728)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1728)
        End Set
    End Property

    Public Property iRemindRecurSLDays() As Short Implements DalleNex.IMTAUPF1Record.iRemindRecurSLDays
        Get
            Return _recordBuffer2.ReadInt16(1730)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1730)
        End Set
    End Property

    Public Property iRemindRecurPLDays() As Short Implements DalleNex.IMTAUPF1Record.iRemindRecurPLDays
        Get
            Return _recordBuffer2.ReadInt16(1732)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1732)
        End Set
    End Property

    Public Property iRemindRecurNLDays() As Short Implements DalleNex.IMTAUPF1Record.iRemindRecurNLDays
        Get
            Return _recordBuffer2.ReadInt16(1734)
        End Get
        Set(ByVal value As Short)
            _recordBuffer2.WriteInt16(value, 1734)
        End Set
    End Property

    Public Property sRemindRecurPLTrn() As String Implements DalleNex.IMTAUPF1Record.sRemindRecurPLTrn
        Get
            Return _recordBuffer2.ReadStringRaw(1736, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1736, 1)
        End Set
    End Property

    Public Property sRemindRecurNLTrn() As String Implements DalleNex.IMTAUPF1Record.sRemindRecurNLTrn
        Get
            Return _recordBuffer2.ReadStringRaw(1737, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1737, 1)
        End Set
    End Property

    Public Property sHideEmptyReminderGroups() As String Implements DalleNex.IMTAUPF1Record.sHideEmptyReminderGroups
        Get
            Return _recordBuffer2.ReadStringRaw(1738, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1738, 1)
        End Set
    End Property

    Public Property sShowRemindersOnStartup() As String Implements DalleNex.IMTAUPF1Record.sShowRemindersOnStartup
        Get
            Return _recordBuffer2.ReadStringRaw(1739, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1739, 1)
        End Set
    End Property

    ''' <summary>
    ''' Byte 1740, the last mapped field; CheckPassword tests it against a looked-up value to decide
    ''' how the stored password is compared.
    ''' </summary>
    Public Property sIsPasswordEncrypted() As String Implements DalleNex.IMTAUPF1Record.sIsPasswordEncrypted
        Get
            Return _recordBuffer2.ReadStringRaw(1740, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1740, 1)
        End Set
    End Property

    ''' <summary>
    ''' The supplied password is always encoded first. When the flag matches the looked-up value,
    ''' the stored field is taken as already encoded and compared as is; otherwise the stored field
    ''' is encoded with the same key and the two encodings are compared.
    ''' </summary>
    Friend Function CheckPassword(ByVal password As String, ByVal key As String) As Boolean
        ' Reassigns the parameter, so from here on password holds the encoded text.
        password = EncodePassword(password, key)
        If sIsPasswordEncrypted = ResourceStrings.Lookup(1287122996) Then
            Return password = sPassword
        End If
        ' Both sides go through EncodePassword, which trims its input, so surrounding spaces in
        ' the stored field do not count in this branch.
        Return password = EncodePassword(sPassword, key)
    End Function

    ''' <summary>
    ''' Encodes over five rounds. Each round adds, to every character, the code of the key character
    ''' at position (1 + i) Mod key length and keeps the low 8 bits. The output has the same length
    ''' as the trimmed input.
    ''' </summary>
    Private Function EncodePassword(ByVal password As String, ByVal key As String) As String
        Dim charCode As Integer
        Dim i As Integer
        Dim round As Integer
        Dim result As String = String.Empty
        Dim keyText As String
        ' Trims both inputs, so leading and trailing spaces never take part in the encoding.
        Dim source As String = password.Trim()
        keyText = key.Trim()
        ' Every round feeds the previous round's output back in as source; result is cleared so a
        ' round never appends to the one before.
        For round = 1 To 5
            result = String.Empty
            ' An empty trimmed password skips this loop, so the method returns an empty string
            ' without touching the key.
            For i = 0 To source.Length - 1
                ' Convert.ToInt16 throws OverflowException for a character code above 32767.
                charCode = Convert.ToInt16(Convert.ToChar(source.Substring(i, 1)))
                ' The key index starts one past the character, so with key "xyz" position 0 uses
                ' "y", 1 uses "z" and 2 wraps to "x". An empty trimmed key makes the Mod divide by
                ' zero and throw once the password is non-empty.
                charCode = charCode + Convert.ToInt16(Convert.ToChar(keyText.Substring((1 + i) Mod keyText.Length, 1)))
                ' Keeps only the low 8 bits. Example with "A" and key "xyz": 65 + 121 = 186 in
                ' round 1, then 307 And 255 = 51, 172, 293 And 255 = 37, and finally 158 after
                ' round 5.
                result = result & CStr(Convert.ToChar(charCode And 255))
            Next
            source = result
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns a new record with its own buffer filled through CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAUPF1Record Implements DalleNex.IMTAUPF1Record.Clone
        Dim newBtrAUPF1Record As UserSettingsRecord

        newBtrAUPF1Record = New UserSettingsRecord
        newBtrAUPF1Record._recordBuffer2.CopyFrom(_recordBuffer2)
        Return (newBtrAUPF1Record)

    End Function
    Public Function RecordLength() As Integer

        Return (_recordBuffer2.ComputeChecksum())

    End Function

End Class


#End Region
