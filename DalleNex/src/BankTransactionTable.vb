''' <summary>
''' Wraps one table file of bank transaction records and builds the key buffer for each of its three
''' indexes. PrivInit creates a fresh record and makes that record's buffer the table's
''' RecordBuffer, so the base class and the record's properties act on the same bytes. The opening
''' constructors and OpenWithTransaction set the file name, run PrivInit, open the file and then
''' seek on key 0 from the current record. Each Find method picks an index and key length with
''' SetIndex, then writes the key fields at fixed offsets in KeyBuffer. The Seek methods supply
''' those fields from the current record.
''' </summary>
Friend NotInheritable Class BankTransactionTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current record, and its buffer is also the table's RecordBuffer. PrivInit and
    ''' SetCurrentRecord replace it.
    ''' </summary>
    Private BankTransaction As BankTransactionRecord
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New()
        ' This constructor only sets the name and the buffers; it neither opens the file nor seeds
        ' the key buffer.
        Me._fileName = ResourceStrings.Lookup(1287122001)
        Me.PrivInit(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal PervasivePath As String)
        Me._fileName = ResourceStrings.Lookup(1287122001)
        Me.PrivInit(PervasivePath, btrOpen.Normal)
        ' The file is opened after PrivInit has set the folder and open mode. The following seek
        ' then fills key 0 from the new record's initial field values.
        MyBase.OpenTable()
        Me.SeekCurrentAccountDateSequence()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._fileName = ResourceStrings.Lookup(1287122001)
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentAccountDateSequence()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal PervasiveName As String, ByVal OpenMode As btrOpen)
        ' An empty name falls back to the default table name. A Nothing name throws on .Length
        ' before any state is set.
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122001)
        End If
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentAccountDateSequence()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object:TableName
    '*---------------------------------------------------------------------------------
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name even when a constructor or OpenWithTransaction stored a
            ' different PervasiveName in _fileName.
            Return ResourceStrings.Lookup(1287122001)
        End Get
    End Property
    '*---------------------------------------------------------------------------------
    '* Object     : ReIndex
    '* Description: Creates a new file and copies the records into it.
    '*---------------------------------------------------------------------------------
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the current file name starts with the looked-up prefix string;
        ' otherwise nothing is cleared before copying.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) = True Then
            Me.Zap()
        End If
        '
        MyBase.CreateFile(ResourceStrings.Lookup(1287121953))
        ' CreateFile runs before the target table is built, and the target's constructor opens its
        ' file at once. CompactInto gets this table as the source and the target on the same
        ' folder and open mode under the alternate name. Its Boolean is the ReIndex result.
        Return MyBase.CompactInto(Me, New BankTransactionTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287121953), Me._openMode), _
                                        ResourceStrings.Lookup(1287121953))
    End Function
    '*---------------------------------------------------------------------------------
    '* Object      : PrivInit
    '* Description : Sets up the record and key buffers, folder and open mode.
    '*---------------------------------------------------------------------------------
    Private Sub PrivInit(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287121983)
        BankTransaction = New BankTransactionRecord
        Me.RecordBuffer = BankTransaction._recordBuffer2
        ' The key buffer starts at 10 bytes, the length SetIndex uses for key 0 and the longest
        ' key this class writes.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 10)
        Me.SetFolderPath(PervasivePath)
        Me._openMode = OpenMode
    End Sub

    Friend Overloads Function OpenWithTransaction(ByVal PervasivePath As String, _
                                                ByVal PervasiveName As String, _
                                                ByVal OpenMode As btrOpen, _
                                                ByVal TrxID As TransactionIds) As Boolean
        ' Only this path gets the looked-up suffix appended when it is missing; the constructors
        ' take their path as given. After that, PrivInit replaces any record set earlier. The open
        ' goes through OpenWithModeAndTransaction with TrxID, and the key 0 seek runs whatever
        ' that open returns.
        If PervasivePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then PervasivePath += ResourceStrings.Lookup(1287122108)
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122001)
        End If
        '
        Me.PrivInit(PervasivePath, OpenMode)
        '
        OpenWithTransaction = MyBase.OpenWithModeAndTransaction(OpenMode, TrxID)
        '
        Me.SeekCurrentAccountDateSequence()
    End Function
    '*---------------------------------------------------------------------------------
    '* Name : FindByAccountDateSequence
    '*      : Key 0, 2(iBankAcctNo), 4(dStmtDate), 2(iSequence)
    '*---------------------------------------------------------------------------------
    Public Sub FindByAccountDateSequence(ByVal iBankAcctNo As Short, _
                                         ByVal dStmtDate As Integer, _
                                         ByVal iSequence As Short)
        ' Key 0 is 10 bytes: account at offsets 0-1, statement date at 4-7 and sequence at 8-9.
        ' Bytes 2-3 are not written here. For example, account 7, date value 100 and sequence 2
        ' leave 7 at offset 0, 100 at offset 4 and 2 at offset 8.
        MyBase.SetIndex(0, 10)
        MyBase.KeyBuffer.WriteInt16(iBankAcctNo, 0)
        MyBase.KeyBuffer.WriteInt32(dStmtDate, 4)
        MyBase.KeyBuffer.WriteInt16(iSequence, 8)
    End Sub

    Public Sub FindByAccountDateSequenceValue(ByVal iBankAcctNo As Short, _
                                              ByVal dStmtDate As Integer, _
                                              ByVal iSequence As Short)
        ' This is a plain forwarder; each ...Value method in this class adds nothing to the Find
        ' it calls.
        Me.FindByAccountDateSequence(iBankAcctNo, dStmtDate, iSequence)
    End Sub

    Public Sub SeekCurrentAccountDateSequence()
        ' The three fields come from the shared record buffer, so they reflect the last record
        ' read or whatever was set through the properties.
        Me.FindByAccountDateSequence(Me.CurrentTransactionRecord().iBankAcctNo, Me.CurrentTransactionRecord().dStmtDate, Me.CurrentTransactionRecord().iSequence)
    End Sub
    '*---------------------------------------------------------------------------------
    '* Name : FindByAccountAndBankId
    '*      : Key 1, 2(iBankAcctNo), 4(lBankID)
    '*---------------------------------------------------------------------------------
    Public Sub FindByAccountAndBankId(ByVal iBankAcctNo As Short, _
                                      ByVal lBankID As Integer)
        ' Key 1 is 8 bytes: account at 0-1 and bank ID at 4-7, with bytes 2-3 left untouched.
        MyBase.SetIndex(1, 8)
        MyBase.KeyBuffer.WriteInt16(iBankAcctNo, 0)
        MyBase.KeyBuffer.WriteInt32(lBankID, 4)
    End Sub

    Public Sub FindByAccountAndBankIdValue(ByVal iBankAcctNo As Short, _
                                           ByVal lBankID As Integer)
        Me.FindByAccountAndBankId(iBankAcctNo, lBankID)
    End Sub

    Public Sub SeekCurrentAccountAndBankId()
        Me.FindByAccountAndBankId(Me.CurrentTransactionRecord().iBankAcctNo, Me.CurrentTransactionRecord().lBankID)
    End Sub
    '*---------------------------------------------------------------------------------
    '* Name : FindByBatch
    '*      : Key 2, 4(lBatch)
    '*---------------------------------------------------------------------------------
    Public Sub FindByBatch(ByVal lBatch As Integer)
        ' Key 2 is the 4-byte batch number at offset 0.
        MyBase.SetIndex(2, 4)
        MyBase.KeyBuffer.WriteInt32(lBatch, 0)
    End Sub

    Public Sub FindByBatchValue(ByVal lBatch As Integer)
        Me.FindByBatch(lBatch)
    End Sub

    Public Sub SeekCurrentBatch()
        Me.FindByBatch(Me.CurrentTransactionRecord().lBatch)
    End Sub
    '
    Public Function CurrentTransactionRecord() As IMTABTRNRecord
        ' Returns the live record, not a copy, so edits through it change the table's
        ' RecordBuffer.
        Return Me.BankTransaction
    End Function
    '
    Public Sub SetCurrentRecord(ByVal Value As IMTABTRNRecord)
        ' DirectCast throws if Value is some other IMTABTRNRecord type. A Nothing value passes the
        ' cast and then fails on _recordBuffer2.
        Me.BankTransaction = DirectCast(Value, BankTransactionRecord)
        ' From here on, the table reads and writes the caller's record buffer. KeyBuffer is not
        ' rebuilt, so the key matches the new record only after a Seek call.
        Me.RecordBuffer = Me.BankTransaction._recordBuffer2
    End Sub

End Class
