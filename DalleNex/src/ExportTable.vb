' Maps one 112-byte export record onto typed properties and runs a table whose search keys are
' built from those same fields. The table owns one record object and points its RecordBuffer at
' that record's bytes, so property edits and table I/O share storage. Each key writer first
' selects an index number with SetIndex, passing the key's byte length, and then fills KeyBuffer
' at fixed offsets. The Put* methods forward unchanged, and the *FromRecord variants take their
' values from the current record. Every constructor that opens the file seeds the index-0 key from
' the record in this way.
#Region "MTAVEXC Record"
''' <summary>
''' Fixed layout: date in bytes 0–3, batch in 4–7, type in 8–11 and description in 12–61, so these
''' properties reach no byte past 61 of the 112.
''' </summary>
Friend NotInheritable Class ExportRecord
    Inherits RecordBase
    Implements DalleNex.IMTAVEXCRecord

#Region " System-defined Constructors "
    Sub New()
        ' Each instance gets a buffer of its own, so two records share bytes only when a table is
        ' bound to one of them.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123471), 112)
    End Sub
#End Region

#Region " COM Component Property IMTAVEXCRecord dDate "
    Public Property dDate() As Integer Implements DalleNex.IMTAVEXCRecord.dDate
        Get
            dDate = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAVEXCRecord lBatch "
    Public Property lBatch() As Integer Implements DalleNex.IMTAVEXCRecord.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAVEXCRecord sType "
    Public Property sType() As String Implements DalleNex.IMTAVEXCRecord.sType
        Get
            ' Four characters directly after the two integers; the index 2 and index 3 keys copy
            ' this field.
            sType = _recordBuffer2.ReadStringRaw(8, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 4)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAVEXCRecord sDesc "
    Public Property sDesc() As String Implements DalleNex.IMTAVEXCRecord.sDesc
        Get
            sDesc = _recordBuffer2.ReadStringRaw(12, 50)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 12, 50)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The clone holds a separate buffer object, filled from this one by CopyFrom, so it is not the
    ''' buffer a table may be reading through.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAVEXCRecord Implements DalleNex.IMTAVEXCRecord.Clone
        Dim cloned As ExportRecord = New ExportRecord()
        cloned._recordBuffer2.CopyFrom(Me._recordBuffer2) ' Update the memory buffer
        Clone = cloned
    End Function

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "MTAVEXC Table"
Friend NotInheritable Class ExportTable
    Inherits TableBase

    ''' <summary>
    ''' The record whose buffer is the table's RecordBuffer; Initialize and SetRecord replace it and
    ''' rebind RecordBuffer in the same step, so the two stay paired.
    ''' </summary>
    Private _record As ExportRecord

#Region " System-defined Constructors "
    ''' <summary>
    ''' Unlike the other constructors, this one neither opens the file nor seeds a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287123484)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens under the default name, then seeds the date-and-batch key from the fresh record, whose
    ''' fields hold whatever a new buffer starts with.
    ''' </summary>
    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287123484)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteDateAndBatchFromRecord()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287123484)
        Initialize(folder, mode)
        OpenTable()
        WriteDateAndBatchFromRecord()
    End Sub

    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        ' An empty fileName falls back to the default name; a Nothing fileName throws
        ' NullReferenceException on .Length before anything is set.
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287123484)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteDateAndBatchFromRecord()
    End Sub
#End Region

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287123484)
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds by copying into a second file. Zap runs first only when the current name starts
    ''' with the looked-up prefix. A file is then created under the alternate name, and a new
    ''' ExportTable opened on it in the same folder and mode is passed to CompactInto, whose result
    ''' is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287123948))
        ReIndex = CompactInto(Me, New ExportTable(GetFolderPath(), ResourceStrings.Lookup(1287123948), _openMode), ResourceStrings.Lookup(1287123948))
    End Function

    ''' <summary>
    ''' Shared by every constructor and by OpenWithTransaction; it always replaces _record with a
    ''' fresh one and rebinds RecordBuffer, so a record set earlier through SetRecord is detached.
    ''' </summary>
    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287123962)
        _record = New ExportRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 8)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Unlike the constructors, this appends the separator to folder when it is missing and opens
    ''' with a transaction id; the key is seeded even when the open returns False.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287123484)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteDateAndBatchFromRecord()
    End Function

    ''' <summary>
    ''' Index 0 key: date in key bytes 0–3 and batch in 4–7, the same order as record bytes 0–7.
    ''' </summary>
    Public Sub WriteDateAndBatch(ByVal dateValue As Integer, ByVal batch As Integer)
        SetIndex(0, 8)
        KeyBuffer.WriteInt32(dateValue, 0)
        KeyBuffer.WriteInt32(batch, 4)
    End Sub

    Public Sub PutDateAndBatch(ByVal dateValue As Integer, ByVal batch As Integer)
        WriteDateAndBatch(dateValue, batch)
    End Sub

    Public Sub WriteDateAndBatchFromRecord()
        WriteDateAndBatch(CurrentRecord().dDate, CurrentRecord().lBatch)
    End Sub

    ''' <summary>
    ''' Index 1 key holds only the batch, 4 bytes at key offset 0.
    ''' </summary>
    Public Sub WriteBatch(ByVal batch As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(batch, 0)
    End Sub

    Public Sub PutBatch(ByVal batch As Integer)
        WriteBatch(batch)
    End Sub

    Public Sub WriteBatchFromRecord()
        WriteBatch(CurrentRecord().lBatch)
    End Sub

    ''' <summary>
    ''' Index 2 key is 12 bytes: date, batch, then the four-character type, laid out like record
    ''' bytes 0–11.
    ''' </summary>
    Public Sub WriteDateBatchAndType(ByVal dateValue As Integer, ByVal batch As Integer, ByVal exportType As String)
        SetIndex(2, 12)
        KeyBuffer.WriteInt32(dateValue, 0)
        KeyBuffer.WriteInt32(batch, 4)
        KeyBuffer.WriteStringRaw(exportType, 8, 4)
    End Sub

    Public Sub PutDateBatchAndType(ByVal dateValue As Integer, ByVal batch As Integer, ByVal exportType As String)
        WriteDateBatchAndType(dateValue, batch, exportType)
    End Sub

    Public Sub WriteDateBatchAndTypeFromRecord()
        WriteDateBatchAndType(CurrentRecord().dDate, CurrentRecord().lBatch, CurrentRecord().sType)
    End Sub

    ''' <summary>
    ''' Index 3 reverses the record's order: type in key bytes 0–3, then the date in 4–7.
    ''' </summary>
    Public Sub WriteTypeAndDate(ByVal exportType As String, ByVal dateValue As Integer)
        SetIndex(3, 8)
        KeyBuffer.WriteStringRaw(exportType, 0, 4)
        KeyBuffer.WriteInt32(dateValue, 4)
    End Sub

    Public Sub PutTypeAndDate(ByVal exportType As String, ByVal dateValue As Integer)
        WriteTypeAndDate(exportType, dateValue)
    End Sub

    Public Sub WriteTypeAndDateFromRecord()
        WriteTypeAndDate(CurrentRecord().sType, CurrentRecord().dDate)
    End Sub

    ''' <summary>
    ''' Returns the live record, not a copy; property changes made through it land in the table's
    ''' RecordBuffer.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTAVEXCRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' Swaps in the caller's record and rebinds RecordBuffer to its bytes. A record of another
    ''' class makes CType throw InvalidCastException, and Nothing fails with NullReferenceException
    ''' on the next line.
    ''' </summary>
    Public Sub SetRecord(ByVal record As DalleNex.IMTAVEXCRecord)
        _record = CType(record, ExportRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
#End Region
