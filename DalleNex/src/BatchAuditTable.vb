''' <summary>
''' Wraps the batch audit table file using the same pattern as the other tables. PrivInit shares a
''' new BatchAuditRecord's buffer as RecordBuffer. The opening paths set the file name, open the
''' file and seek on the batch number. Find methods choose an index and write key fields into
''' KeyBuffer: key 0 holds the batch number alone, and key 1 combines a nominal account, a
''' department code and two dates.
''' </summary>
Friend NotInheritable Class BatchAuditTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current audit record, and its buffer doubles as the table's RecordBuffer.
    ''' </summary>
    Private Audit As BatchAuditRecord
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New()
        ' This constructor does not open the file or seed the key.
        Me._fileName = ResourceStrings.Lookup(1287122069)
        Me.PrivInit(String.Empty, btrOpen.Normal)
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New(ByVal PervasivePath As String)
        Me._fileName = ResourceStrings.Lookup(1287122069)
        Me.PrivInit(PervasivePath, btrOpen.Normal)
        MyBase.OpenTable()
        ' After opening, key 0 is seeded from the new record's batch number.
        Me.SeekCurrentBatch()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._fileName = ResourceStrings.Lookup(1287122069)
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentBatch()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New(ByVal PervasivePath As String, ByVal PervasiveName As String, ByVal OpenMode As btrOpen)
        ' An empty name falls back to the default; a Nothing name throws on .Length.
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122069)
        End If
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentBatch()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object:TableName
    '*---------------------------------------------------------------------------------
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name regardless of any PervasiveName held in _fileName.
            Return ResourceStrings.Lookup(1287122069)
        End Get
    End Property
    '*---------------------------------------------------------------------------------
    '* Object     : ReIndex
    '* Description: Creates a new file and copies the records into it.
    '*---------------------------------------------------------------------------------
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the file name starts with the looked-up prefix string.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) = True Then
            Me.Zap()
        End If
        '
        MyBase.CreateFile(ResourceStrings.Lookup(1287122021))
        ' The target file is created first because the target table's constructor opens it
        ' immediately. CompactInto's Boolean becomes the result.
        Return MyBase.CompactInto(Me, New BatchAuditTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287122021), Me._openMode), _
                                        ResourceStrings.Lookup(1287122021))
    End Function
    '*---------------------------------------------------------------------------------
    '* Object      : PrivInit
    '* Description : Sets up the record and key buffers, folder and open mode.
    '*---------------------------------------------------------------------------------
    Private Sub PrivInit(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287122035)
        Audit = New BatchAuditRecord
        Me.RecordBuffer = Audit._recordBuffer2
        ' The key buffer is created at 4 bytes, the key 0 length; key 1 selects 16 bytes through
        ' SetIndex.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        Me.SetFolderPath(PervasivePath)
        Me._openMode = OpenMode
        '
    End Sub
    '*=========================== Class Definitions ===================================
    Friend Overloads Function OpenWithTransaction(ByVal PervasivePath As String, _
                                                ByVal PervasiveName As String, _
                                                ByVal OpenMode As btrOpen, _
                                                ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended only when missing, and only here. PrivInit then discards any
        ' record set earlier. The batch seek runs whatever OpenWithModeAndTransaction returns.
        If PervasivePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then PervasivePath += ResourceStrings.Lookup(1287122108)
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122069)
        End If
        '
        Me.PrivInit(PervasivePath, OpenMode)
        '
        OpenWithTransaction = MyBase.OpenWithModeAndTransaction(OpenMode, TrxID)
        '
        Me.SeekCurrentBatch()
        '
    End Function
    '
    '*---------------------------------------------------------------------------------
    '* Name : FindByBatchNo
    '*      : Key 0, 4(lBatchNo)
    '*---------------------------------------------------------------------------------
    Public Sub FindByBatchNo(ByVal lBatchNo As Integer)
        ' Key 0 is the 4-byte batch number at offset 0.
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32(lBatchNo, 0)
    End Sub

    Public Sub FindByBatchNoValue(ByVal lBatchNo As Integer)
        Me.FindByBatchNo(lBatchNo)
    End Sub

    Public Sub SeekCurrentBatch()
        ' The batch number is read from the shared record buffer, so it matches the last record
        ' read or set.
        Me.FindByBatchNo(Me.CurrentAuditRecord().lBatchNo)
    End Sub
    '*---------------------------------------------------------------------------------
    '* Name : FindByNominalKey
    '*      : Key 1, 4(lNLAcct), 3(sNLDept), 4(dLastStmtDate), 4(dBatchDate)
    '*---------------------------------------------------------------------------------
    Public Sub FindByNominalKey(ByVal lNLAcct As Integer, _
                                ByVal sNLDept As String, _
                                ByVal dLastStmtDate As Integer, _
                                ByVal dBatchDate As Integer)
        ' Key 1 spans 16 bytes: account at 0-3, department as 3 raw characters at 4-6, last
        ' statement date at 8-11 and batch date at 12-15. Byte 7 is not written. For example,
        ' account 4000 with dates 10 and 20 puts 4000 at offset 0, 10 at offset 8 and 20 at offset
        ' 12.
        MyBase.SetIndex(1, 16)
        MyBase.KeyBuffer.WriteInt32(lNLAcct, 0)
        MyBase.KeyBuffer.WriteStringRaw(sNLDept, 4, 3)
        MyBase.KeyBuffer.WriteInt32(dLastStmtDate, 8)
        MyBase.KeyBuffer.WriteInt32(dBatchDate, 12)
    End Sub

    Public Sub FindByNominalKeyValue(ByVal lNLAcct As Integer, _
                                     ByVal sNLDept As String, _
                                     ByVal dLastStmtDate As Integer, _
                                     ByVal dBatchDate As Integer)
        Me.FindByNominalKey(lNLAcct, sNLDept, dLastStmtDate, dBatchDate)
    End Sub

    Public Sub SeekCurrentNominalKey()
        ' All four key fields come from the current record's buffer.
        Me.FindByNominalKey(Me.CurrentAuditRecord().lNLAcct, Me.CurrentAuditRecord().sNLDept, _
                            Me.CurrentAuditRecord().dLastStmtDate, Me.CurrentAuditRecord().dBatchDate)
    End Sub
    '
    Public Function CurrentAuditRecord() As IMTABAUDRecord
        ' Returns the live record, not a copy.
        Return Me.Audit
    End Function
    '
    Public Sub SetCurrentRecord(ByVal Value As IMTABAUDRecord)
        ' DirectCast throws for any other IMTABAUDRecord implementation; Nothing fails on the next
        ' line.
        Me.Audit = DirectCast(Value, BatchAuditRecord)
        ' KeyBuffer keeps its old key until a Seek method is called.
        Me.RecordBuffer = Me.Audit._recordBuffer2
    End Sub

End Class
