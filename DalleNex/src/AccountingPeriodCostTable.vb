''' <summary>
''' Gives keyed access to a file of AccountingPeriodCostRecord rows through the base table class.
''' The table owns one record and hands that record's buffer to the base as RecordBuffer, so data
''' the base reads or writes lands in the record's typed properties. A constructor with a path, or
''' OpenForTransaction, rebuilds the buffers, opens the file and then sets the unique-id key from
''' the current record. Each Set*Key method selects an index number and key length and writes the
''' key fields into KeyBuffer.
''' </summary>
Friend NotInheritable Class AccountingPeriodCostTable
    Inherits TableBase

    Private _record As AccountingPeriodCostRecord

#Region " Constructors "

    ''' <summary>
    ''' Builds the buffers only: the file is not opened and no key is set, unlike the other
    ''' overloads.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287126250)
        InitialiseBuffers(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        _fileName = ResourceStrings.Lookup(1287126250)
        InitialiseBuffers(path, btrOpen.Normal)
        OpenTable()
        FindCurrentUniqueId()
    End Sub

    Public Sub New(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287126250)
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentUniqueId()
    End Sub

    ''' <summary>
    ''' An empty tableFileName falls back to the default name; a Nothing value throws on .Length
    ''' before that test can run.
    ''' </summary>
    Public Sub New(ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen)
        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287126250)
        End If
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentUniqueId()
    End Sub

#End Region

#Region " Public Overrides "

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126250)
        End Get
    End Property

    ''' <summary>
    ''' Steps run in order: Zap only when the current file name starts with a fixed prefix, create
    ''' the target file, then open a second table on it in the same folder and open mode and return
    ''' CompactInto's result. The file has to exist first, because that constructor calls OpenTable.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287126267))
        Return CompactInto(Me, New AccountingPeriodCostTable(GetFolderPath(), ResourceStrings.Lookup(1287126267), _openMode), ResourceStrings.Lookup(1287126267))
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Each call replaces the current record with a fresh one, so a record given to
    ''' SetCurrentRecord earlier is dropped.
    ''' </summary>
    Private Sub InitialiseBuffers(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126230)
        _record = New AccountingPeriodCostRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 4)
        SetFolderPath(path)
        _openMode = btrOpenMode
    End Sub

#End Region

#Region " Public Overloads "

    ''' <summary>
    ''' Only this path appends the delimiter when it is missing; the constructors pass the path to
    ''' SetFolderPath unchanged. The result is the open result, and FindCurrentUniqueId runs whether
    ''' or not the open succeeded.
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
            _fileName = ResourceStrings.Lookup(1287126250)
        End If

        InitialiseBuffers(path, btrOpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(btrOpenMode, eTrxIDs)
        FindCurrentUniqueId()
    End Function

#End Region

#Region " Primary Key Collection Methods "

    Public Sub SetUniqueIdKey(ByVal uniqueId As Int32)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(uniqueId, 0)
    End Sub

    Public Sub FindByUniqueId(ByVal uniqueId As Int32)
        SetUniqueIdKey(uniqueId)
    End Sub

    Public Sub FindCurrentUniqueId()
        SetUniqueIdKey(CurrentRecord.lUniqueID)
    End Sub

    Public Sub SetCodeKey(ByVal code As String)
        SetIndex(1, 12)
        KeyBuffer.WriteStringRaw(code, 0, 12)
    End Sub

    Public Sub FindByCode(ByVal code As String)
        SetCodeKey(code)
    End Sub

    Public Sub FindCurrentCode()
        SetCodeKey(CurrentRecord.sCode)
    End Sub

    ''' <summary>
    ''' Index 2 takes a 16-byte key: the cost type id in bytes 0–3 and the 12-character code in
    ''' bytes 4–15. For example, id 3 with code ABC puts 3 in the first four bytes and the code
    ''' after it.
    ''' </summary>
    Public Sub SetCostTypeCodeKey( _
            ByVal costTypeId As Int32, ByVal code As String)
        SetIndex(2, 16)
        KeyBuffer.WriteInt32(costTypeId, 0)
        KeyBuffer.WriteStringRaw(code, 4, 12)
    End Sub

    Public Sub FindByCostTypeCode( _
            ByVal costTypeId As Int32, _
            ByVal code As String)
        SetCostTypeCodeKey(costTypeId, code)
    End Sub

    Public Sub FindCurrentCostTypeCode()
        SetCostTypeCodeKey(CurrentRecord.lCostTypeID, CurrentRecord.sCode)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTAPCCSTRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException for any other IMTAPCCSTRecord implementation.
    ''' Rebinding RecordBuffer makes later base-class reads and writes go to the new record rather
    ''' than the old one.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal record As IMTAPCCSTRecord)
        _record = DirectCast(record, AccountingPeriodCostRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
