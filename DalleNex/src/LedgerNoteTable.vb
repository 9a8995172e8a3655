''' <summary>
''' Gives keyed access to the ledger-note file by binding one LedgerNoteRecord's buffer as the base
''' table's RecordBuffer. Opening through a path constructor or OpenForTransaction first rebuilds
''' the buffers, then opens the file, then keys on the current record's ledger and code. Two indexes
''' are prepared by the Set*Key methods: ledger plus code, and code alone.
''' </summary>
Friend NotInheritable Class LedgerNoteTable
    Inherits TableBase

    Private _record As LedgerNoteRecord

#Region " Constructors "

    ''' <summary>
    ''' Only prepares buffers; nothing is opened and no key is set.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287120906)
        InitialiseBuffers(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        _fileName = ResourceStrings.Lookup(1287120906)
        InitialiseBuffers(path, btrOpen.Normal)
        OpenTable()
        FindCurrentLedgerCode()
    End Sub

    Public Sub New(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287120906)
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentLedgerCode()
    End Sub

    Public Sub New(ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen)
        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287120906)
        End If
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentLedgerCode()
    End Sub

#End Region

#Region " Public Overrides "

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120906)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only when the file name starts with a fixed prefix. The target file is created
    ''' before the second table is built on it, because that constructor opens the file straight
    ''' away.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287120923))
        Return CompactInto(Me, New LedgerNoteTable(GetFolderPath(), ResourceStrings.Lookup(1287120923), _openMode), ResourceStrings.Lookup(1287120923))
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Replaces any current record with a new empty one and rebinds RecordBuffer to it. The 12-byte
    ''' key buffer matches the widest key here, ledger plus code.
    ''' </summary>
    Private Sub InitialiseBuffers(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287121398)
        _record = New LedgerNoteRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 12)
        SetFolderPath(path)
        _openMode = btrOpenMode
    End Sub

#End Region

#Region " Public Overloads "

    ''' <summary>
    ''' Adds the missing path delimiter, which the constructors never do, and falls back to the
    ''' default file name when tableFileName is empty. The Boolean returned is the open result; the
    ''' key is set even if the open failed.
    ''' </summary>
    Friend Function OpenForTransaction( _
            ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen, ByVal eTrxIDs As TransactionIds) As Boolean

        ' Append file delimiter to path if omitted.
        If (Not path.EndsWith(ResourceStrings.Lookup(1287122108))) Then
            path = path & ResourceStrings.Lookup(1287122108)
        End If

        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287120906)
        End If

        InitialiseBuffers(path, btrOpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(btrOpenMode, eTrxIDs)
        FindCurrentLedgerCode()
    End Function

#End Region

#Region " Primary Key Collection Methods "

    ''' <summary>
    ''' Index 0 uses 12 bytes laid out like bytes 0–11 of the record: ledger in bytes 0–1, code in
    ''' bytes 2–11.
    ''' </summary>
    Public Sub SetLedgerCodeKey(ByVal ledger As String, ByVal code As String)
        SetIndex(0, 12)
        KeyBuffer.WriteStringRaw(ledger, 0, 2)
        KeyBuffer.WriteStringRaw(code, 2, 10)
    End Sub

    Public Sub FindByLedgerCode(ByVal ledger As String, ByVal code As String)
        SetLedgerCodeKey(ledger, code)
    End Sub

    Public Sub FindCurrentLedgerCode()
        SetLedgerCodeKey(CurrentRecord.sLedger, CurrentRecord.sCode)
    End Sub

    ''' <summary>
    ''' Index 1 keys on the code alone, so it can match notes under any ledger.
    ''' </summary>
    Public Sub SetCodeKey(ByVal code As String)
        SetIndex(1, 10)
        KeyBuffer.WriteStringRaw(code, 0, 10)
    End Sub

    Public Sub FindByCode(ByVal code As String)
        SetCodeKey(code)
    End Sub

    Public Sub FindCurrentCode()
        SetCodeKey(CurrentRecord.sCode)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTACSNOTRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' The cast throws for any IMTACSNOTRecord that is not a LedgerNoteRecord; rebinding
    ''' RecordBuffer sends later base-class I/O to the new record.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal record As IMTACSNOTRecord)
        _record = DirectCast(record, LedgerNoteRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
