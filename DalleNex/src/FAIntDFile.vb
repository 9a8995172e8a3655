''' <summary>
''' Maps a 512-byte fixed-asset definition record onto a RecordBuffer and wraps it in a table keyed
''' on the record's unique id. FixedAssetDefRecord exposes each field as a property that reads or
''' writes a fixed byte offset in its buffer. FixedAssetDefTable owns one such record, gives its
''' buffer to the TableBase machinery as RecordBuffer, and fills KeyBuffer for key 0. Every
''' constructor that takes a file name runs InitTable, then OpenTable, then writes key 0 from the
''' current record, so InitTable always comes before any open or key write.
''' </summary>
Friend NotInheritable Class FixedAssetDefRecord
    Inherits RecordBase
    Implements DalleNex.IMTAFADEFRecord

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' Allocates the 512-byte buffer. The properties below stop at byte 75, so bytes 76 to 511 are
    ''' exposed by no property here.
    ''' </summary>
    Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121436), 512)
    End Sub
#End Region

#Region " Public Properties................................................."
    Public Property lUniqueID() As Integer Implements DalleNex.IMTAFADEFRecord.lUniqueID
        Get
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property sDescription() As String Implements DalleNex.IMTAFADEFRecord.sDescription
        Get
            ' Fixed 40-byte text slot at bytes 4–43. The next field starts at 44, so a longer slot
            ' would shift every later offset.
            sDescription = _recordBuffer2.ReadStringRaw(4, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 40)
        End Set
    End Property
    Public Property lDeprecMethod() As Integer Implements DalleNex.IMTAFADEFRecord.lDeprecMethod
        Get
            lDeprecMethod = _recordBuffer2.ReadInt32(44)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 44)
        End Set
    End Property
    Public Property lAssetLifetime() As Integer Implements DalleNex.IMTAFADEFRecord.lAssetLifetime
        Get
            lAssetLifetime = _recordBuffer2.ReadInt32(48)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 48)
        End Set
    End Property
    ''' <summary>
    ''' The 4-byte Single at 52–55 has the same width as the Int32 fields around it, so the offsets
    ''' keep stepping by 4.
    ''' </summary>
    Public Property sngDeprecRate() As Single Implements DalleNex.IMTAFADEFRecord.sngDeprecRate
        Get
            sngDeprecRate = _recordBuffer2.ReadSingle(52)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 52)
        End Set
    End Property
    Public Property lNLProvisionAcct() As Integer Implements DalleNex.IMTAFADEFRecord.lNLProvisionAcct
        Get
            lNLProvisionAcct = _recordBuffer2.ReadInt32(56)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 56)
        End Set
    End Property
    Public Property lNLExpenseAcct() As Integer Implements DalleNex.IMTAFADEFRecord.lNLExpenseAcct
        Get
            lNLExpenseAcct = _recordBuffer2.ReadInt32(60)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 60)
        End Set
    End Property
    Public Property lPostingIntervalID() As Integer Implements DalleNex.IMTAFADEFRecord.lPostingIntervalID
        Get
            lPostingIntervalID = _recordBuffer2.ReadInt32(64)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 64)
        End Set
    End Property
    ''' <summary>
    ''' The two department codes are 4-byte text slots at 68–71 and 72–75, the last mapped bytes of
    ''' the record.
    ''' </summary>
    Public Property sNLProvisionDept() As String Implements DalleNex.IMTAFADEFRecord.sNLProvisionDept
        Get
            sNLProvisionDept = _recordBuffer2.ReadStringRaw(68, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 68, 4)
        End Set
    End Property
    Public Property sNLExpenseDept() As String Implements DalleNex.IMTAFADEFRecord.sNLExpenseDept
        Get
            sNLExpenseDept = _recordBuffer2.ReadStringRaw(72, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 72, 4)
        End Set
    End Property
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' Builds a fresh record, whose constructor allocates its own 512-byte buffer, then fills that
    ''' buffer with CopyFrom from this record's buffer.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAFADEFRecord Implements DalleNex.IMTAFADEFRecord.Clone
        Dim _clone As New FixedAssetDefRecord
        _clone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = _clone
    End Function
    ''' <summary>
    ''' Returns the result of ComputeChecksum on the buffer, not the 512 given to the buffer's
    ''' constructor.
    ''' </summary>
    Public Function AssetDefRecordSize() As Integer
        AssetDefRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
#End Region
End Class

''' <summary>
''' TableBase wrapper for definition records. It holds a single current record and routes
''' RecordBuffer and KeyBuffer through it.
''' </summary>
Friend NotInheritable Class FixedAssetDefTable
    Inherits TableBase

    ''' <summary>
    ''' Current record. InitTable replaces it and SetRecord swaps it, and RecordBuffer must always
    ''' be this record's buffer.
    ''' </summary>
    Private _record As FixedAssetDefRecord

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' Unlike the other constructors, it opens no file and writes no key; Open can do both later.
    ''' </summary>
    Sub New()
        _fileName = ResourceStrings.Lookup(1287121898)
        InitTable(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' Opens in Normal mode, then loads key 0 with the fresh record's unique id, so KeyBuffer holds
    ''' a 4-byte key before any search.
    ''' </summary>
    Sub New(ByVal fileName As String)
        _fileName = ResourceStrings.Lookup(1287121898)
        InitTable(fileName, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteRecordUniqueId()
    End Sub
    Sub New(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287121898)
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordUniqueId()
    End Sub
    ''' <summary>
    ''' An empty tableName falls back to the built-in name. A non-empty one overrides _fileName, and
    ''' ReIndex uses this to open its rebuild target.
    ''' </summary>
    Sub New(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121898)
        End If
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordUniqueId()
    End Sub
#End Region

#Region " Public Properties................................................"
    ''' <summary>
    ''' Always reports the built-in name, even when a constructor or Open stored a different
    ''' tableName in _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287121898)
        End Get
    End Property
#End Region

#Region " Private Methods.................................................."
    ''' <summary>
    ''' Resets all per-table state. A new record replaces any earlier one, RecordBuffer is rebound
    ''' to it, and KeyBuffer restarts as a 4-byte buffer named from the key prefix plus 0, the width
    ''' of key 0.
    ''' </summary>
    Private Sub InitTable(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287121878)
        _record = New FixedAssetDefRecord
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(fileName)
        _openMode = openMode
    End Sub
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' When _fileName starts with the looked-up prefix, the table is zapped first. CreateFile then
    ''' makes the target under the rebuild name before the new table's constructor opens it, and
    ''' CompactInto's result from this table into that one is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287121915))
        ReIndex = CompactInto(Me, New FixedAssetDefTable(GetFolderPath(), ResourceStrings.Lookup(1287121915), _openMode), ResourceStrings.Lookup(1287121915))
    End Function
    ''' <summary>
    ''' The suffix is added only when absent, so it is never doubled. InitTable discards any record
    ''' given to SetRecord, and the key is rewritten even when OpenWithModeAndTransaction returns
    ''' False.
    ''' </summary>
    Friend Function Open(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not fileName.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            fileName = fileName & ResourceStrings.Lookup(1287122108)
        End If
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287121898)
        End If
        InitTable(fileName, openMode)
        Open = OpenWithModeAndTransaction(openMode, trxId)
        WriteRecordUniqueId()
    End Function
    ''' <summary>
    ''' Selects key 0 with a 4-byte length, then writes the id at key offset 0. SetIndex runs first
    ''' so the write lands in a key of that width.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal lUniqueID As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub
    ''' <summary>
    ''' Same effect as WriteUniqueId.
    ''' </summary>
    Public Sub SetUniqueId(ByVal lUniqueID As Integer)
        WriteUniqueId(lUniqueID)
    End Sub
    ''' <summary>
    ''' Takes the id from the current record, so the key follows whichever record InitTable or
    ''' SetRecord installed last.
    ''' </summary>
    Public Sub WriteRecordUniqueId()
        WriteUniqueId(GetRecord().lUniqueID)
    End Sub
#End Region

#Region " Properties......................................................."
    Public Function GetRecord() As DalleNex.IMTAFADEFRecord
        GetRecord = _record
    End Function
    ''' <summary>
    ''' CType throws InvalidCastException for any other IMTAFADEFRecord implementation, and a
    ''' Nothing argument fails on the next line. RecordBuffer is reassigned so table I/O goes
    ''' through the new record's buffer.
    ''' </summary>
    Public Sub SetRecord(ByVal from As DalleNex.IMTAFADEFRecord)
        _record = CType(from, FixedAssetDefRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub
#End Region
End Class
