' =================================================================================================
'     This CLASS is a derivative of the TableBase Class.
'     It represents a collection of the FileRecord Classes.
' =================================================================================================
Friend NotInheritable Class FileTable
  Inherits TableBase


  ''' <summary>
  ''' Current FileRecord. Only InitRecord and SetRecord replace it, and each of them also reassigns
  ''' RecordBuffer from it.
  ''' </summary>
  Private _record As FileRecord

  ' -------------------------------------------------------------------------------
  Public Sub New()
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287120345)
    InitRecord(String.Empty, btrOpen.Normal)
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287120345)
    InitRecord(strData, btrOpen.Normal)
    OpenTable()
    ' RefreshKey depends on the record that InitRecord creates, so the order InitRecord,
    ' OpenTable, RefreshKey must be kept.
    RefreshKey()
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String, ByVal eMode As btrOpen)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287120345)
    InitRecord(strData, eMode)
    OpenTable()
    RefreshKey()
  End Sub

  ' -------------------------------------------------------------------------------
  ' This Routine allows the user to open the file using a differnt file name and in
  ' a specific mode.
  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String, ByVal strTableName As String, ByVal enOpenMode As btrOpen)
    MyBase.New()

    ' An empty name selects the default file. A Nothing name throws on .Length.
    If strTableName.Length > 0 Then
      _fileName = strTableName
    Else
      _fileName = ResourceStrings.Lookup(1287120345)
    End If

    InitRecord(strData, enOpenMode)
    OpenTable()
    RefreshKey()
  End Sub

  Public Overrides ReadOnly Property TableName() As String
    Get
      Return ResourceStrings.Lookup(1287120345)
    End Get
  End Property

  ''' <summary>
  ''' Builds a new file under the looked-up name in the same folder, opens it as a second FileTable
  ''' with the current mode and returns CompactInto's result. CreateFile has to come first, because
  ''' the FileTable constructor opens the file and calls RefreshKey immediately.
  ''' </summary>
  Public Overrides Function ReIndex() As Boolean
    If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then Zap()

    CreateFile(ResourceStrings.Lookup(1287120297))
    Return CompactInto(Me, New FileTable(GetFolderPath(), ResourceStrings.Lookup(1287120297), _openMode), ResourceStrings.Lookup(1287120297))
  End Function


  ' -------------------------------------------------------------------------------
  ' <Function>This routine prepares the record and key buffers and the open mode.
  Private Sub InitRecord(ByVal strData As String, ByVal eMode As btrOpen)

    _keyPrefix = ResourceStrings.Lookup(1287120263)
    _record = New FileRecord
    RecordBuffer = _record._recordBuffer2

    ' 54 bytes is the full index 0 key: a 4-byte key, a 10-byte code and a 40-byte description
    ' laid end to end.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 54)
    SetFolderPath(strData)
    _openMode = eMode
  End Sub


  Friend Overloads Function OpenWithTransaction(ByVal sData As String, ByVal sTableName As String, ByVal eMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
    ' The suffix is added only when absent, so repeated opens do not stack it.
    If Not sData.EndsWith(ResourceStrings.Lookup(1287122108)) Then sData &= ResourceStrings.Lookup(1287122108)
    If sTableName.Length > 0 Then _fileName = sTableName Else _fileName = ResourceStrings.Lookup(1287120345)

    ' This call replaces the current record with a new one before opening. RefreshKey then runs
    ' regardless of the Boolean returned.
    InitRecord(sData, eMode)
    OpenWithTransaction = OpenWithModeAndTransaction(eMode, eTrxID)
    RefreshKey()
  End Function


  ' -------------------------------------------------------------------------------
  ' <Procedure>
  Public Sub SetKey(ByVal psKey As String, ByVal psCode As String, ByVal psDesc As String)
    ' Index 0 composite key: psKey at 0–3, psCode at 4–13 and psDesc at 14–53, filling all 54
    ' bytes.
    SetIndex(0, 54)
    KeyBuffer.WriteStringRaw(psKey, 0, 4)
    KeyBuffer.WriteStringRaw(psCode, 4, 10)
    KeyBuffer.WriteStringRaw(psDesc, 14, 40)
  End Sub

  Public Sub SetKeyValue(ByVal psKey As String, ByVal psCode As String, ByVal psDesc As String)
    SetKey(psKey, psCode, psDesc)
  End Sub

  Public Sub RefreshKey()
    ' The key is rebuilt from the current record's sKey, sCode and sDesc. Each GetRecord call
    ' returns the same _record.
    SetKey(GetRecord().sKey, GetRecord().sCode, GetRecord().sDesc)
  End Sub

  Public Sub SetUniqueId(ByVal plUniqueID As Integer)
    ' Index 1 uses only the 4-byte unique ID.
    SetIndex(1, 4)
    KeyBuffer.WriteInt32(plUniqueID, 0)
  End Sub

  Public Sub SetUniqueIdValue(ByVal plUniqueID As Integer)
    SetUniqueId(plUniqueID)
  End Sub

  Public Sub RefreshUniqueId()
    SetUniqueId(GetRecord().lUniqueID)
  End Sub

  Public Sub SetKeyDate(ByVal psKey As String, ByVal psCode As String, ByVal pdtDateTime As Double)
    ' The index 2 key is 24 bytes: key at 0–3, code at 4–13, then the Double timestamp at 16–23.
    ' Bytes 14 and 15 are not written.
    SetIndex(2, 24)
    KeyBuffer.WriteStringRaw(psKey, 0, 4)
    KeyBuffer.WriteStringRaw(psCode, 4, 10)
    KeyBuffer.WriteDouble(pdtDateTime, 16)
  End Sub

  Public Sub SetKeyDateValue(ByVal psKey As String, ByVal psCode As String, ByVal pdtDateTime As Double)
    SetKeyDate(psKey, psCode, pdtDateTime)
  End Sub

  Public Sub RefreshKeyDate()
    SetKeyDate(GetRecord().sKey, GetRecord().sCode, GetRecord().dtDateTime)
  End Sub


  ' -------------------------------------------------------------------------------
  ' This method handles the object's record
  Public Function GetRecord() As IMTAFILERecord
    Return _record
  End Function


  Public Sub SetRecord(ByVal oFile As IMTAFILERecord)
    ' A record of another IMTAFILERecord type fails the DirectCast. Nothing passes the cast but
    ' throws on the next line.
    _record = DirectCast(oFile, FileRecord)
    RecordBuffer = _record._recordBuffer2
  End Sub

End Class
