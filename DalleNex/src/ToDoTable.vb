Friend NotInheritable Class ToDoTable
    Inherits TableBase

    Private _record As ToDoRecord

#Region " Constructors "

    ''' <summary>
    ''' Builds buffers only; no file is opened and no key is set.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124897)
        InitialiseBuffers(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        _fileName = ResourceStrings.Lookup(1287124897)
        InitialiseBuffers(path, btrOpen.Normal)
        OpenTable()
        FindCurrentUniqueId()
    End Sub

    Public Sub New(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287124897)
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentUniqueId()
    End Sub

    ''' <summary>
    ''' An empty tableFileName means the default file name; Nothing throws on .Length.
    ''' </summary>
    Public Sub New(ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen)
        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124897)
        End If
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentUniqueId()
    End Sub

#End Region

#Region " Public Overrides "

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124897)
        End Get
    End Property

    ''' <summary>
    ''' Order matters: an optional Zap when the file name starts with a fixed prefix, creating the
    ''' target file, then constructing a table on it, which opens it at once. The result comes from
    ''' CompactInto.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124913))
        ReIndex = CompactInto(Me, New ToDoTable(GetFolderPath(), ResourceStrings.Lookup(1287124913), _openMode), ResourceStrings.Lookup(1287124913))
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Replaces the current record with a new one each call and rebinds RecordBuffer. The key
    ''' buffer starts at 4 bytes, the length of the unique-id key.
    ''' </summary>
    Private Sub InitialiseBuffers(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124879)
        _record = New ToDoRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        SetFolderPath(path)
        _openMode = btrOpenMode
    End Sub

#End Region

#Region " Public Overloads "

    ''' <summary>
    ''' Only this path appends the missing delimiter. The open result is returned, and
    ''' FindCurrentUniqueId runs even when the open fails.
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
            _fileName = ResourceStrings.Lookup(1287124897)
        End If

        InitialiseBuffers(path, btrOpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(btrOpenMode, eTrxIDs)
        FindCurrentUniqueId()
    End Function

#End Region

#Region " Primary Key Collection Methods "

    Public Sub SetUniqueIdKey(ByVal p1 As Int32)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindByUniqueId(ByVal p1 As Int32)
        SetUniqueIdKey(p1)
    End Sub

    Public Sub FindCurrentUniqueId()
        SetUniqueIdKey(CurrentRecord.lUniqueID)
    End Sub

    ''' <summary>
    ''' Index 1 keys on the due date alone as a 4-byte Int32.
    ''' </summary>
    Public Sub SetDueDateKey(ByVal p1 As Int32)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindByDueDate(ByVal p1 As Int32)
        SetDueDateKey(p1)
    End Sub

    Public Sub FindCurrentDueDate()
        SetDueDateKey(CurrentRecord.dDueDate)
    End Sub

    ''' <summary>
    ''' Index 2 is 8 bytes: the on-hold flag in byte 0, the complete flag in byte 1, bytes 2–3 not
    ''' written, and the due date as an Int32 at offset 4. For example, flags N and N with a due
    ''' date key group the open items by due date.
    ''' </summary>
    Public Sub SetOnHoldCompleteDueDateKey(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Int32)
        SetIndex(2, 8)
        KeyBuffer.WriteStringRaw(p1, 0, 1)
        KeyBuffer.WriteStringRaw(p2, 1, 1)
        KeyBuffer.WriteInt32(p3, 4)
    End Sub

    Public Sub FindByOnHoldCompleteDueDate(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Int32)
        SetOnHoldCompleteDueDateKey(p1, p2, p3)
    End Sub

    Public Sub FindCurrentOnHoldCompleteDueDate()
        SetOnHoldCompleteDueDateKey(CurrentRecord.sOnHold, CurrentRecord.sComplete, CurrentRecord.dDueDate)
    End Sub

    ''' <summary>
    ''' Index 3 keys on the batch number as a 4-byte Int32.
    ''' </summary>
    Public Sub SetBatchKey(ByVal p1 As Int32)
        SetIndex(3, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindByBatch(ByVal p1 As Int32)
        SetBatchKey(p1)
    End Sub

    Public Sub FindCurrentBatch()
        SetBatchKey(CurrentRecord.lBatch)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTATODORecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' DirectCast throws for any other IMTATODORecord implementation; rebinding RecordBuffer makes
    ''' later base-class reads fill the new record.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal record As IMTATODORecord)
        _record = DirectCast(record, ToDoRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
