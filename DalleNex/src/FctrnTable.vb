' =================================================================================================
'     This CLASS is a derivative of the TableBase Class.
'     It represents a collection of the FctrnRecord Classes.
' =================================================================================================
Friend NotInheritable Class FctrnTable
  Inherits TableBase


  ''' <summary>
  ''' Current record of this table. Only InitRecord and SetRecord replace it, and each of them then
  ''' reassigns RecordBuffer from the new record's buffer.
  ''' </summary>
  Private _record As FctrnRecord

  ' -------------------------------------------------------------------------------
  Public Sub New()
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287119966)
    ' This constructor neither opens the table nor sets a key. The other constructors call
    ' OpenTable and RefreshBatch after InitRecord.
    InitRecord(String.Empty, btrOpen.Normal)
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287119966)
    InitRecord(strData, btrOpen.Normal)
    OpenTable()
    ' InitRecord must run first. RefreshBatch reads GetRecord(), which stays Nothing until
    ' InitRecord creates the record.
    RefreshBatch()
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String, ByVal eMode As btrOpen)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287119966)
    InitRecord(strData, eMode)
    OpenTable()
    RefreshBatch()
  End Sub

  ' -------------------------------------------------------------------------------
  ' This Routine allows the user to open the file using a differnt file name and in
  ' a specific mode.
  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String, ByVal strTableName As String, ByVal enOpenMode As btrOpen)
    MyBase.New()

    ' An empty name falls back to the default table name. A Nothing name throws on .Length
    ' instead.
    If strTableName.Length > 0 Then
      _fileName = strTableName
    Else
      _fileName = ResourceStrings.Lookup(1287119966)
    End If

    InitRecord(strData, enOpenMode)
    OpenTable()
    RefreshBatch()
  End Sub

  Public Overrides ReadOnly Property TableName() As String
    Get
      Return ResourceStrings.Lookup(1287119966)
    End Get
  End Property

  ''' <summary>
  ''' Creates a new file under the looked-up name and opens it as a second FctrnTable in this
  ''' table's folder with the same open mode, then returns whatever CompactInto reports. CreateFile
  ''' runs before that table is constructed, because its constructor opens the file at once and
  ''' primes its batch key.
  ''' </summary>
  Public Overrides Function ReIndex() As Boolean
    If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then Zap()

    CreateFile(ResourceStrings.Lookup(1287119919))
    Return CompactInto(Me, New FctrnTable(GetFolderPath(), ResourceStrings.Lookup(1287119919), _openMode), ResourceStrings.Lookup(1287119919))
  End Function



  ' -------------------------------------------------------------------------------
  ' <Function>This routine prepares the record and key buffers and the open mode.
  Private Sub InitRecord(ByVal strData As String, ByVal eMode As btrOpen)

    _keyPrefix = ResourceStrings.Lookup(1287119930)
    _record = New FctrnRecord
    RecordBuffer = _record._recordBuffer2

    ' The initial key length of 4 fits index 0, the batch integer. SetLedgerDate and SetSource
    ' pass longer lengths, 8 and 12, to SetIndex.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
    SetFolderPath(strData)
    _openMode = eMode
  End Sub


  Friend Overloads Function OpenWithTransaction(ByVal sData As String, ByVal sTableName As String, ByVal eMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
    ' Appends the looked-up suffix only when it is missing, so a value that already ends with it
    ' is not doubled.
    If Not sData.EndsWith(ResourceStrings.Lookup(1287122108)) Then sData &= ResourceStrings.Lookup(1287122108)
    If sTableName.Length > 0 Then _fileName = sTableName Else _fileName = ResourceStrings.Lookup(1287119966)

    ' InitRecord replaces _record here, so a record obtained earlier through GetRecord is no
    ' longer the table's record. RefreshBatch runs whatever the open returned.
    InitRecord(sData, eMode)
    OpenWithTransaction = OpenWithModeAndTransaction(eMode, eTrxID)
    RefreshBatch()
  End Function


  ' -------------------------------------------------------------------------------
  ' <Procedure>
  Public Sub SetBatch(ByVal plBatch As Integer)
    ' Index 0 is keyed by the batch number alone, a 4-byte integer at key offset 0.
    SetIndex(0, 4)

    KeyBuffer.WriteInt32(plBatch, 0)
  End Sub

  Public Sub SetBatchValue(ByVal plBatch As Integer)
    SetBatch(plBatch)
  End Sub

  Public Sub RefreshBatch()
    ' Each Refresh method rebuilds its key from the current record's fields. After SetRecord, or
    ' after editing those fields, calling the matching Refresh brings the key back in line.
    SetBatch(GetRecord().lBatch)
  End Sub


  Public Sub SetDate(ByVal plDate As Integer)
    SetIndex(1, 4)

    KeyBuffer.WriteInt32(plDate, 0)
  End Sub

  Public Sub SetDateValue(ByVal plDate As Integer)
    SetDate(plDate)
  End Sub

  Public Sub RefreshDate()
    SetDate(GetRecord().dDate)
  End Sub


  Public Sub SetLedgerDate(ByVal psLedger As String, ByVal plDate As Integer)
    ' The index 2 key is 8 bytes: the 2-character ledger at 0 and the date integer at 4, which
    ' leaves bytes 2 and 3 unwritten.
    SetIndex(2, 8)

    KeyBuffer.WriteStringRaw(psLedger, 0, 2)
    KeyBuffer.WriteInt32(plDate, 4)
  End Sub

  Public Sub SetLedgerDateValue(ByVal psLedger As String, ByVal plDate As Integer)
    SetLedgerDate(psLedger, plDate)
  End Sub


  Public Sub RefreshLedgerDate()
    SetLedgerDate(GetRecord().sLedger, GetRecord().dDate)
  End Sub


  Public Sub SetSource(ByVal psSrcCode As String, ByVal plDate As Integer, ByVal plBatch As Integer)
    ' The index 3 key is 12 bytes: the 3-character source code at 0, the date at 4 and the batch
    ' at 8. Byte 3 is not written.
    SetIndex(3, 12)

    KeyBuffer.WriteStringRaw(psSrcCode, 0, 3)
    KeyBuffer.WriteInt32(plDate, 4)
    KeyBuffer.WriteInt32(plBatch, 8)
  End Sub


  Public Sub SetSourceValue(ByVal psSrcCode As String, ByVal plDate As Integer, ByVal plBatch As Integer)
    SetSource(psSrcCode, plDate, plBatch)
  End Sub


  Public Sub RefreshSource()
    SetSource(GetRecord().sSrcCode, GetRecord().dDate, GetRecord().lBatch)
  End Sub


  ' -------------------------------------------------------------------------------
  ' the following methods handles the object's record
  Public Function GetRecord() As IMTAFCTRNRecord
    Return _record
  End Function


  Public Sub SetRecord(ByVal oTran As IMTAFCTRNRecord)
    ' DirectCast throws InvalidCastException for any IMTAFCTRNRecord that is not a FctrnRecord.
    ' Nothing passes the cast and then throws on _recordBuffer2. The key is not refreshed here.
    _record = DirectCast(oTran, FctrnRecord)
    RecordBuffer = _record._recordBuffer2
  End Sub

End Class
