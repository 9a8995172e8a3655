''' <summary>
''' Gives table access to payment transaction records. Each constructor, and OpenTransaction, first
''' settles the file name: an explicit non-empty name, or the looked-up default. InitializeTable
''' then creates a fresh PaymentTransactionRecord and makes that record's buffer the table's
''' RecordBuffer, so the table reads and writes through the record returned by GetRecord. The
''' Set…Key and Seek… methods choose one of three indexes and write its key bytes into the shared
''' 10-byte KeyBuffer. SetCurrentKey has to follow InitializeTable, because it reads the key fields
''' from the record that InitializeTable creates.
''' </summary>
Friend NotInheritable Class PaymentTransactionFile
    Inherits TableBase

    ''' <summary>
    ''' The record whose buffer is assigned to RecordBuffer; InitializeTable and BindRecord replace
    ''' it.
    ''' </summary>
    Dim pRec As PaymentTransactionRecord

    ''' <summary>
    ''' This form only initializes: it neither opens the table nor sets a key, unlike the other
    ''' three constructors.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287126688)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal sFolder As String)
        _fileName = ResourceStrings.Lookup(1287126688)
        InitializeTable(sFolder, btrOpen.Normal)
        OpenTable()
        SetCurrentKey()
    End Sub

    Public Sub New(ByVal sFolder As String, ByVal nMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287126688)
        InitializeTable(sFolder, nMode)
        OpenTable()
        SetCurrentKey()
    End Sub

    Public Sub New(ByVal sFolder As String, ByVal sFileName As String, ByVal nMode As btrOpen)
        If sFileName.Length > 0 Then
            _fileName = sFileName
        Else
            _fileName = ResourceStrings.Lookup(1287126688)
        End If
        InitializeTable(sFolder, nMode)
        OpenTable()
        SetCurrentKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126688)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs first only when the current file name starts with the looked-up prefix. In
        ' every case a second table is then created under another looked-up name, in the same
        ' folder and open mode, and the Boolean from CompactInto is returned.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287126707))
        Return CompactInto(Me, New PaymentTransactionFile(GetFolderPath(), ResourceStrings.Lookup(1287126707), _openMode), ResourceStrings.Lookup(1287126707))
    End Function

    Private Sub InitializeTable(ByVal sFolder As String, ByVal nMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126656)
        pRec = New PaymentTransactionRecord
        RecordBuffer = pRec._recordBuffer2
        ' Ten bytes fits the largest key, the index-0 key of account (4) plus batch (4) plus line
        ' (2).
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)
        SetFolderPath(sFolder)
        _openMode = nMode
    End Sub

    Friend Function OpenTransaction(ByVal sFolder As String, ByVal sFileName As String, ByVal nMode As btrOpen, ByVal nTrxID As TransactionIds) As Boolean
        ' Appends the looked-up suffix only when it is absent, so a folder passed with or without
        ' it gives the same path.
        If Not sFolder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sFolder &= ResourceStrings.Lookup(1287122108)
        End If
        If sFileName.Length > 0 Then
            _fileName = sFileName
        Else
            _fileName = ResourceStrings.Lookup(1287126688)
        End If
        ' Replaces pRec with a new record, so a record attached earlier through BindRecord is
        ' dropped. SetCurrentKey runs even when the open returns False.
        InitializeTable(sFolder, nMode)
        OpenTransaction = OpenWithModeAndTransaction(nMode, nTrxID)
        SetCurrentKey()
    End Function

    ''' <summary>
    ''' Index-0 key layout: account in bytes 0-3, batch in 4-7, line in 8-9.
    ''' </summary>
    Public Sub SetAcctBatchLineKey(ByVal lAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short)
        SetIndex(0, 10)
        KeyBuffer.WriteInt32(lAcct, 0)
        KeyBuffer.WriteInt32(lBatch, 4)
        KeyBuffer.WriteInt16(iLine, 8)
    End Sub

    ''' <summary>
    ''' Only builds the key; no record is read here.
    ''' </summary>
    Public Sub SeekAcctBatchLine(ByVal lAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short)
        SetAcctBatchLineKey(lAcct, lBatch, iLine)
    End Sub

    ''' <summary>
    ''' Rebuilds the index-0 key from the values the bound record holds right now.
    ''' </summary>
    Public Sub SetCurrentKey()
        SetAcctBatchLineKey(GetRecord().lNLAcct, GetRecord().lBatch, GetRecord().iLine)
    End Sub

    Public Sub SetBatchKey(ByVal lBatch As Integer)
        ' Index 1 takes a 4-byte key holding only the batch number.
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(lBatch, 0)
    End Sub

    Public Sub SeekBatch(ByVal lBatch As Integer)
        SetBatchKey(lBatch)
    End Sub

    Public Sub SeekCurrentBatch()
        SetBatchKey(GetRecord().lBatch)
    End Sub

    Public Sub SetAllocToKey(ByVal lAllocto As Integer)
        ' Index 2 takes a 4-byte key holding only the lAllocto value.
        SetIndex(2, 4)
        KeyBuffer.WriteInt32(lAllocto, 0)
    End Sub

    Public Sub SeekAllocTo(ByVal lAllocto As Integer)
        SetAllocToKey(lAllocto)
    End Sub

    Public Sub SetCurrentAllocToKey()
        SetAllocToKey(GetRecord().lAllocto)
    End Sub

    Public Function GetRecord() As IMTAPMTRecord
        ' Returns pRec itself, the record whose buffer the table is bound to.
        Return pRec
    End Function

    Public Sub BindRecord(ByVal Value As IMTAPMTRecord)
        ' CType throws InvalidCastException for any other IMTAPMTRecord implementation. After
        ' this, table reads and writes go through the caller's record buffer.
        pRec = CType(Value, PaymentTransactionRecord)
        RecordBuffer = pRec._recordBuffer2
    End Sub

End Class
