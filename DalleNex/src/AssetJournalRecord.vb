''' <summary>
''' Fixed 200-byte asset journal record. The mapped fields end at 48 (lJnlType, 44 + 4), and the
''' rest of the buffer has no property.
''' </summary>
Friend NotInheritable Class AssetJournalRecord
    Inherits RecordBase
    Implements DalleNex.IMTAFARTRecord

#Region " Construction/Destruction........................................."
    ''' <summary>
    ''' Each instance owns one 200-byte buffer. Every property below reads and writes it at a fixed
    ''' offset, so changing one width or offset would shift all the fields after it.
    ''' </summary>
    Sub New()
        ' Clone builds its copy through this constructor, so the source and the copy both have
        ' buffers of the same 200-byte size.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121772), 200)
    End Sub
#End Region

#Region " Public Properties................................................."
    ''' <summary>
    ''' lUniqueID takes bytes 0 to 3, and lAssetID follows at 4 to 7.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements DalleNex.IMTAFARTRecord.lUniqueID
        Get
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property lAssetID() As Integer Implements DalleNex.IMTAFARTRecord.lAssetID
        Get
            lAssetID = _recordBuffer2.ReadInt32(4)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 4)
        End Set
    End Property
    ''' <summary>
    ''' The 20-character description fills 8 to 27, which places lBatch at 28.
    ''' </summary>
    Public Property sJnlDesc() As String Implements DalleNex.IMTAFARTRecord.sJnlDesc
        Get
            sJnlDesc = _recordBuffer2.ReadStringRaw(8, 20)
        End Get
        Set(ByVal Value As String)
            ' The getter and the setter both use offset 8 and width 20, so they must be changed
            ' together.
            _recordBuffer2.WriteStringRaw(Value, 8, 20)
        End Set
    End Property
    Public Property lBatch() As Integer Implements DalleNex.IMTAFARTRecord.lBatch
        Get
            lBatch = _recordBuffer2.ReadInt32(28)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 28)
        End Set
    End Property
    ''' <summary>
    ''' The 8-byte Decimal at 32 ends at 40, where dBatchDate starts.
    ''' </summary>
    Public Property JournalAmount() As Decimal Implements DalleNex.IMTAFARTRecord.JournalAmount
        Get
            JournalAmount = _recordBuffer2.ReadDecimal(32)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 32)
        End Set
    End Property
    ''' <summary>
    ''' The stored value is a 4-byte integer at 40 to 43, and the getter returns it without any
    ''' conversion to a date type.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements DalleNex.IMTAFARTRecord.dBatchDate
        Get
            dBatchDate = _recordBuffer2.ReadInt32(40)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 40)
        End Set
    End Property
    Public Property lJnlType() As Integer Implements DalleNex.IMTAFARTRecord.lJnlType
        Get
            ' Bytes 44 to 47 hold the last mapped field, so a new field would begin at 48.
            lJnlType = _recordBuffer2.ReadInt32(44)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 44)
        End Set
    End Property
#End Region

#Region " Public Methods..................................................."
    ''' <summary>
    ''' The clone gets its own buffer from the AssetJournalRecord constructor, filled through
    ''' CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAFARTRecord Implements DalleNex.IMTAFARTRecord.Clone
        Dim _clone As New AssetJournalRecord
        _clone._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = _clone
    End Function
    ''' <summary>
    ''' The result comes from the buffer's ComputeChecksum, not from the 200 given to the
    ''' constructor.
    ''' </summary>
    Public Function AssetJournalRecordSize() As Integer
        AssetJournalRecordSize = _recordBuffer2.ComputeChecksum()
    End Function
#End Region
End Class
