''' <summary>
''' Defines a 136-byte flat-rate record keyed only by its start date, and a table that holds one
''' such record as its current record. The record's properties read and write fixed offsets. The
''' table passes the record's buffer to TableBase as RecordBuffer and, after opening, writes key 0
''' from the record's from-date.
''' </summary>
Friend NotInheritable Class VatFlatRateRecord
    Inherits RecordBase
    Implements DalleNex.IMTAVATFRRecord

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' The four mapped fields fill all 136 bytes: 4 for the date, 4 for the rate, 1 for the flag
    ''' and 127 for sUnused (9 + 127 = 136).
    ''' </summary>
    Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123319), 136)
    End Sub
#End Region

#Region " Public Properties................................................."
    Public Property dFromDate() As Integer Implements DalleNex.IMTAVATFRRecord.dFromDate
        Get
            dFromDate = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property sngFlatRatePerc() As Single Implements DalleNex.IMTAVATFRRecord.sngFlatRatePerc
        Get
            sngFlatRatePerc = _recordBuffer2.ReadSingle(4)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, 4)
        End Set
    End Property
    ''' <summary>
    ''' One-byte text flag at offset 8.
    ''' </summary>
    Public Property sUsedForSubmission() As String Implements DalleNex.IMTAVATFRRecord.sUsedForSubmission
        Get
            sUsedForSubmission = _recordBuffer2.ReadStringRaw(8, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 1)
        End Set
    End Property
    ''' <summary>
    ''' Spans from byte 9 to the end of the record, so writing it covers every byte after the flag.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTAVATFRRecord.sUnused
        Get
            sUnused = _recordBuffer2.ReadStringRaw(9, 127)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 9, 127)
        End Set
    End Property
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' Fresh record of the same 136-byte size, filled with CopyFrom from this buffer.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAVATFRRecord Implements DalleNex.IMTAVATFRRecord.Clone
        Dim _clone As New VatFlatRateRecord
        _clone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = _clone
    End Function
    ''' <summary>
    ''' Returns ComputeChecksum over the buffer rather than the length 136.
    ''' </summary>
    Public Function VatFrRecordSize() As Integer
        VatFrRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
#End Region
End Class

Friend NotInheritable Class VatFlatRateTable
    Inherits TableBase

    Private _record As VatFlatRateRecord

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' Sets up the table without opening a file or writing a key.
    ''' </summary>
    Sub New()
        _fileName = ResourceStrings.Lookup(1287123269)
        InitTable(String.Empty, DalleNex.btrOpen.Normal)
    End Sub
    ''' <summary>
    ''' After opening, key 0 is written from the new record's from-date, because this table's only
    ''' key is that date.
    ''' </summary>
    Sub New(ByVal fileName As String)
        _fileName = ResourceStrings.Lookup(1287123269)
        InitTable(fileName, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteRecordFromDate()
    End Sub
    Sub New(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287123269)
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordFromDate()
    End Sub
    Sub New(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen)
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287123269)
        End If
        InitTable(fileName, openMode)
        OpenTable()
        WriteRecordFromDate()
    End Sub
#End Region

#Region " Public Properties................................................"
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287123269)
        End Get
    End Property
#End Region

#Region " Private Methods.................................................."
    ''' <summary>
    ''' KeyBuffer begins 4 bytes wide, matching the Int32 date key.
    ''' </summary>
    Private Sub InitTable(ByVal fileName As String, ByVal openMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287123233)
        _record = New VatFlatRateRecord
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(fileName)
        _openMode = openMode
    End Sub
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' Same rebuild order as the other tables. Zap runs only when _fileName has the prefix,
    ''' CreateFile runs under the rebuild name, and a new table opened on that name becomes the
    ''' CompactInto target.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287123282))
        ReIndex = CompactInto(Me, New VatFlatRateTable(GetFolderPath(), ResourceStrings.Lookup(1287123282), _openMode), ResourceStrings.Lookup(1287123282))
    End Function
    ''' <summary>
    ''' The suffix is added only when absent. InitTable replaces the record, and the date key is
    ''' written whatever the open returns.
    ''' </summary>
    Friend Function Open(ByVal fileName As String, ByVal tableName As String, ByVal openMode As DalleNex.btrOpen, ByVal trxId As DalleNex.TransactionIds) As Boolean
        If Not fileName.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            fileName = fileName & ResourceStrings.Lookup(1287122108)
        End If
        If tableName.Length > 0 Then
            _fileName = tableName
        Else
            _fileName = ResourceStrings.Lookup(1287123269)
        End If
        InitTable(fileName, openMode)
        Open = OpenWithModeAndTransaction(openMode, trxId)
        WriteRecordFromDate()
    End Function
    ''' <summary>
    ''' Key 0: the Int32 from-date in bytes 0–3 of KeyBuffer.
    ''' </summary>
    Public Sub WriteFromDate(ByVal dFromDate As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(dFromDate, 0)
    End Sub
    Public Sub SetFromDate(ByVal dFromDate As Integer)
        WriteFromDate(dFromDate)
    End Sub
    Public Sub WriteRecordFromDate()
        WriteFromDate(GetRecord().dFromDate)
    End Sub
#End Region

#Region " Properties......................................................."
    Public Function GetRecord() As DalleNex.IMTAVATFRRecord
        GetRecord = _record
    End Function
    ''' <summary>
    ''' CType throws for any other IMTAVATFRRecord implementation. RecordBuffer is then reassigned
    ''' to the new record's buffer.
    ''' </summary>
    Public Sub SetRecord(ByVal from As DalleNex.IMTAVATFRRecord)
        _record = CType(from, VatFlatRateRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub
#End Region
End Class
