' =================================================================================================
'     This CLASS is a derivative of the TableBase Class.
'     It represents a collection of the FreeTextRecord Classes.
' =================================================================================================
Friend NotInheritable Class FreeTextTable
  Inherits TableBase


  ''' <summary>
  ''' Current FreeTextRecord. Only InitRecord and SetRecord replace it.
  ''' </summary>
  Private _record As FreeTextRecord

  ' -------------------------------------------------------------------------------
  Public Sub New()
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287119896)
    InitRecord(String.Empty, btrOpen.Normal)
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287119896)
    InitRecord(strData, btrOpen.Normal)
    OpenTable()
    ' InitRecord must precede RefreshCode, which reads sCode from the record that InitRecord
    ' creates.
    RefreshCode()
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String, ByVal eMode As btrOpen)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287119896)
    InitRecord(strData, eMode)
    OpenTable()
    RefreshCode()
  End Sub

  ' -------------------------------------------------------------------------------
  ' This Routine allows the user to open the file using a differnt file name and in
  ' a specific mode.
  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String, ByVal strTableName As String, ByVal enOpenMode As btrOpen)
    MyBase.New()

    ' An empty name uses the default table. A Nothing name throws on .Length.
    If strTableName.Length > 0 Then
      _fileName = strTableName
    Else
      _fileName = ResourceStrings.Lookup(1287119896)
    End If

    InitRecord(strData, enOpenMode)
    OpenTable()
    RefreshCode()
  End Sub

  Public Overrides ReadOnly Property TableName() As String
    Get
      Return ResourceStrings.Lookup(1287119896)
    End Get
  End Property

  ''' <summary>
  ''' Same rebuild as the other tables: create the looked-up file, open it as a FreeTextTable in
  ''' this folder with the current mode, and return CompactInto's result. The file exists before
  ''' that constructor opens it.
  ''' </summary>
  Public Overrides Function ReIndex() As Boolean
    If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then Zap()

    CreateFile(ResourceStrings.Lookup(1287120363))
    Return CompactInto(Me, New FreeTextTable(GetFolderPath(), ResourceStrings.Lookup(1287120363), _openMode), ResourceStrings.Lookup(1287120363))
  End Function


  ' -------------------------------------------------------------------------------
  ' <Function>This routine prepares the record and key buffers and the open mode.
  Private Sub InitRecord(ByVal strData As String, ByVal eMode As btrOpen)

    _keyPrefix = ResourceStrings.Lookup(1287120376)
    _record = New FreeTextRecord
    RecordBuffer = _record._recordBuffer2

    ' 19 bytes matches the 19-character sCode, the only key this table sets.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 19)
    SetFolderPath(strData)
    _openMode = eMode
  End Sub


  Friend Overloads Function OpenWithTransaction(ByVal sData As String, ByVal sTableName As String, ByVal eMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
    ' The suffix is added only when missing.
    If Not sData.EndsWith(ResourceStrings.Lookup(1287122108)) Then sData &= ResourceStrings.Lookup(1287122108)
    If sTableName.Length > 0 Then _fileName = sTableName Else _fileName = ResourceStrings.Lookup(1287119896)

    ' Replaces the current record before opening. RefreshCode then runs whatever the open
    ' returned.
    InitRecord(sData, eMode)
    OpenWithTransaction = OpenWithModeAndTransaction(eMode, eTrxID)
    RefreshCode()
  End Function


  ' -------------------------------------------------------------------------------
  ' <Procedure>
  Public Sub SetCode(ByVal psCode As String)
    ' Index 0 is the whole key, with psCode written across all 19 bytes.
    SetIndex(0, 19)
    KeyBuffer.WriteStringRaw(psCode, 0, 19)
  End Sub


  Public Sub SetCodeValue(ByVal psCode As String)
    SetCode(psCode)
  End Sub


  Public Sub RefreshCode()
    ' Rebuilds the key from the current record's code, so it must be called after SetRecord or
    ' after changing sCode.
    SetCode(GetRecord().sCode)
  End Sub


  ' -------------------------------------------------------------------------------
  ' This method handles the object's record
  Public Function GetRecord() As IMTAFFTRecord
    Return _record
  End Function


  Public Sub SetRecord(ByVal oTran As IMTAFFTRecord)
    ' DirectCast rejects other IMTAFFTRecord implementations. A Nothing argument throws when its
    ' buffer is read.
    _record = DirectCast(oTran, FreeTextRecord)
    RecordBuffer = _record._recordBuffer2
  End Sub

End Class
