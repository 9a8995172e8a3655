' Maps the fields of two fixed-size record layouts onto byte ranges of a RecordBuffer, and wraps
' one layout in a keyed table. ControlRecord and AuditLogRecord each build a RecordBuffer from a
' looked-up name and a byte size, and each accessor reads or writes one typed value at a constant
' offset and width. ControlTable2 owns a ControlRecord and points the inherited RecordBuffer at
' that record's buffer, so TableBase I/O fills or drains that record. Keys are built in a separate
' KeyBuffer, and SetIndex must pick the key and its length before any key bytes are written.
' Path-taking constructors and OpenWithTransaction end by filling key 0 from the current record.
#Region "ControlRecord"
''' <summary>
''' Flat layout inside a 1884-byte buffer. The accessors below address offsets 0 to 879: Int32
''' fields take 4 bytes, Double 8, Int16 2, and each string takes the width given as its last
''' argument.
''' </summary>
Friend NotInheritable Class ControlRecord
    Inherits RecordBase

    Public Sub New()
        MyBase.New()

        ' The second argument is the buffer size in bytes, so every offset plus width used below
        ' has to stay within 1884.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123743), 1884)
    End Sub

    Public Function GetSerial() As Integer
        GetSerial = _recordBuffer2.ReadInt32(0)
    End Function
    Public Sub SetSerial(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 0)
    End Sub
    Public Function GetSequence() As Integer
        GetSequence = _recordBuffer2.ReadInt32(4)
    End Function
    Public Sub SetSequence(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 4)
    End Sub
    Public Function GetCode() As String
        ' Code occupies bytes 8 to 67, right after the two Int32 fields at 0 and 4. Its 60-byte
        ' width matches key 1 of ControlTable2, which SetNameKeyFromRecord fills from this value.
        GetCode = _recordBuffer2.ReadStringRaw(8, 60)
    End Function
    Public Sub SetCode(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 8, 60)
    End Sub
    Public Function GetTitle() As String
        ' Title occupies bytes 68 to 107. Its 40-byte width is the string part of key 2 in
        ' ControlTable2, paired with StartYear.
        GetTitle = _recordBuffer2.ReadStringRaw(68, 40)
    End Function
    Public Sub SetTitle(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 68, 40)
    End Sub
    Public Function GetNotes() As String
        GetNotes = _recordBuffer2.ReadStringRaw(108, 240)
    End Function
    Public Sub SetNotes(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 108, 240)
    End Sub
    Public Function GetRegion() As String
        GetRegion = _recordBuffer2.ReadStringRaw(348, 20)
    End Function
    Public Sub SetRegion(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 348, 20)
    End Sub
    Public Function GetShortCode() As String
        GetShortCode = _recordBuffer2.ReadStringRaw(368, 4)
    End Function
    Public Sub SetShortCode(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 368, 4)
    End Sub
    Public Function GetReference() As String
        GetReference = _recordBuffer2.ReadStringRaw(372, 20)
    End Function
    Public Sub SetReference(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 372, 20)
    End Sub
    Public Function GetStartYear() As Integer
        ' StartYear sits at 392 because Reference ends there (372 + 20). EndYear follows at 396,
        ' and LongText at 400.
        GetStartYear = _recordBuffer2.ReadInt32(392)
    End Function
    Public Sub SetStartYear(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 392)
    End Sub
    Public Function GetEndYear() As Integer
        GetEndYear = _recordBuffer2.ReadInt32(396)
    End Function
    Public Sub SetEndYear(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 396)
    End Sub
    Public Function GetLongText() As String
        GetLongText = _recordBuffer2.ReadStringRaw(400, 256)
    End Function
    Public Sub SetLongText(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 400, 256)
    End Sub
    Public Function GetFlagCount() As Integer
        ' The four Int32 fields at 656, 660, 664 and 668 follow LongText, which ends at 655 (400 +
        ' 256 - 1).
        GetFlagCount = _recordBuffer2.ReadInt32(656)
    End Function
    Public Sub SetFlagCount(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 656)
    End Sub
    Public Function GetMaxLines() As Integer
        GetMaxLines = _recordBuffer2.ReadInt32(660)
    End Function
    Public Sub SetMaxLines(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 660)
    End Sub
    Public Function GetMinLines() As Integer
        GetMinLines = _recordBuffer2.ReadInt32(664)
    End Function
    Public Sub SetMinLines(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 664)
    End Sub
    Public Function GetPeriodCount() As Integer
        GetPeriodCount = _recordBuffer2.ReadInt32(668)
    End Function
    Public Sub SetPeriodCount(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 668)
    End Sub
    Public Function GetRate() As Double
        ' Rate is a Double and spans 672 to 679, so BaseId starts at 680.
        GetRate = _recordBuffer2.ReadDouble(672)
    End Function
    Public Sub SetRate(ByVal Data As Double)
        _recordBuffer2.WriteDouble(Data, 672)
    End Sub
    Public Function GetBaseId() As Integer
        GetBaseId = _recordBuffer2.ReadInt32(680)
    End Function
    Public Sub SetBaseId(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 680)
    End Sub
    Public Function GetMode() As Short
        ' Mode and Flags are 2-byte Int16 values at 684 and 686. Together they fill the gap before
        ' the Int32 Limit at 688.
        GetMode = _recordBuffer2.ReadInt16(684)
    End Function
    Public Sub SetMode(ByVal Data As Short)
        _recordBuffer2.WriteInt16(Data, 684)
    End Sub
    Public Function GetFlags() As Short
        GetFlags = _recordBuffer2.ReadInt16(686)
    End Function
    Public Sub SetFlags(ByVal Data As Short)
        _recordBuffer2.WriteInt16(Data, 686)
    End Sub
    Public Function GetLimit() As Integer
        GetLimit = _recordBuffer2.ReadInt32(688)
    End Function
    Public Sub SetLimit(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 688)
    End Sub
    Public Function GetOpenFlag() As String
        ' OpenFlag, CloseFlag and HoldFlag are one-character strings at 692, 693 and 694.
        GetOpenFlag = _recordBuffer2.ReadStringRaw(692, 1)
    End Function
    Public Sub SetOpenFlag(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 692, 1)
    End Sub
    Public Function GetCloseFlag() As String
        GetCloseFlag = _recordBuffer2.ReadStringRaw(693, 1)
    End Function
    Public Sub SetCloseFlag(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 693, 1)
    End Sub
    Public Function GetHoldFlag() As String
        GetHoldFlag = _recordBuffer2.ReadStringRaw(694, 1)
    End Function
    Public Sub SetHoldFlag(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 694, 1)
    End Sub
    Public Function GetAccountCode() As String
        ' AccountCode spans 696 to 715. CheckNumber follows at 716, then BankName at 720 (12
        ' bytes) and BankAddress at 732 (128 bytes).
        GetAccountCode = _recordBuffer2.ReadStringRaw(696, 20)
    End Function
    Public Sub SetAccountCode(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 696, 20)
    End Sub
    Public Function GetCheckNumber() As Integer
        GetCheckNumber = _recordBuffer2.ReadInt32(716)
    End Function
    Public Sub SetCheckNumber(ByVal Data As Integer)
        _recordBuffer2.WriteInt32(Data, 716)
    End Sub
    Public Function GetBankName() As String
        GetBankName = _recordBuffer2.ReadStringRaw(720, 12)
    End Function
    Public Sub SetBankName(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 720, 12)
    End Sub
    Public Function GetBankAddress() As String
        GetBankAddress = _recordBuffer2.ReadStringRaw(732, 128)
    End Function
    Public Sub SetBankAddress(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 732, 128)
    End Sub
    Public Function GetFooter() As String
        ' Footer spans 860 to 879 and is the highest range addressed in this record.
        GetFooter = _recordBuffer2.ReadStringRaw(860, 20)
    End Function
    Public Sub SetFooter(ByVal Data As String)
        _recordBuffer2.WriteStringRaw(Data, 860, 20)
    End Sub

    '
    ' Duplicate current record
    '
    Public Function Copy() As ControlRecord
        ' The constructor gives the new record its own RecordBuffer, and CopyFrom then fills it
        ' from this record's buffer. The copy therefore never holds the same buffer object as the
        ' original.
        Dim CtlR As New ControlRecord
        CtlR._recordBuffer2.CopyFrom(_recordBuffer2)
        Copy = CtlR
    End Function
    Public Function GetLength() As Integer
        '**
        '**  returns record length
        '**
        GetLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
#End Region

#Region "CSLogRecord"
''' <summary>
''' Implements IMTCSLOGRecord by reading and writing each property straight from a 940-byte buffer.
''' The properties address bytes 0 to 667.
''' </summary>
Friend NotInheritable Class AuditLogRecord
    Inherits RecordBase
    Implements IMTCSLOGRecord

    Public Sub New()
        MyBase.New()

        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113947), 940)
    End Sub

    Public Property sGUID() As String Implements IMTCSLOGRecord.sGUID
        Get

            ' The first 40 bytes hold the GUID string. The Double event time follows at 40 and
            ' occupies 40 to 47.
            sGUID = _recordBuffer2.ReadStringRaw(0, 40)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 40)
        End Set
    End Property
    Public Property dtEventDateTime() As Double Implements IMTCSLOGRecord.dtEventDateTime            ' Event Date Time
        Get

            dtEventDateTime = _recordBuffer2.ReadDouble(40)

        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 40)
        End Set
    End Property
    Public Property iEvent() As Short Implements IMTCSLOGRecord.iEvent            ' Event Type
        Get

            ' iEvent and iResult are 2-byte Int16 values at 48 and 50, so the string fields resume
            ' at 52.
            iEvent = _recordBuffer2.ReadInt16(48)

        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 48)
        End Set
    End Property
    Public Property iResult() As Short Implements IMTCSLOGRecord.iResult            ' Result
        Get

            iResult = _recordBuffer2.ReadInt16(50)

        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, 50)
        End Set
    End Property
    Public Property sWorkstationID() As String Implements IMTCSLOGRecord.sWorkstationID            ' Workstation ID
        Get

            sWorkstationID = _recordBuffer2.ReadStringRaw(52, 128)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 52, 128)
        End Set
    End Property
    Public Property sUserName() As String Implements IMTCSLOGRecord.sUserName          ' User Name
        Get

            ' sUserName starts at 180, which is where the 128-byte sWorkstationID ends (52 + 128).
            sUserName = _recordBuffer2.ReadStringRaw(180, 128)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 180, 128)
        End Set
    End Property
    Public Property sCoName() As String Implements IMTCSLOGRecord.sCoName          ' Company Name
        Get

            sCoName = _recordBuffer2.ReadStringRaw(308, 40)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 308, 40)
        End Set
    End Property
    Public Property sResult() As String Implements IMTCSLOGRecord.sResult            ' Result String
        Get

            ' sResult spans 348 to 667, directly after the 40-byte sCoName at 308.
            sResult = _recordBuffer2.ReadStringRaw(348, 320)

        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 348, 320)
        End Set
    End Property
    '
    ' Duplicate current record
    '
    Public Function Clone() As IMTCSLOGRecord Implements IMTCSLOGRecord.Clone
        ' The return type is the interface, but the object is a new AuditLogRecord whose own
        ' buffer is filled through CopyFrom.
        Dim SlogR As New AuditLogRecord
        SlogR._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = SlogR
    End Function
    Public Function GetLength() As Integer
        '**
        '**  returns record length
        '**
        GetLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
#End Region

#Region "IMTCSLogFile"
''' <summary>
''' Keyed table over ControlRecord. Every open path creates the record in _prOpen and binds it to
''' the inherited RecordBuffer.
''' </summary>
Friend NotInheritable Class ControlTable2

    Inherits TableBase
    ''' <summary>
    ''' Current record. Its buffer is the same object as the inherited RecordBuffer until
    ''' SetCurrentRecord replaces both.
    ''' </summary>
    Private prRecord As ControlRecord

    Public Sub New()
        ' Sets the file name, record, key buffer, empty folder and Normal mode, but does not call
        ' OpenTable or fill a key. Opening is left to the caller.
        MyBase.New()

        _fileName = ResourceStrings.Lookup(1287113964)
        _prOpen(String.Empty, btrOpen.Normal)
    End Sub
    Public Sub New(ByVal mPxPath As String)
        _fileName = ResourceStrings.Lookup(1287113964)
        _prOpen(mPxPath, btrOpen.Normal)
        ' The path-taking constructors open at once, then select key 0 and fill it from the serial
        ' of the freshly created record.
        OpenTable()
        SetFirstIdKeyFromRecord()
    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        _fileName = ResourceStrings.Lookup(1287113964)
        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetFirstIdKeyFromRecord()
    End Sub
    Public Sub New(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen)
        ' A non-empty pOwner replaces the default file name and an empty one falls back to it. A
        ' Nothing pOwner throws at .Length before anything opens.
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287113964)

        _prOpen(mPxPath, mBtrOpen)
        OpenTable()
        SetFirstIdKeyFromRecord()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default looked-up name even when _fileName came from pOwner.
            TableName = ResourceStrings.Lookup(1287113964)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the current file name starts with the looked-up prefix. CreateFile
        ' then makes the target file under a second looked-up name. The target table is built
        ' after this because its constructor opens the file straight away.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()
        CreateFile(ResourceStrings.Lookup(1287113980))
        ' The target table reuses this table's folder and open mode, and takes the new name as
        ' pOwner, which becomes its _fileName. CompactInto's result becomes ReIndex's result.
        ReIndex = CompactInto(Me, New ControlTable2(GetFolderPath(), ResourceStrings.Lookup(1287113980), _openMode), ResourceStrings.Lookup(1287113980))
    End Function

    Private Sub _prOpen(ByVal mPxPath As String, ByVal mBtrOpen As btrOpen)
        ' Every open path runs this, so opening discards any record set earlier through
        ' SetCurrentRecord and starts from a new ControlRecord.
        _keyPrefix = ResourceStrings.Lookup(1287113930)
        prRecord = New ControlRecord
        ' Binding the base RecordBuffer to the record's buffer is what lets CurrentRecord's
        ' accessors see rows the base class reads.
        RecordBuffer = prRecord._recordBuffer2
        ' The key buffer starts at 4 bytes, the width of key 0. The 60- and 44-byte keys depend on
        ' SetIndex being given their length before their bytes are written.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

        SetFolderPath(mPxPath)
        _openMode = mBtrOpen

    End Sub
    Friend Function OpenWithTransaction(ByVal mPxPath As String, ByVal pOwner As String, ByVal mBtrOpen As btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The looked-up suffix is appended only when the path lacks it, so a path that already
        ' ends with it is not doubled.
        If Not mPxPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then mPxPath = mPxPath & ResourceStrings.Lookup(1287122108)
        If pOwner.Length > 0 Then _fileName = pOwner Else _fileName = ResourceStrings.Lookup(1287113964)
        _prOpen(mPxPath, mBtrOpen)
        ' The open result is returned, but key 0 is filled from the record in both the success and
        ' the failure case.
        OpenWithTransaction = OpenWithModeAndTransaction(mBtrOpen, TrxID)
        SetFirstIdKeyFromRecord()
    End Function

    Public Sub SetFirstIdKey(ByVal lValue As Integer)
        ' Key 0 is the 4-byte Int32 that SetFirstIdKeyFromRecord takes from the record's Serial at
        ' offset 0.
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(lValue, 0)
    End Sub
    Public Sub SeekFirstIdKey(ByVal lValue As Integer)
        ' Only builds the key. No lookup happens in this method.
        SetFirstIdKey(lValue)
    End Sub
    Public Sub SetFirstIdKeyFromRecord()
        SetFirstIdKey(CurrentRecord().GetSerial())
    End Sub

    Public Sub SetNameKey(ByVal sValue As String)
        ' Key 1 is 60 bytes, the same width as the Code field.
        SetIndex(1, 60)
        KeyBuffer.WriteStringRaw(sValue, 0, 60)
    End Sub
    Public Sub SeekNameKey(ByVal sValue As String)
        SetNameKey(sValue)
    End Sub
    Public Sub SetNameKeyFromRecord()
        SetNameKey(CurrentRecord().GetCode())
    End Sub

    Public Sub SetCodeDateKey(ByVal sValue As String, ByVal lValue As Integer)
        ' Key 2 is 44 bytes: a 40-byte string at 0 and an Int32 at 40. For example, a title and
        ' start year 2020 fill bytes 0 to 39 and 40 to 43.
        SetIndex(2, 44)
        KeyBuffer.WriteStringRaw(sValue, 0, 40)
        KeyBuffer.WriteInt32(lValue, 40)
    End Sub
    Public Sub SeekCodeDateKey(ByVal sValue As String, ByVal lValue As Integer)
        SetCodeDateKey(sValue, lValue)
    End Sub
    Public Sub SetCodeDateKeyFromRecord()
        ' Built from Title (offset 68) and StartYear (offset 392), not from Code.
        SetCodeDateKey(CurrentRecord().GetTitle(), CurrentRecord().GetStartYear())
    End Sub

    Public Function CurrentRecord() As ControlRecord
        ' Returns the live record object, not a copy, so setters called on it change the buffer
        ' the table reads and writes.
        CurrentRecord = prRecord
    End Function
    Public Sub SetCurrentRecord(ByVal Value As ControlRecord)
        ' Rebinding RecordBuffer keeps base-class I/O on the new record. A Nothing Value throws on
        ' the next line after prRecord has already been replaced.
        prRecord = Value
        RecordBuffer = prRecord._recordBuffer2
    End Sub
End Class
#End Region
