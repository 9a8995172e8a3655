' Pairs a table class, keyed on user plus program, with the 274-byte record class it reads and
' writes. The table binds its RecordBuffer to the current record's buffer, so properties set
' through CurrentRecord are what the table sees. Its one key, index 0, takes the record's first
' two fields in the same order as in the record. The record maps fixed offsets to two strings,
' several integer and Short fields, two single characters and three ten-slot arrays reached by
' index.
#Region "MTAPROF Table"
Friend NotInheritable Class ProfileTable
    Inherits TableBase

    ''' <summary>
    ''' The current record, kept in step with RecordBuffer by Initialize and SetRecord.
    ''' </summary>
    Private _record As ProfileRecord

#Region " System-defined Constructors "
    ''' <summary>
    ''' No open and no key seeding here.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287126901)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287126901)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteUserAndProgramFromRecord()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287126901)
        Initialize(folder, mode)
        OpenTable()
        WriteUserAndProgramFromRecord()
    End Sub

    ''' <summary>
    ''' An empty fileName falls back to the default; Nothing throws on .Length.
    ''' </summary>
    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287126901)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteUserAndProgramFromRecord()
    End Sub
#End Region

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126901)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only for names starting with the looked-up prefix. The data is then copied by
    ''' CompactInto into a second ProfileTable opened on a newly created file under the alternate
    ''' name.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287126853))
        ReIndex = CompactInto(Me, New ProfileTable(GetFolderPath(), ResourceStrings.Lookup(1287126853), _openMode), ResourceStrings.Lookup(1287126853))
    End Function

    ''' <summary>
    ''' Builds a fresh ProfileRecord on every call, so a record supplied earlier through SetRecord
    ''' is dropped and RecordBuffer is rebound.
    ''' </summary>
    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126867)
        _record = New ProfileRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 12)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Adds the separator to folder when it is missing and opens with the transaction id; the key
    ''' is seeded whatever the open returns.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287126901)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteUserAndProgramFromRecord()
    End Function

    ''' <summary>
    ''' Index 0, 12 bytes: user in 0–7 and program in 8–11, laid out like the record's bytes 0–11.
    ''' </summary>
    Public Sub WriteUserAndProgram(ByVal user As String, ByVal program As String)
        SetIndex(0, 12)
        KeyBuffer.WriteStringRaw(user, 0, 8)
        KeyBuffer.WriteStringRaw(program, 8, 4)
    End Sub

    Public Sub PutUserAndProgram(ByVal user As String, ByVal program As String)
        WriteUserAndProgram(user, program)
    End Sub

    Public Sub WriteUserAndProgramFromRecord()
        WriteUserAndProgram(CurrentRecord().sUser, CurrentRecord().sProg)
    End Sub

    ''' <summary>
    ''' Returns the live record, not a copy.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTAPROFRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' The argument must be a ProfileRecord or CType throws InvalidCastException; Nothing fails on
    ''' the next line.
    ''' </summary>
    Public Sub SetRecord(ByVal record As DalleNex.IMTAPROFRecord)
        _record = CType(record, ProfileRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
#End Region

#Region "MTAPROF Record"
''' <summary>
''' Layout: user 0–7 and program 8–11, two 4-byte integers at 12 and 16, three 2-byte Shorts at 20,
''' 22 and 24, one-character fields at 26 and 27, then arrays based at 28, 48 and 88.
''' </summary>
Friend NotInheritable Class ProfileRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPROFRecord

#Region " System-defined Constructors "
    Sub New()
        ' 274 bytes; with ten 10-character string slots, the last array ends at byte 187, so these
        ' properties leave bytes 188–273 unaddressed.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126884), 274)
    End Sub
#End Region

#Region " COM Component Property IMTAPROFRecord sUser "
    Public Property sUser() As String Implements DalleNex.IMTAPROFRecord.sUser
        Get
            sUser = _recordBuffer2.ReadStringRaw(0, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 8)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord sProg "
    Public Property sProg() As String Implements DalleNex.IMTAPROFRecord.sProg
        Get
            sProg = _recordBuffer2.ReadStringRaw(8, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 8, 4)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord iTop "
    ''' <summary>
    ''' Top and Left are 4-byte Integers, while the three fields below are 2-byte Shorts; changing a
    ''' type or width means moving every later offset.
    ''' </summary>
    Public Property iTop() As Integer Implements DalleNex.IMTAPROFRecord.iTop
        Get
            iTop = _recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 12)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord iLeft "
    Public Property iLeft() As Integer Implements DalleNex.IMTAPROFRecord.iLeft
        Get
            iLeft = _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord iWidth "
    Public Property iWidth() As Short Implements DalleNex.IMTAPROFRecord.iWidth
        Get
            iWidth = _recordBuffer2.ReadInt16(20)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 20)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord iHeight "
    Public Property iHeight() As Short Implements DalleNex.IMTAPROFRecord.iHeight
        Get
            iHeight = _recordBuffer2.ReadInt16(22)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 22)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord iWindowState "
    Public Property iWindowState() As Short Implements DalleNex.IMTAPROFRecord.iWindowState
        Get
            iWindowState = _recordBuffer2.ReadInt16(24)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 24)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord sParmset "
    ''' <summary>
    ''' A single character at byte 26; the next field starts at 27.
    ''' </summary>
    Public Property sParmset() As String Implements DalleNex.IMTAPROFRecord.sParmset
        Get
            sParmset = _recordBuffer2.ReadStringRaw(26, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 26, 1)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord sUnused "
    Public Property sUnused() As String Implements DalleNex.IMTAPROFRecord.sUnused
        Get
            sUnused = _recordBuffer2.ReadStringRaw(27, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 27, 1)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord iIntParm "
    ''' <summary>
    ''' Ten Short slots based at byte 28. The next array's base of 48 leaves exactly 20 bytes, two
    ''' per slot, and the trailing 1 and 10 are passed as the index bounds.
    ''' </summary>
    Public Property iIntParm(ByVal index As Integer) As Short
        Get
            iIntParm = _recordBuffer2.ReadShortField(28, index, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteShortField(Value, 28, index, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord lLngParm "
    ''' <summary>
    ''' Ten 4-byte Integer slots based at 48; 88 − 48 = 40 bytes, which matches ten slots.
    ''' </summary>
    Public Property lLngParm(ByVal index As Integer) As Integer Implements DalleNex.IMTAPROFRecord.lLngParm
        Get
            lLngParm = _recordBuffer2.ReadIntField(48, index, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteIntField(Value, 48, index, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROFRecord sStrParm "
    ''' <summary>
    ''' Ten string slots, each passed a width of 10, based at 88, so together they span 100 bytes,
    ''' up to byte 187.
    ''' </summary>
    Public Property sStrParm(ByVal index As Integer) As String Implements DalleNex.IMTAPROFRecord.sStrParm
        Get
            sStrParm = _recordBuffer2.ReadStringField(88, index, 10, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 88, index, 10, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property 'sStrParm 
#End Region

    ''' <summary>
    ''' The clone owns a new buffer filled by CopyFrom, so it is separate from the buffer a table
    ''' may be bound to.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPROFRecord Implements DalleNex.IMTAPROFRecord.Clone
        Dim lCloneProfile As ProfileRecord = New ProfileRecord()
        lCloneProfile._recordBuffer2.CopyFrom(Me._recordBuffer2) ' Update the memory buffer
        Clone = CType(lCloneProfile, DalleNex.IMTAPROFRecord)
    End Function

    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region
