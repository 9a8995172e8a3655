' Maps fixed-length binary records onto typed accessors and pairs record classes with table
' classes that open the data file, build search keys and rebuild the file. Record classes read and
' write values at fixed byte offsets in a RecordBuffer sized in their constructor. Table classes
' hold one record, assign its buffer to the inherited RecordBuffer, and fill the inherited
' KeyBuffer for a chosen key number after calling SetIndex. For every key a Set method writes
' given values, a Put method forwards to it, and a Write method takes the values from the held
' record. Opening runs Initialize, then OpenTable or OpenWithModeAndTransaction, then writes key 0
' from the newly created record; ReIndex creates a target file, opens a second table of the same
' class on it and hands both to CompactInto.
#Region " *** AdvTable ***"

''' <summary>
''' Table over RemittanceAdviceRecord values reached through the IMTARADVRecord interface, with key
''' 0 built from a 10-byte code plus a 16-bit line number and key 1 from a 32-bit batch number.
''' </summary>
Friend NotInheritable Class AdvTable
  Inherits TableBase

  '*****************************************************************************************************
  ' Class Members / Variables
  '*****************************************************************************************************
  Private _myRecord As RemittanceAdviceRecord

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    ' The parameterless form builds the record, the key buffer and Normal mode against an empty
    ' folder path but does not open anything, so a caller has to open the table afterwards, for
    ' example through OpenWithTransaction.
    MyBase.New()

    ' The default name comes from a resource lookup; the other constructors set it the same way
    ' before their open runs.
    _fileName = ResourceStrings.Lookup(1287125001)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub 'New

  Public Sub New(ByVal fName As String)

    ' Opens at once in Normal mode, in the order Initialize, OpenTable, WriteCurrent.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125001)

    Me.Initialize(fName, btrOpen.Normal)
    ' Initialize has just stored the folder path and open mode and built both buffers, so they are
    ' in place before this open runs.
    OpenTable()
    ' Key 0 is filled from the record Initialize just created, so it reflects that new record's
    ' initial buffer contents rather than any stored row.
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    ' Same sequence as the one-argument form, but the caller's mode is stored in _openMode, which
    ' ReIndex later passes on to the table it builds.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125001)

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    ' This form lets a caller open the class under a different file name; ReIndex uses it to open
    ' its rebuild target. A Nothing recordTableName fails on Length with a NullReferenceException
    ' before anything is opened.
    MyBase.New()

    ' An empty string falls back to the default name, so passing "" here behaves like the
    ' two-argument constructor.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287125001)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default looked-up name even when _fileName was replaced by recordTableName or
      ' ddfName, so it can differ from the name the table actually opened.
      Return ResourceStrings.Lookup(1287125001)
    End Get
  End Property

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************

  Public Overrides Function ReIndex() As Boolean

    ' Names that start with a looked-up prefix are zapped before the rebuild; other names go
    ' straight to creating the target.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target file is created before the second table is constructed, because that constructor
    ' calls OpenTable on it straight away. CompactInto then receives this table, the newly opened
    ' table in the same folder with the same mode, and the target name, and its Boolean is what
    ' ReIndex returns.
    CreateFile(ResourceStrings.Lookup(1287125017))

    ' Re-Index
    Return CompactInto(Me, New AdvTable(GetFolderPath(), ResourceStrings.Lookup(1287125017), _openMode), ResourceStrings.Lookup(1287125017))

  End Function

  ''' <summary>
  ''' Resets per-open state. A fresh record replaces any earlier one, including one supplied through
  ''' SetRecord, so a later open discards it.
  ''' </summary>
  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' The key prefix comes from a resource lookup and is used only to name the key buffer below.
    _keyPrefix = ResourceStrings.Lookup(1287125495)
    _myRecord = New RemittanceAdviceRecord()
    ' RecordBuffer has to follow _myRecord; SetRecord repeats this same pairing so the table and
    ' the record accessors stay on one buffer.
    RecordBuffer = _myRecord._recordBuffer2

    ' The key buffer starts at 14 bytes, the length key 0 uses: the 10-byte code at offset 0 and
    ' the 2-byte line at offset 12.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 14)

    ' fname becomes the folder path that GetFolderPath later returns to ReIndex; the parameterless
    ' constructor passes an empty string here.
    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  ''' <summary>
  ''' Opens under a transaction id instead of through OpenTable. A suffix is appended to fName when
  ''' it lacks one. ddfName replaces the default file name when it is non-empty and falls back to
  ''' the default when it is empty. Neither fName nor ddfName may be Nothing, since EndsWith and
  ''' Length are called on them. Returns the open's result.
  ''' </summary>
  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' A name that already ends with the suffix is left unchanged, so reopening with the same path
    ' doesn't stack suffixes; the constructors apply no such suffix.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287125001)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' Initialize runs just before this open, so any record set earlier is discarded. The open's
    ' Boolean is kept as the return value, but WriteCurrent below runs whether or not the open
    ' succeeded.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteCurrent()


  End Function

  Public Sub SetCodeLine( _
      ByVal sCode As String, _
      ByVal iLine As Short _
    )

    ' Selects key 0 with its 14-byte length, then writes the code into bytes 0 to 9 and the line
    ' into bytes 12 and 13. Bytes 10 and 11 are not written by this method and keep whatever the
    ' key buffer already held.
    SetIndex(0, 14)

    ' Setup Key
    KeyBuffer.WriteStringRaw(sCode, 0, 10)
    KeyBuffer.WriteInt16(iLine, 12)

  End Sub

  Public Sub PutCodeLine( _
      ByVal sCode As String, _
      ByVal iLine As Short _
    )

    ' Forwards both values unchanged to SetCodeLine.
    SetCodeLine(sCode, iLine)

  End Sub

  Public Sub WriteCurrent()

    ' Builds key 0 from the held record's sCode and iLine; the opening paths call it right after
    ' the record is created.
    SetCodeLine(GetRecord().sCode, GetRecord().iLine)

  End Sub

  Public Sub SetBatch( _
      ByVal lBatch As Integer _
    )

    ' Key 1 is 4 bytes long and holds only the batch number at offset 0, after SetIndex has been
    ' given the key number and its length.
    SetIndex(1, 4)

    ' Setup Key
    KeyBuffer.WriteInt32(lBatch, 0)

  End Sub

  Public Sub PutBatch( _
      ByVal lBatch As Integer _
    )

    ' Forwards unchanged to SetBatch.
    SetBatch(lBatch)

  End Sub

  Public Sub WriteBatch()

    ' Builds key 1 from the held record's lBatch value.
    SetBatch(GetRecord().lBatch)

  End Sub

  '*****************************************************************************************************
  ' IMTARADVRecord Public Properties & Methods
  '*****************************************************************************************************
  ' Return the record associated with this data object
  Public Function GetRecord() As IMTARADVRecord
    ' Returns the held record typed as the interface; WriteCurrent and WriteBatch read their key
    ' values through this call.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As IMTARADVRecord)
    ' DirectCast accepts only a RemittanceAdviceRecord, so any other IMTARADVRecord implementation
    ' throws InvalidCastException. Nothing passes the cast but then fails with a
    ' NullReferenceException on the next line, leaving _myRecord set to Nothing.
    _myRecord = DirectCast(Value, RemittanceAdviceRecord)
    RecordBuffer = _myRecord._recordBuffer2
  End Sub
End Class

#End Region

#Region " *** IMTARBLRecord ***"

''' <summary>
''' 272-byte record whose properties sit at fixed offsets from 0 to 271. BlTable builds its single
''' key from lID and lLine, which the record holds at offsets 0 and 4.
''' </summary>
Friend NotInheritable Class BlRecord
  Inherits RecordBase
  Implements IMTARBLRecord

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    MyBase.New()
    ' The buffer is 272 bytes, and the last property, the filler at offset 72 with 200 bytes, ends
    ' exactly at its end.
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125444), 272)

  End Sub 'New

  '***************************************************************************************************
  ' Class Properties
  '***************************************************************************************************

  ' Unique Index Value
  Public Property lID() As Integer Implements IMTARBLRecord.lID
    Get
      ' Bytes 0 to 3; BlTable writes this value into the same position of key 0.
      Return _recordBuffer2.ReadInt32(0)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 0)
    End Set
  End Property

  ' Line Number
  Public Property lLine() As Integer Implements IMTARBLRecord.lLine
    Get
      ' Bytes 4 to 7; BlTable puts this value at offset 4 of key 0 as well, so the key keeps the
      ' record's layout.
      Return _recordBuffer2.ReadInt32(4)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 4)
    End Set
  End Property

  ' G/L Account
  Public Property lNLAcct() As Integer Implements IMTARBLRecord.lNLAcct
    Get
      ' 32-bit account number at bytes 8 to 11.
      Return _recordBuffer2.ReadInt32(8)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 8)
    End Set
  End Property

  ' G/L Sub-account
  Public Property sNLDept() As String Implements IMTARBLRecord.sNLDept
    Get
      ' Three-byte slot at 12 to 14, directly followed by the 1-byte type at 15.
      Return _recordBuffer2.ReadStringRaw(12, 3)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 12, 3)
    End Set
  End Property

  ' Object Type
  Public Property sType() As String Implements IMTARBLRecord.sType
    Get
      Return _recordBuffer2.ReadStringRaw(15, 1)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 15, 1)
    End Set
  End Property

  ' Description
  Public Property sDesc() As String Implements IMTARBLRecord.sDesc
    Get
      ' Forty-byte text at 16 to 55; the first amount starts right after it at 56.
      Return _recordBuffer2.ReadStringRaw(16, 40)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 16, 40)
    End Set
  End Property

  ' Amount
  Public Property cAmt() As Decimal Implements IMTARBLRecord.cAmt
    Get
      ' ReadDecimal is given an 8-byte slot here, since the running balance starts at 64.
      Return _recordBuffer2.ReadDecimal(56)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 56)
    End Set
  End Property

  ' Account Running Balance
  Public Property cRBal() As Decimal Implements IMTARBLRecord.cRBal
    Get
      ' Second 8-byte decimal slot at 64 to 71, ending where the filler begins.
      Return _recordBuffer2.ReadDecimal(64)
    End Get
    Set(ByVal Value As Decimal)
      _recordBuffer2.WriteDecimal(Value, 64)
    End Set
  End Property

  ' Unused
  Public Property sUnused() As String Implements IMTARBLRecord.sUnused
    Get
      ' Filler covering bytes 72 to 271; it is read and written like any other string slot, so
      ' Clone carries it along with the rest of the buffer.
      Return _recordBuffer2.ReadStringRaw(72, 200)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 72, 200)
    End Set
  End Property

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************

  ' Return a cloned copy of the record associated with this data object
  Public Function Clone() As IMTARBLRecord Implements IMTARBLRecord.Clone

    ' A new BlRecord is built with its own buffer from the constructor, and CopyFrom then fills
    ' that buffer from this record's buffer.
    Dim ret As New BlRecord()

    ret._recordBuffer2.CopyFrom(_recordBuffer2)
    Return ret

  End Function

  Public Function GetLength() As Integer

    ' The result comes from ComputeChecksum on the buffer rather than from the 272 given to the
    ' constructor.
    Return _recordBuffer2.ComputeChecksum()

  End Function

End Class

#End Region

#Region " *** BlTable ***"

''' <summary>
''' Table over BlRecord values reached through IMTARBLRecord, with one 8-byte key, number 0, made of
''' the record id and the line number.
''' </summary>
Friend NotInheritable Class BlTable
  Inherits TableBase

  '*****************************************************************************************************
  ' Class Members / Variables
  '*****************************************************************************************************
  Private _myRecord As BlRecord

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    ' The parameterless form prepares the record and key buffer in Normal mode without opening the
    ' file.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125460)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub 'New

  Public Sub New(ByVal fName As String)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125460)

    ' Initialize comes first so the folder path, mode and buffers exist before OpenTable, then
    ' WriteCurrent builds key 0 from the new record.
    Me.Initialize(fName, btrOpen.Normal)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125460)

    ' The caller's mode is stored in _openMode here, and ReIndex reuses it for its rebuild target.
    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    MyBase.New()

    ' A non-empty recordTableName replaces the default file name; an empty one keeps the default,
    ' and Nothing throws on Length.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287125460)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default looked-up name regardless of which name was actually opened.
      Return ResourceStrings.Lookup(1287125460)
    End Get
  End Property

  Public Overrides Function ReIndex() As Boolean

    ' The table is zapped first only when its current file name starts with the looked-up prefix.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target is created before the second BlTable is constructed on it, since that constructor
    ' opens the file at once; CompactInto's result becomes the return value.
    CreateFile(ResourceStrings.Lookup(1287125415))

    ' Re-Index
    Return CompactInto(Me, New BlTable(GetFolderPath(), ResourceStrings.Lookup(1287125415), _openMode), ResourceStrings.Lookup(1287125415))

  End Function

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************
  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' A fresh BlRecord replaces any record given earlier through SetRecord.
    _keyPrefix = ResourceStrings.Lookup(1287125428)
    _myRecord = New BlRecord()
    RecordBuffer = _myRecord._recordBuffer2
    ' The key buffer starts at 8 bytes, exactly the length of key 0.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 8)

    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' The suffix is added only when missing, so a path that already ends with it passes through
    ' unchanged; fName and ddfName must not be Nothing.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287125460)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' Initialize has run just before this open, and WriteCurrent below runs whatever the open
    ' returned.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteCurrent()


  End Function

  Public Sub SetIdLine( _
      ByVal lID As Integer, _
      ByVal lLine As Integer _
    )

    ' Key 0 spans 8 bytes: for (12, 3), bytes 0 to 3 receive 12 and bytes 4 to 7 receive 3, in the
    ' encoding WriteInt32 uses.
    SetIndex(0, 8)

    ' Setup Key
    KeyBuffer.WriteInt32(lID, 0)
    KeyBuffer.WriteInt32(lLine, 4)

  End Sub

  Public Sub PutIdLine( _
      ByVal lID As Integer, _
      ByVal lLine As Integer _
    )

    ' Forwards both values unchanged to SetIdLine.
    SetIdLine(lID, lLine)

  End Sub

  Public Sub WriteCurrent()

    ' Builds key 0 from the held record's lID and lLine.
    SetIdLine(GetRecord().lID, GetRecord().lLine)

  End Sub

  '*****************************************************************************************************
  ' IMTARBLRecord Public Properties & Methods
  '*****************************************************************************************************
  ' Return the record associated with this data object
  Public Function GetRecord() As IMTARBLRecord
    ' Returns the held BlRecord typed as IMTARBLRecord; WriteCurrent reads through this call.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As IMTARBLRecord)
    ' DirectCast accepts only a BlRecord, so another IMTARBLRecord implementation throws
    ' InvalidCastException; Nothing passes the cast and then fails on the next line.
    _myRecord = DirectCast(Value, BlRecord)
    RecordBuffer = _myRecord._recordBuffer2
  End Sub

End Class

#End Region

#Region " *** NoteTable2 ***"

''' <summary>
''' Table over NoteRecord2 with a single 4-byte key, number 0, on the note id. GetRecord and
''' SetRecord work with the concrete class, so no cast is involved.
''' </summary>
Friend NotInheritable Class NoteTable2
  Inherits TableBase

  '*****************************************************************************************************
  ' Class Members / Variables
  '*****************************************************************************************************
  Private _myRecord As NoteRecord2

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    ' The parameterless form sets up the record and the 4-byte key buffer but leaves the file
    ' unopened.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125396)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub 'New

  Public Sub New(ByVal fName As String)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125396)

    ' Initialize, then OpenTable, then WriteCurrent, which builds key 0 from the id of the newly
    ' created record.
    Me.Initialize(fName, btrOpen.Normal)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125396)

    ' The caller's mode is stored for later ReIndex calls.
    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    MyBase.New()

    ' A non-empty recordTableName replaces the default name; an empty string keeps it, and Nothing
    ' throws on Length.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287125396)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default name even when another name was opened.
      Return ResourceStrings.Lookup(1287125396)
    End Get
  End Property

  Public Overrides Function ReIndex() As Boolean

    ' Zaps first only when the current file name starts with the looked-up prefix.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target file exists before the second NoteTable2 opens it in its constructor; CompactInto
    ' then copies into it and its result is returned.
    CreateFile(ResourceStrings.Lookup(1287125351))

    ' Re-Index
    Return CompactInto(Me, New NoteTable2(GetFolderPath(), ResourceStrings.Lookup(1287125351), _openMode), ResourceStrings.Lookup(1287125351))

  End Function

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************
  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' A fresh NoteRecord2 replaces any record set earlier, and RecordBuffer is moved to its
    ' buffer.
    _keyPrefix = ResourceStrings.Lookup(1287125364)
    _myRecord = New NoteRecord2()
    RecordBuffer = _myRecord._recordBuffer2
    ' The key buffer is 4 bytes, the size of the id key.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' Adds the looked-up suffix only when fName lacks it; a Nothing fName or ddfName throws before
    ' anything is opened.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287125396)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' The open's Boolean is returned, while WriteCurrent below runs in either case.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteCurrent()


  End Function

  Public Sub SetId( _
      ByVal lID As Integer _
    )

    ' Key 0 is the 4-byte id written at offset 0.
    SetIndex(0, 4)

    ' Setup Key
    KeyBuffer.WriteInt32(lID, 0)

  End Sub

  Public Sub PutId( _
      ByVal lID As Integer _
    )

    ' Forwards unchanged to SetId.
    SetId(lID)

  End Sub

  Public Sub WriteCurrent()

    ' Takes the id through the record's GetId method, which reads bytes 0 to 3 of its buffer.
    SetId(GetRecord().GetId())

  End Sub

  '*****************************************************************************************************
  ' Note Record Public Properties & Methods
  '*****************************************************************************************************
  ' Return the record associated with this data object
  Public Function GetRecord() As NoteRecord2
    ' Returns the held NoteRecord2 object itself; there is no interface layer for this record.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As NoteRecord2)
    ' No cast here; Nothing is stored and the next line then fails with a NullReferenceException.
    _myRecord = Value
    RecordBuffer = _myRecord._recordBuffer2
  End Sub

End Class

#End Region

#Region " *** NoteRecord2 ***"

''' <summary>
''' 4004-byte record with a 32-bit id at offset 0 and a 4000-byte text at offset 4, exposed through
''' Get and Set method pairs instead of properties.
''' </summary>
Friend NotInheritable Class NoteRecord2
  Inherits RecordBase

  '**************************************************************************************************
  ' Class Constructors
  '**************************************************************************************************
  Public Sub New()

    MyBase.New()
    ' 4 bytes of id plus 4000 bytes of text give the 4004-byte buffer length.
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125380), 4004)

  End Sub 'New

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************

  ' Unique Index Value
  Public Function GetId() As Integer
    ' Bytes 0 to 3, the value NoteTable2 puts into its only key.
    Return _recordBuffer2.ReadInt32(0)
  End Function
  Public Sub SetId(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 0)
  End Sub

  ' Memo
  Public Function GetText() As String
    ' Reads the whole 4000-byte slot from offset 4 to the end of the buffer.
    Return _recordBuffer2.ReadStringRaw(4, 4000)
  End Function
  Public Sub SetText(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 4, 4000)
  End Sub

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************

  ' Return a cloned copy of the record associated with this data object
  Public Function Copy() As NoteRecord2

    ' A new record brings its own 4004-byte buffer, which CopyFrom then fills from this one.
    Dim ret As New NoteRecord2()

    ret._recordBuffer2.CopyFrom(_recordBuffer2)
    Return ret

  End Function

  Public Function GetLength() As Integer

    ' Returns ComputeChecksum of the buffer rather than the 4004 given in the constructor.
    Return _recordBuffer2.ComputeChecksum()

  End Function

End Class

#End Region

#Region " *** IMTARBTRecord ***"

''' <summary>
''' 280-byte record with properties at fixed offsets from 0 to 279. BtrTable builds its four keys
''' from lID, from lBatch with lInstanceID, from dtEvent, and from sWho with dtEvent.
''' </summary>
Friend NotInheritable Class BtrRecord
  Inherits RecordBase
  Implements IMTARBTRecord

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    MyBase.New()
    ' Buffer of 280 bytes; the 200-byte filler at offset 80 ends exactly at its end.
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287125316), 280)

  End Sub 'New

  ' Unique Index Value
  Public Property lID() As Integer Implements IMTARBTRecord.lID
    Get
      ' Bytes 0 to 3, the source of BtrTable key 0.
      Return _recordBuffer2.ReadInt32(0)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 0)
    End Set
  End Property

  ' Batch Number
  Public Property lBatch() As Integer Implements IMTARBTRecord.lBatch
    Get
      ' Bytes 4 to 7; BtrTable key 1 places this value first, at key offset 0.
      Return _recordBuffer2.ReadInt32(4)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 4)
    End Set
  End Property

  ' Unique Instance Value
  Public Property lInstanceID() As Integer Implements IMTARBTRecord.lInstanceID
    Get
      ' Bytes 8 to 11; BtrTable key 1 places this value second, at key offset 4.
      Return _recordBuffer2.ReadInt32(8)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 8)
    End Set
  End Property

  ' Batch Date
  Public Property dBatchDate() As Integer Implements IMTARBTRecord.dBatchDate
    Get
      ' The batch date is held as a 32-bit integer at 12 to 15, not as a Date; any conversion
      ' happens outside this class.
      Return _recordBuffer2.ReadInt32(12)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 12)
    End Set
  End Property

  ' Invoice Date
  Public Property dInvDate() As Integer Implements IMTARBTRecord.dInvDate
    Get
      ' Invoice date, also a 32-bit integer, at 16 to 19.
      Return _recordBuffer2.ReadInt32(16)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 16)
    End Set
  End Property

  ' Batch Code
  Public Property sCode() As String Implements IMTARBTRecord.sCode
    Get
      ' Ten-byte code at 20 to 29, followed directly by the 2-byte source at 30.
      Return _recordBuffer2.ReadStringRaw(20, 10)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 20, 10)
    End Set
  End Property

  ' Batch Source
  Public Property sSource() As String Implements IMTARBTRecord.sSource
    Get
      Return _recordBuffer2.ReadStringRaw(30, 2)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 30, 2)
    End Set
  End Property

  ' Batch Type
  Public Property sType() As String Implements IMTARBTRecord.sType
    Get
      Return _recordBuffer2.ReadStringRaw(32, 1)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 32, 1)
    End Set
  End Property

  ' Batch Sub-type
  Public Property sSubType() As String Implements IMTARBTRecord.sSubType
    Get
      Return _recordBuffer2.ReadStringRaw(33, 1)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 33, 1)
    End Set
  End Property

  ' Invoice Number (Matchs the batch code)
  Public Property sInvNum() As String Implements IMTARBTRecord.sInvNum
    Get
      ' Ten-byte slot at 34 to 43; the 32-bit order number follows at 44.
      Return _recordBuffer2.ReadStringRaw(34, 10)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 34, 10)
    End Set
  End Property

  ' Order Number
  Public Property lOrdNo() As Integer Implements IMTARBTRecord.lOrdNo
    Get
      Return _recordBuffer2.ReadInt32(44)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 44)
    End Set
  End Property

  ' Invoice Number
  Public Property lInvNo() As Integer Implements IMTARBTRecord.lInvNo
    Get
      Return _recordBuffer2.ReadInt32(48)
    End Get
    Set(ByVal Value As Integer)
      _recordBuffer2.WriteInt32(Value, 48)
    End Set
  End Property

  ' GMV Credit Card Registration
  Public Property sGMV() As String Implements IMTARBTRecord.sGMV
    Get
      ' Eight-byte text at 52 to 59.
      Return _recordBuffer2.ReadStringRaw(52, 8)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 52, 8)
    End Set
  End Property

  ' Last Update Operator
  Public Property sWho() As String Implements IMTARBTRecord.sWho
    Get
      ' Three-byte operator code at 60 to 62; BtrTable key 3 starts with this value.
      Return _recordBuffer2.ReadStringRaw(60, 3)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 60, 3)
    End Set
  End Property

  ' Last Update Event
  Public Property sEvent() As String Implements IMTARBTRecord.sEvent
    Get
      Return _recordBuffer2.ReadStringRaw(63, 1)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 63, 1)
    End Set
  End Property

  ' Last Update Date & Time
  Public Property dtEvent() As Double Implements IMTARBTRecord.dtEvent
    Get
      ' Eight-byte Double at 64 to 71; BtrTable key 2 uses it alone and key 3 places it after
      ' sWho.
      Return _recordBuffer2.ReadDouble(64)
    End Get
    Set(ByVal Value As Double)
      _recordBuffer2.WriteDouble(Value, 64)
    End Set
  End Property

  ' Majver Version when record created
  Public Property iMajVer() As Short Implements IMTARBTRecord.iMajVer
    Get
      ' Two 16-bit values at 72 and 74 fill bytes 72 to 75.
      Return _recordBuffer2.ReadInt16(72)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 72)
    End Set
  End Property

  ' Minver Version when record created
  Public Property iMinVer() As Short Implements IMTARBTRecord.iMinVer
    Get
      Return _recordBuffer2.ReadInt16(74)
    End Get
    Set(ByVal Value As Short)
      _recordBuffer2.WriteInt16(Value, 74)
    End Set
  End Property

  ' AR Version used to create this record
  Public Property sProdVer() As String Implements IMTARBTRecord.sProdVer
    Get
      ' Three bytes at 76 to 78; byte 79 has no property here, and the filler begins at 80.
      Return _recordBuffer2.ReadStringRaw(76, 3)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 76, 3)
    End Set
  End Property

  ' Unused
  Public Property sUnused() As String Implements IMTARBTRecord.sUnused
    Get
      ' Filler at 80 to 279, copied along with the rest of the buffer by Clone.
      Return _recordBuffer2.ReadStringRaw(80, 200)
    End Get
    Set(ByVal Value As String)
      _recordBuffer2.WriteStringRaw(Value, 80, 200)
    End Set
  End Property

  ' Return a cloned copy of the record associated with this data object
  Public Function Clone() As IMTARBTRecord Implements IMTARBTRecord.Clone

    ' The new BtrRecord's own 280-byte buffer is filled from this one by CopyFrom.
    Dim ret As New BtrRecord()

    ret._recordBuffer2.CopyFrom(_recordBuffer2)
    Return ret

  End Function

  Public Function GetLength() As Integer

    ' Returns ComputeChecksum of the buffer rather than the 280 given in the constructor.
    Return _recordBuffer2.ComputeChecksum()

  End Function
End Class

#End Region

#Region " *** BtrTable ***"

''' <summary>
''' Table over BtrRecord values reached through IMTARBTRecord, with four keys: 0 on lID (4 bytes), 1
''' on batch and instance (8), 2 on event time (8), and 3 on operator code and event time (12).
''' </summary>
Friend NotInheritable Class BtrTable
  Inherits TableBase

  '*****************************************************************************************************
  ' Class Members / Variables
  '*****************************************************************************************************
  Private _myRecord As BtrRecord

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    ' The parameterless form sets up the record and key buffer in Normal mode and does not open
    ' the file.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125332)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub 'New

  Public Sub New(ByVal fName As String)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125332)

    ' Initialize, then OpenTable, then WriteCurrent, which fills key 0 from the new record's lID.
    Me.Initialize(fName, btrOpen.Normal)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287125332)

    ' The caller's mode is kept in _openMode so ReIndex reuses it.
    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    MyBase.New()

    ' A non-empty recordTableName replaces the default name; an empty string keeps it, and Nothing
    ' throws on Length.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287125332)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCurrent()

  End Sub 'New

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default name regardless of the name actually opened.
      Return ResourceStrings.Lookup(1287125332)
    End Get
  End Property

  Public Overrides Function ReIndex() As Boolean

    ' Zaps before rebuilding only when the current name starts with the looked-up prefix.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target is created first because the BtrTable constructed on it opens the file at once;
    ' CompactInto's result is returned.
    CreateFile(ResourceStrings.Lookup(1287125287))

    ' Re-Index
    Return CompactInto(Me, New BtrTable(GetFolderPath(), ResourceStrings.Lookup(1287125287), _openMode), ResourceStrings.Lookup(1287125287))

  End Function

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************
  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' A fresh BtrRecord replaces any record set earlier, and RecordBuffer is moved to its buffer.
    _keyPrefix = ResourceStrings.Lookup(1287125300)
    _myRecord = New BtrRecord()
    RecordBuffer = _myRecord._recordBuffer2
    ' The key buffer starts at 4 bytes, the length of key 0, although keys 1 to 3 pass longer
    ' lengths to SetIndex.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' Adds the looked-up suffix only when fName lacks it; fName and ddfName must not be Nothing.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287125332)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' The open's result is returned, and WriteCurrent below runs whether the open succeeded or
    ' not.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteCurrent()


  End Function

  Public Sub SetId( _
      ByVal lID As Integer _
    )

    ' Key 0 is the 4-byte id at offset 0.
    SetIndex(0, 4)

    ' Setup Key
    KeyBuffer.WriteInt32(lID, 0)

  End Sub

  Public Sub PutId( _
      ByVal lID As Integer _
    )

    ' Forwards unchanged to SetId.
    SetId(lID)

  End Sub

  Public Sub WriteCurrent()

    ' Builds key 0 from the held record's lID.
    SetId(GetRecord().lID)

  End Sub

  Public Sub SetBatchInstance( _
      ByVal lBatch As Integer, _
      ByVal lInstanceID As Integer _
    )

    ' Key 1 is 8 bytes: (7, 2) writes 7 into bytes 0 to 3 and 2 into bytes 4 to 7.
    SetIndex(1, 8)

    ' Setup Key
    KeyBuffer.WriteInt32(lBatch, 0)
    KeyBuffer.WriteInt32(lInstanceID, 4)

  End Sub

  Public Sub PutBatchInstance( _
      ByVal lBatch As Integer, _
      ByVal lInstanceID As Integer _
    )

    ' Forwards both values unchanged to SetBatchInstance.
    SetBatchInstance(lBatch, lInstanceID)

  End Sub

  Public Sub WriteBatchInstance()

    ' Builds key 1 from the held record's lBatch and lInstanceID, the values stored at record
    ' offsets 4 and 8.
    SetBatchInstance(GetRecord().lBatch, GetRecord().lInstanceID)

  End Sub

  Public Sub SetEventTime( _
      ByVal dtEvent As Double _
    )

    ' Key 2 is the 8-byte Double alone, written at offset 0.
    SetIndex(2, 8)

    ' Setup Key
    KeyBuffer.WriteDouble(dtEvent, 0)

  End Sub

  Public Sub PutEventTime( _
      ByVal dtEvent As Double _
    )

    ' Forwards unchanged to SetEventTime.
    SetEventTime(dtEvent)

  End Sub

  Public Sub WriteEventTime()

    ' Builds key 2 from the held record's dtEvent.
    SetEventTime(GetRecord().dtEvent)

  End Sub

  Public Sub SetWhoEvent( _
      ByVal sWho As String, _
      ByVal dtEvent As Double _
    )

    ' Key 3 is 12 bytes: the 3-byte operator code at 0, byte 3 not written by this method, and the
    ' Double at 4 to 11.
    SetIndex(3, 12)

    ' Setup Key
    KeyBuffer.WriteStringRaw(sWho, 0, 3)
    KeyBuffer.WriteDouble(dtEvent, 4)

  End Sub

  Public Sub PutWhoEvent( _
      ByVal sWho As String, _
      ByVal dtEvent As Double _
    )

    ' Forwards both values unchanged to SetWhoEvent.
    SetWhoEvent(sWho, dtEvent)

  End Sub

  Public Sub WriteWhoEvent()

    ' Builds key 3 from the held record's sWho and dtEvent.
    SetWhoEvent(GetRecord().sWho, GetRecord().dtEvent)

  End Sub

  '*****************************************************************************************************
  ' IMTARBTRecord Public Properties & Methods
  '*****************************************************************************************************
  ' Return the record associated with this data object
  Public Function GetRecord() As IMTARBTRecord
    ' Returns the held BtrRecord typed as IMTARBTRecord; the Write methods read their key values
    ' through it.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As IMTARBTRecord)
    ' DirectCast accepts only a BtrRecord, so another IMTARBTRecord implementation throws
    ' InvalidCastException; Nothing passes the cast and then fails on the next line.
    _myRecord = DirectCast(Value, BtrRecord)
    RecordBuffer = _myRecord._recordBuffer2
  End Sub

End Class

#End Region

#Region " *** ControlTable3 ***"

''' <summary>
''' Table over CodeRecord with key 0 on a 32-bit number and key 1 on a 20-byte text; its opening
''' paths fill key 0 through WriteNumber.
''' </summary>
Friend NotInheritable Class ControlTable3
  Inherits TableBase

#Region " Class Members and Variables "
  Private _myRecord As CodeRecord

#End Region

#Region " Class Constructors "
  Public Sub New()

    ' The parameterless form sets up the record and the 4-byte key buffer without opening the
    ' file.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287113844)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub

  Public Sub New(ByVal fName As String)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287113844)

    ' Initialize, then OpenTable, then WriteNumber, which builds key 0 from the new record's id.
    Me.Initialize(fName, btrOpen.Normal)
    OpenTable()
    WriteNumber()

  End Sub

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287113844)

    ' The caller's mode is kept for later ReIndex calls.
    Me.Initialize(fname, aMode)
    OpenTable()
    WriteNumber()

  End Sub

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    MyBase.New()

    ' A non-empty recordTableName replaces the default name; an empty string keeps it, and Nothing
    ' throws on Length.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287113844)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteNumber()

  End Sub

#End Region

#Region " Class Properties "
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default name even when a different name was opened.
      Return ResourceStrings.Lookup(1287113844)
    End Get
  End Property

#End Region

#Region " Class Methods "

  Public Overrides Function ReIndex() As Boolean

    ' Zaps first only when the current file name starts with the looked-up prefix.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target is created before the second ControlTable3 opens it in its constructor;
    ' CompactInto's result is returned.
    CreateFile(ResourceStrings.Lookup(1287113796))

    ' Re-Index
    Return CompactInto(Me, New ControlTable3(GetFolderPath(), ResourceStrings.Lookup(1287113796), _openMode), ResourceStrings.Lookup(1287113796))

  End Function

  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' A fresh CodeRecord replaces any record set earlier, and RecordBuffer is moved to its buffer.
    _keyPrefix = ResourceStrings.Lookup(1287113810)
    _myRecord = New CodeRecord()
    RecordBuffer = _myRecord._recordBuffer2
    ' The key buffer starts at 4 bytes, the length of key 0.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' Adds the looked-up suffix only when fName lacks it; fName and ddfName must not be Nothing.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287113844)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' The open's result is returned; WriteNumber below runs in either case.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteNumber()


  End Function

  Public Sub SetNumber( _
      ByVal lID As Integer _
    )

    ' Key 0 is the 4-byte number at offset 0.
    SetIndex(0, 4)

    ' Setup Key
    KeyBuffer.WriteInt32(lID, 0)

  End Sub

  Public Sub PutNumber( _
      ByVal lID As Integer _
    )

    ' Forwards unchanged to SetNumber.
    SetNumber(lID)

  End Sub

  Public Sub WriteNumber()

    ' Takes key 0 from the record's GetRecordId value.
    SetNumber(GetRecord().GetRecordId())

  End Sub

  Public Sub SetText( _
      ByVal sDeptCode As String _
    )

    ' Key 1 is the 20-byte text at offset 0; this method fills only the key buffer and leaves the
    ' record untouched.
    SetIndex(1, 20)

    ' Setup Key
    KeyBuffer.WriteStringRaw(sDeptCode, 0, 20)

  End Sub

  Public Sub PutText( _
      ByVal sDeptCode As String _
    )

    ' Forwards unchanged to SetText.
    SetText(sDeptCode)

  End Sub

  Public Sub WriteText()

    ' Builds key 1 from the record's GetCode value.
    SetText(GetRecord().GetCode())

  End Sub

#End Region

#Region " Properties & Methods "

  ' Return the record associated with this data object
  Public Function GetRecord() As CodeRecord
    ' Returns the held CodeRecord itself, with no interface layer.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As CodeRecord)
    ' No cast here; Nothing is stored and the next line then fails with a NullReferenceException.
    _myRecord = Value
    RecordBuffer = _myRecord._recordBuffer2
  End Sub

#End Region

End Class

#End Region

#Region " *** NameRecord ***"

''' <summary>
''' 64-byte record with a 32-bit id at offset 0, a 40-byte name at 4 and a 1-byte flag at 44; bytes
''' 45 to 63 have no accessor.
''' </summary>
Friend NotInheritable Class NameRecord
  Inherits RecordBase

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    MyBase.New()
    ' Buffer of 64 bytes, of which the accessors below use the first 45.
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287113763), 64)

  End Sub

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************

  ' Unique Index Value
  Public Function GetId() As Integer
    ' Bytes 0 to 3, used by NameTable keys 0 and 2.
    Return _recordBuffer2.ReadInt32(0)
  End Function
  Public Sub SetId(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 0)
  End Sub

  ' Name
  Public Function GetName() As String
    ' Bytes 4 to 43, used by NameTable keys 1 and 2.
    Return _recordBuffer2.ReadStringRaw(4, 40)
  End Function
  Public Sub SetName(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 4, 40)
  End Sub

  ' Flag
  Public Function GetFlag() As String
    ' Single byte at 44, which no key uses.
    Return _recordBuffer2.ReadStringRaw(44, 1)
  End Function
  Public Sub SetFlag(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 44, 1)
  End Sub

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************

  ' Return a cloned copy of the record associated with this data object
  Public Function Copy() As NameRecord

    ' The new record's own buffer is filled from this one by CopyFrom.
    Dim ret As New NameRecord()

    ret._recordBuffer2.CopyFrom(_recordBuffer2)
    Return ret

  End Function

  Public Function GetLength() As Integer

    ' Returns ComputeChecksum of the buffer rather than the 64 given in the constructor.
    Return _recordBuffer2.ComputeChecksum()

  End Function

End Class

#End Region

#Region " *** NameTable ***"

''' <summary>
''' Table over NameRecord with key 0 on the id (4 bytes), key 1 on the name (40 bytes) and key 2 on
''' id plus name (44 bytes).
''' </summary>
Friend NotInheritable Class NameTable
  Inherits TableBase

  '*****************************************************************************************************
  ' Class Members / Variables
  '*****************************************************************************************************
  Private _myRecord As NameRecord

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    ' The parameterless form sets up the record and key buffer without opening the file.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287113776)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub

  Public Sub New(ByVal fName As String)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287113776)

    ' Initialize, then OpenTable, then WriteId, which builds key 0 from the new record's id.
    Me.Initialize(fName, btrOpen.Normal)
    OpenTable()
    WriteId()

  End Sub

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287113776)

    ' The caller's mode is kept for later ReIndex calls.
    Me.Initialize(fname, aMode)
    OpenTable()
    WriteId()

  End Sub

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    MyBase.New()

    ' A non-empty recordTableName replaces the default name; an empty string keeps it, and Nothing
    ' throws on Length.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287113776)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteId()

  End Sub


  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default name even when another name was opened.
      Return ResourceStrings.Lookup(1287113776)
    End Get
  End Property

  Public Overrides Function ReIndex() As Boolean

    ' Zaps first only when the current file name starts with the looked-up prefix.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target is created before the second NameTable opens it in its constructor; CompactInto's
    ' result is returned.
    CreateFile(ResourceStrings.Lookup(1287113728))

    ' Re-Index
    Return CompactInto(Me, New NameTable(GetFolderPath(), ResourceStrings.Lookup(1287113728), _openMode), ResourceStrings.Lookup(1287113728))

  End Function


  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************
  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' A fresh NameRecord replaces any record set earlier, and RecordBuffer is moved to its buffer.
    _keyPrefix = ResourceStrings.Lookup(1287113758)
    _myRecord = New NameRecord()
    RecordBuffer = _myRecord._recordBuffer2
    ' The key buffer starts at 4 bytes, the length of key 0.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' Adds the looked-up suffix only when fName lacks it; fName and ddfName must not be Nothing.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287113776)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' The open's result is returned; WriteId below runs in either case.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteId()


  End Function

  Public Sub SetId( _
      ByVal lID As Integer _
    )

    ' Key 0 is the 4-byte id at offset 0.
    SetIndex(0, 4)

    ' Setup Key
    KeyBuffer.WriteInt32(lID, 0)

  End Sub

  Public Sub PutId( _
      ByVal lID As Integer _
    )

    ' Forwards unchanged to SetId.
    SetId(lID)

  End Sub

  Public Sub WriteId()

    ' Builds key 0 from the record's GetId value.
    SetId(GetRecord().GetId())

  End Sub

  Public Sub SetName( _
      ByVal sName As String _
    )

    ' Key 1 is the 40-byte name written at key offset 0.
    SetIndex(1, 40)

    ' Setup Key
    KeyBuffer.WriteStringRaw(sName, 0, 40)

  End Sub

  Public Sub PutName( _
      ByVal sName As String _
    )

    ' Forwards unchanged to SetName.
    SetName(sName)

  End Sub

  Public Sub WriteName()

    ' Builds key 1 from the record's GetName value.
    SetName(GetRecord().GetName())

  End Sub

  Public Sub SetIdName( _
      ByVal lID As Integer, _
      ByVal sName As String _
    )

    ' Key 2 places the id at 0 to 3 and the name at 4 to 43, the same offsets the record uses, so
    ' 44 bytes hold both.
    SetIndex(2, 44)

    ' Setup Key
    KeyBuffer.WriteInt32(lID, 0)
    KeyBuffer.WriteStringRaw(sName, 4, 40)

  End Sub

  Public Sub PutIdName( _
      ByVal lID As Integer, _
      ByVal sName As String _
    )

    ' Forwards both values unchanged to SetIdName.
    SetIdName(lID, sName)

  End Sub

  Public Sub WriteIdName()

    ' Builds key 2 from the record's id and name.
    SetIdName(GetRecord().GetId(), GetRecord().GetName())

  End Sub

  '*****************************************************************************************************
  ' Name Record Public Properties & Methods
  '*****************************************************************************************************
  ' Return the record associated with this data object
  Public Function GetRecord() As NameRecord
    ' Returns the held NameRecord itself, with no interface layer.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As NameRecord)
    ' No cast here; Nothing is stored and the next line then fails with a NullReferenceException.
    _myRecord = Value
    RecordBuffer = _myRecord._recordBuffer2
  End Sub

End Class

#End Region

#Region " *** MasterTable ***"

''' <summary>
''' Table over MasterRecord with key 0 on a 32-bit key value and key 1 on a 32-byte code; its
''' opening paths fill key 0 through WriteKey.
''' </summary>
Friend NotInheritable Class MasterTable
  Inherits TableBase

#Region " Class Members and Variables "
  Private _myRecord As MasterRecord
#End Region

#Region " Class Constructors "
  Public Sub New()

    ' The parameterless form sets up the record and key buffer without opening the file.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287114239)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub

  Public Sub New(ByVal fName As String)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287114239)

    ' Initialize, then OpenTable, then WriteKey, which builds key 0 from the new record's GetKey
    ' value.
    Me.Initialize(fName, btrOpen.Normal)
    OpenTable()
    WriteKey()

  End Sub

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287114239)

    ' The caller's mode is kept for later ReIndex calls.
    Me.Initialize(fname, aMode)
    OpenTable()
    WriteKey()

  End Sub

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    MyBase.New()

    ' A non-empty recordTableName replaces the default name; an empty string keeps it, and Nothing
    ' throws on Length.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287114239)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteKey()

  End Sub

#End Region

#Region " Class Properties "
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default name even when a different name was opened.
      Return ResourceStrings.Lookup(1287114239)
    End Get
  End Property

#End Region

#Region " Class Methods "

  Public Overrides Function ReIndex() As Boolean

    ' Zaps first only when the current file name starts with the looked-up prefix.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target is created before the second MasterTable opens it in its constructor;
    ' CompactInto's result is returned.
    CreateFile(ResourceStrings.Lookup(1287114190))

    ' Re-Index
    Return CompactInto(Me, New MasterTable(GetFolderPath(), ResourceStrings.Lookup(1287114190), _openMode), ResourceStrings.Lookup(1287114190))

  End Function


  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' A fresh MasterRecord replaces any record set earlier, and RecordBuffer is moved to its
    ' buffer.
    _keyPrefix = ResourceStrings.Lookup(1287114207)
    _myRecord = New MasterRecord()
    RecordBuffer = _myRecord._recordBuffer2
    ' The key buffer starts at 4 bytes, the length of key 0, though key 1 passes 32 to SetIndex.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' Adds the looked-up suffix only when fName lacks it; fName and ddfName must not be Nothing.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287114239)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' The open's result is returned; WriteKey below runs in either case.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteKey()


  End Function


  Public Sub SetKey( _
      ByVal lKey As Integer _
    )

    ' Key 0 is the 4-byte value at offset 0.
    SetIndex(0, 4)

    ' Setup Key
    KeyBuffer.WriteInt32(lKey, 0)

  End Sub

  Public Sub PutKey( _
      ByVal lKey As Integer _
    )

    ' Forwards unchanged to SetKey.
    SetKey(lKey)

  End Sub

  Public Sub WriteKey()

    ' Builds key 0 from the record's GetKey value, bytes 0 to 3 of its buffer.
    SetKey(GetRecord().GetKey())

  End Sub

  Public Sub SetCode( _
      ByVal sCreditCode As String _
    )

    ' Key 1 is 32 bytes, the same width as the code slot the record keeps at offsets 4 to 35.
    SetIndex(1, 32)

    ' Setup Key
    KeyBuffer.WriteStringRaw(sCreditCode, 0, 32)

  End Sub

  Public Sub PutCode( _
      ByVal sCreditCode As String _
    )

    ' Forwards unchanged to SetCode.
    SetCode(sCreditCode)

  End Sub

  Public Sub WriteCode()

    ' Builds key 1 from the record's GetCode value.
    SetCode(GetRecord().GetCode())

  End Sub

#End Region

#Region " Properties & Methods "

  ' Return the record associated with this data object
  Public Function GetRecord() As MasterRecord
    ' Returns the held MasterRecord itself, with no interface layer.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As MasterRecord)
    ' No cast here; Nothing is stored and the next line then fails with a NullReferenceException.
    _myRecord = Value
    RecordBuffer = _myRecord._recordBuffer2
  End Sub
#End Region

End Class

#End Region

#Region " *** MasterRecord ***"

''' <summary>
''' 1624-byte record read through Get and Set pairs at fixed offsets; the mapped fields end at byte
''' 608, so bytes 609 to 1623 have no accessor here.
''' </summary>
Friend NotInheritable Class MasterRecord
  Inherits RecordBase

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    MyBase.New()
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114223), 1624)

  End Sub

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************

  Public Function GetKey() As Integer
    ' Bytes 0 to 3, the source of MasterTable key 0.
    Return _recordBuffer2.ReadInt32(0)
  End Function
  Public Sub SetKey(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 0)
  End Sub

  Public Function GetCode() As String
    ' Bytes 4 to 35, the source of MasterTable key 1.
    Return _recordBuffer2.ReadStringRaw(4, 32)
  End Function
  Public Sub SetCode(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 4, 32)
  End Sub

  Public Function GetName() As String
    ' Forty-byte text at 36 to 75, followed by another 40-byte text at 76 to 115.
    Return _recordBuffer2.ReadStringRaw(36, 40)
  End Function
  Public Sub SetName(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 36, 40)
  End Sub

  Public Function GetAddress() As String
    Return _recordBuffer2.ReadStringRaw(76, 40)
  End Function
  Public Sub SetAddress(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 76, 40)
  End Sub

  Public Function GetNotes() As String
    ' Sixty-byte text at 116 to 175; single-byte flags and a 12-byte reference then fill 176 to
    ' 191.
    Return _recordBuffer2.ReadStringRaw(116, 60)
  End Function
  Public Sub SetNotes(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 116, 60)
  End Sub

  Public Function GetFlagA() As String
    Return _recordBuffer2.ReadStringRaw(176, 1)
  End Function
  Public Sub SetFlagA(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 176, 1)
  End Sub

  Public Function GetReference() As String
    Return _recordBuffer2.ReadStringRaw(177, 12)
  End Function
  Public Sub SetReference(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 177, 12)
  End Sub

  Public Function GetFlagB() As String
    Return _recordBuffer2.ReadStringRaw(189, 1)
  End Function
  Public Sub SetFlagB(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 189, 1)
  End Sub

  Public Function GetFlagC() As String
    Return _recordBuffer2.ReadStringRaw(190, 1)
  End Function
  Public Sub SetFlagC(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 190, 1)
  End Sub

  Public Function GetFlagD() As String
    Return _recordBuffer2.ReadStringRaw(191, 1)
  End Function
  Public Sub SetFlagD(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 191, 1)
  End Sub

  Public Function GetCount() As Integer
    ' 32-bit value at 192 to 195, directly after the flag at 191.
    Return _recordBuffer2.ReadInt32(192)
  End Function
  Public Sub SetCount(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 192)
  End Sub

  Public Function GetShortValue() As Short
    ' 16-bit value at 196 and 197; two single-byte flags follow at 198 and 199.
    Return _recordBuffer2.ReadInt16(196)
  End Function
  Public Sub SetShortValue(ByVal Value As Short)
    _recordBuffer2.WriteInt16(Value, 196)
  End Sub

  Public Function GetFlagE() As String
    Return _recordBuffer2.ReadStringRaw(198, 1)
  End Function
  Public Sub SetFlagE(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 198, 1)
  End Sub

  Public Function GetFlagF() As String
    Return _recordBuffer2.ReadStringRaw(199, 1)
  End Function
  Public Sub SetFlagF(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 199, 1)
  End Sub

  Public Function GetRemarks() As String
    ' Three-hundred-byte text at 200 to 499; the 32-byte title then runs from 500 to 531.
    Return _recordBuffer2.ReadStringRaw(200, 300)
  End Function
  Public Sub SetRemarks(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 200, 300)
  End Sub

  Public Function GetTitle() As String
    Return _recordBuffer2.ReadStringRaw(500, 32)
  End Function
  Public Sub SetTitle(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 500, 32)
  End Sub

  Public Function GetAmount() As Double
    ' Eight-byte Double at 532 to 539; the 40-byte category starts at 540.
    Return _recordBuffer2.ReadDouble(532)
  End Function
  Public Sub SetAmount(ByVal Value As Double)
    _recordBuffer2.WriteDouble(Value, 532)
  End Sub

  Public Function GetCategory() As String
    Return _recordBuffer2.ReadStringRaw(540, 40)
  End Function
  Public Sub SetCategory(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 540, 40)
  End Sub

  Public Function GetFlagG() As String
    Return _recordBuffer2.ReadStringRaw(580, 1)
  End Function
  Public Sub SetFlagG(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 580, 1)
  End Sub

  Public Function GetFlagH() As String
    Return _recordBuffer2.ReadStringRaw(581, 1)
  End Function
  Public Sub SetFlagH(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 581, 1)
  End Sub

  Public Function GetSmallNumber() As Short
    ' 16-bit value at 582 and 583, directly before the 32-bit sequence at 584.
    Return _recordBuffer2.ReadInt16(582)
  End Function
  Public Sub SetSmallNumber(ByVal Value As Short)
    _recordBuffer2.WriteInt16(Value, 582)
  End Sub

  Public Function GetSequence() As Integer
    Return _recordBuffer2.ReadInt32(584)
  End Function
  Public Sub SetSequence(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 584)
  End Sub

  Public Function GetRate() As Double
    ' Eight-byte Double at 588 to 595, followed by the 32-bit total at 596 to 599.
    Return _recordBuffer2.ReadDouble(588)
  End Function
  Public Sub SetRate(ByVal Value As Double)
    _recordBuffer2.WriteDouble(Value, 588)
  End Sub

  Public Function GetTotal() As Integer
    Return _recordBuffer2.ReadInt32(596)
  End Function
  Public Sub SetTotal(ByVal Value As Integer)
    _recordBuffer2.WriteInt32(Value, 596)
  End Sub

  Public Function GetFlagI() As String
    Return _recordBuffer2.ReadStringRaw(600, 1)
  End Function
  Public Sub SetFlagI(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 600, 1)
  End Sub

  Public Function GetFlagJ() As String
    Return _recordBuffer2.ReadStringRaw(601, 1)
  End Function
  Public Sub SetFlagJ(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 601, 1)
  End Sub

  Public Function GetFlagK() As String
    Return _recordBuffer2.ReadStringRaw(602, 1)
  End Function
  Public Sub SetFlagK(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 602, 1)
  End Sub

  Public Function GetFlagL() As String
    Return _recordBuffer2.ReadStringRaw(603, 1)
  End Function
  Public Sub SetFlagL(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 603, 1)
  End Sub

  Public Function GetShortB() As Short
    ' 16-bit value at 604 and 605, between the flag at 603 and the flags at 606 to 608.
    Return _recordBuffer2.ReadInt16(604)
  End Function
  Public Sub SetShortB(ByVal Value As Short)
    _recordBuffer2.WriteInt16(Value, 604)
  End Sub

  Public Function GetFlagM() As String
    Return _recordBuffer2.ReadStringRaw(606, 1)
  End Function
  Public Sub SetFlagM(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 606, 1)
  End Sub

  Public Function GetFlagN() As String
    Return _recordBuffer2.ReadStringRaw(607, 1)
  End Function
  Public Sub SetFlagN(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 607, 1)
  End Sub

  Public Function GetFlagO() As String
    Return _recordBuffer2.ReadStringRaw(608, 1)
  End Function
  Public Sub SetFlagO(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 608, 1)
  End Sub

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************

  ' Return a cloned copy of the record associated with this data object
  Public Function Copy() As MasterRecord

    ' The new record's own 1624-byte buffer is filled from this one by CopyFrom.
    Dim ret As New MasterRecord()

    ret._recordBuffer2.CopyFrom(_recordBuffer2)
    Return ret

  End Function

  Public Function GetLength() As Integer

    ' Returns ComputeChecksum of the buffer rather than the 1624 given in the constructor.
    Return _recordBuffer2.ComputeChecksum()

  End Function

End Class

#End Region

#Region " *** SegmentRecord ***"
' Record stuff...
Friend NotInheritable Class SegmentRecord
  Inherits RecordBase

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    ' 264-byte record with two 5-byte codes at 0 and 5, two 16-bit values at 10 and 12, a 3-byte
    ' code at 14 and a 247-byte text at 17; 17 plus 247 gives the 264-byte length.
    MyBase.New()
    _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287114159), 264)

  End Sub

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************

  Public Function GetCodeA() As String
    ' Bytes 0 to 4, the only value SegmentTable puts into its key.
    Return _recordBuffer2.ReadStringRaw(0, 5)
  End Function
  Public Sub SetCodeA(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 0, 5)
  End Sub

  Public Function GetCodeB() As String
    ' Bytes 5 to 9, directly after the first code.
    Return _recordBuffer2.ReadStringRaw(5, 5)
  End Function
  Public Sub SetCodeB(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 5, 5)
  End Sub

  Public Function GetShortA() As Short
    ' 16-bit values at 10 and 12 fill bytes 10 to 13.
    Return _recordBuffer2.ReadInt16(10)
  End Function
  Public Sub SetShortA(ByVal Value As Short)
    _recordBuffer2.WriteInt16(Value, 10)
  End Sub

  Public Function GetShortB() As Short
    Return _recordBuffer2.ReadInt16(12)
  End Function
  Public Sub SetShortB(ByVal Value As Short)
    _recordBuffer2.WriteInt16(Value, 12)
  End Sub

  Public Function GetCodeC() As String
    ' Three-byte code at 14 to 16.
    Return _recordBuffer2.ReadStringRaw(14, 3)
  End Function
  Public Sub SetCodeC(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 14, 3)
  End Sub

  Public Function GetDetail() As String
    ' Reads from offset 17 to the end of the 264-byte buffer.
    Return _recordBuffer2.ReadStringRaw(17, 247)
  End Function
  Public Sub SetDetail(ByVal Value As String)
    _recordBuffer2.WriteStringRaw(Value, 17, 247)
  End Sub

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************

  ' Return a cloned copy of the record associated with this data object
  Public Function Copy() As SegmentRecord

    ' The new record's own buffer is filled from this one by CopyFrom.
    Dim ret As New SegmentRecord()

    ret._recordBuffer2.CopyFrom(_recordBuffer2)
    Return ret

  End Function

  Public Function GetLength() As Integer

    ' Returns ComputeChecksum of the buffer rather than the 264 given in the constructor.
    Return _recordBuffer2.ComputeChecksum()

  End Function
End Class
#End Region

#Region " *** SegmentTable ***"
' Data Access stuff...
Friend NotInheritable Class SegmentTable
  Inherits TableBase

  '*****************************************************************************************************
  ' Class Members / Variables
  '*****************************************************************************************************
  Private _myRecord As SegmentRecord

  '*****************************************************************************************************
  ' Class Constructors
  '*****************************************************************************************************
  Public Sub New()

    ' Table over SegmentRecord with a single 5-byte key on its first code. The parameterless form
    ' prepares the record and key buffer but leaves the file unopened.
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287114175)

    Me.Initialize(String.Empty, btrOpen.Normal)

  End Sub 'New

  Public Sub New(ByVal fName As String)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287114175)

    ' Initialize, then OpenTable, then WriteCodeA, which builds the key from the new record's
    ' first code.
    Me.Initialize(fName, btrOpen.Normal)
    OpenTable()
    WriteCodeA()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal aMode As btrOpen)

    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287114175)

    ' The caller's mode is kept for later ReIndex calls.
    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCodeA()

  End Sub 'New

  Public Sub New(ByVal fname As String, ByVal recordTableName As String, ByVal aMode As btrOpen)

    MyBase.New()

    ' A non-empty recordTableName replaces the default name; an empty string keeps it, and Nothing
    ' throws on Length.
    If (recordTableName.Length > 0) Then
      _fileName = recordTableName
    Else
      _fileName = ResourceStrings.Lookup(1287114175)
    End If

    Me.Initialize(fname, aMode)
    OpenTable()
    WriteCodeA()

  End Sub 'New

  '*****************************************************************************************************
  ' Class Properties
  '*****************************************************************************************************
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Returns the default name even when another name was opened.
      Return ResourceStrings.Lookup(1287114175)
    End Get
  End Property

  Public Overrides Function ReIndex() As Boolean

    ' Zaps first only when the current file name starts with the looked-up prefix.
    If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then Zap()

    ' The target is created before the second SegmentTable opens it in its constructor;
    ' CompactInto's result is returned.
    CreateFile(ResourceStrings.Lookup(1287114126))

    ' Re-Index
    Return CompactInto(Me, New SegmentTable(GetFolderPath(), ResourceStrings.Lookup(1287114126), _openMode), ResourceStrings.Lookup(1287114126))

  End Function

  '*****************************************************************************************************
  ' Class Methods
  '*****************************************************************************************************
  Private Sub Initialize(ByVal fname As String, ByVal aMode As btrOpen)

    ' A fresh SegmentRecord replaces any record set earlier, and RecordBuffer is moved to its
    ' buffer.
    _keyPrefix = ResourceStrings.Lookup(1287114143)
    _myRecord = New SegmentRecord()
    RecordBuffer = _myRecord._recordBuffer2
    ' The key buffer is 5 bytes, the width of the first code slot.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 5)

    SetFolderPath(fname)
    _openMode = aMode

  End Sub

  Friend Overloads Function OpenWithTransaction( _
      ByVal fName As String, _
      ByVal ddfName As String, _
      ByVal aMode As btrOpen, _
      ByVal trackingID As TransactionIds _
    ) As Boolean

    ' Adds the looked-up suffix only when fName lacks it; fName and ddfName must not be Nothing.
    If Not (fName.EndsWith(ResourceStrings.Lookup(1287122108))) Then fName = fName & ResourceStrings.Lookup(1287122108)
    If (ddfName.Length > 0) Then
      _fileName = ddfName
    Else
      _fileName = ResourceStrings.Lookup(1287114175)
    End If

    ' File Opening Mode
    Me.Initialize(fName, aMode)
    ' The open's result is returned; WriteCodeA below runs in either case.
    OpenWithTransaction = OpenWithModeAndTransaction(aMode, trackingID)
    WriteCodeA()


  End Function

  Public Sub SetCodeA( _
      ByVal sCode As String _
    )

    ' Key 0 is the 5-byte code at offset 0, mirroring bytes 0 to 4 of the record.
    SetIndex(0, 5)

    ' Setup Key
    KeyBuffer.WriteStringRaw(sCode, 0, 5)

  End Sub

  Public Sub PutCodeA( _
      ByVal sCode As String _
    )

    ' Forwards unchanged to SetCodeA.
    SetCodeA(sCode)

  End Sub

  Public Sub WriteCodeA()

    ' Builds key 0 from the record's first code.
    SetCodeA(GetRecord().GetCodeA())

  End Sub

  ' Return the record associated with this data object
  Public Function GetRecord() As SegmentRecord
    ' Returns the held SegmentRecord itself, with no interface layer.
    Return _myRecord
  End Function

  ' Sets the record associated with this data object
  Public Sub SetRecord(ByVal Value As SegmentRecord)
    ' No cast here; Nothing is stored and the next line then fails with a NullReferenceException.
    _myRecord = Value
    RecordBuffer = _myRecord._recordBuffer2
  End Sub

End Class

#End Region
