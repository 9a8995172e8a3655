' =================================================================================================
'     This CLASS is a derivative of the TableBase Class.
'     It represents a collection of the WexplRow Classes.
' =================================================================================================
Friend NotInheritable Class WexplTable
  Inherits TableBase


  ''' <summary>
  ''' Current row. Unlike the record tables, it is typed as the concrete WexplRow, so SetRow needs
  ''' no cast.
  ''' </summary>
  Private _row As WexplRow

  ' -------------------------------------------------------------------------------
  Public Sub New()
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287123808)
    InitRecord(String.Empty, btrOpen.Normal)
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287123808)
    InitRecord(strData, btrOpen.Normal)
    OpenTable()
    ' RefreshKey reads Title from the row that InitRecord creates, so InitRecord has to run before
    ' it.
    RefreshKey()
  End Sub


  ' -------------------------------------------------------------------------------
  Public Sub New(ByVal strData As String, ByVal eMode As btrOpen)
    MyBase.New()

    _fileName = ResourceStrings.Lookup(1287123808)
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
      _fileName = ResourceStrings.Lookup(1287123808)
    End If

    InitRecord(strData, enOpenMode)
    OpenTable()
    RefreshKey()
  End Sub

  Public Overrides ReadOnly Property TableName() As String
    Get
      Return ResourceStrings.Lookup(1287123808)
    End Get
  End Property

  ''' <summary>
  ''' Creates the looked-up file, opens it as a second WexplTable in the same folder with the
  ''' current mode, and returns CompactInto's result. The file is created before that constructor
  ''' opens it.
  ''' </summary>
  Public Overrides Function ReIndex() As Boolean
    If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then Zap()

    CreateFile(ResourceStrings.Lookup(1287123824))
    Return CompactInto(Me, New WexplTable(GetFolderPath(), ResourceStrings.Lookup(1287123824), _openMode), ResourceStrings.Lookup(1287123824))
  End Function


  ' -------------------------------------------------------------------------------
  ' <Function>This routine prepares the record and key buffers and the open mode.
  Private Sub InitRecord(ByVal strData As String, ByVal eMode As btrOpen)

    _keyPrefix = ResourceStrings.Lookup(1287123790)
    _row = New WexplRow
    RecordBuffer = _row._recordBuffer2

    ' 40 bytes, the width of WexplRow.Title, which is the only key field.
    KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 40)
    SetFolderPath(strData)
    _openMode = eMode
  End Sub


  Friend Overloads Function OpenWithTransaction(ByVal sData As String, ByVal sTableName As String, ByVal eMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
    ' The suffix is appended only when absent.
    If Not sData.EndsWith(ResourceStrings.Lookup(1287122108)) Then sData &= ResourceStrings.Lookup(1287122108)
    If sTableName.Length > 0 Then _fileName = sTableName Else _fileName = ResourceStrings.Lookup(1287123808)

    ' Replaces _row with a new row before opening. RefreshKey runs whatever the open returned.
    InitRecord(sData, eMode)
    OpenWithTransaction = OpenWithModeAndTransaction(eMode, eTrxID)
    RefreshKey()
  End Function


  ' -------------------------------------------------------------------------------
  ' <Procedure>
  Public Sub SetKey(ByVal psTitle As String)
    ' Index 0 is keyed by the 40-byte title.
    SetIndex(0, 40)
    KeyBuffer.WriteStringRaw(psTitle, 0, 40)
  End Sub


  ''' <summary>
  ''' Same effect as SetKey.
  ''' </summary>
  Public Sub SetKeyAlias(ByVal psTitle As String)
    SetKey(psTitle)
  End Sub


  Public Sub RefreshKey()
    ' Takes the key from the current row's Title, so it must follow SetRow or a title change.
    SetKey(GetRow().Title())
  End Sub


  ' -------------------------------------------------------------------------------
  ' This method handles the object's record
  Public Function GetRow() As WexplRow
    Return _row
  End Function


  Public Sub SetRow(ByVal oRow As WexplRow)
    ' There is no type or null check. A Nothing row is stored, and the next line then throws
    ' reading its buffer.
    _row = oRow
    RecordBuffer = _row._recordBuffer2
  End Sub

End Class
