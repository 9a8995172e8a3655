' Table wrapper over the workflow file, with keys for three indexes that mix integers and short
' strings at fixed key offsets. Initialise binds a fresh WorkFlowRecord's buffer as the table's
' RecordBuffer and sizes the key buffer for the largest key, 12 bytes. The opening constructors
' and OpenTransactional fill the index-0 key from the current record's account, department and
' batch date. Each key writer has a Set alias and a WriteCurrent form that reads from the current
' record.
Option Strict Off
Option Explicit On
Friend NotInheritable Class WorkflowTable
    Inherits TableBase

    ''' <summary>
    ''' Current record, whose buffer is the table's RecordBuffer. It is replaced by Initialise and
    ''' SetRecord.
    ''' </summary>
    Private mRec As WorkFlowRecord

    Public Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113444)
        ' Builds without opening the file or filling a key.
        Initialise(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal DataPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113444)
        Initialise(DataPath, DalleNex.btrOpen.Normal)
        OpenTable()
        ' Fills the index-0 key from the new record that Initialise has just created.
        WriteCurrentAcctDeptDate()
    End Sub

    Public Sub New(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287113444)
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentAcctDeptDate()
    End Sub

    ''' <summary>
    ''' TableFileName must not be Nothing. An empty name keeps the default file name, while any other
    ''' value replaces it; TableName always returns the default.
    ''' </summary>
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113444)
        End If
        Initialise(DataPath, OpenMode)
        OpenTable()
        WriteCurrentAcctDeptDate()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287113444)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith("~") Then Me.Zap()

        ' CreateFile runs before the target constructor, which opens the same name and fills its
        ' own key before CompactInto runs.
        Me.CreateFile(ResourceStrings.Lookup(1287113460))
        ' The rebuild name is passed as the new table's TableFileName, so a non-empty name makes it
        ' open that file with the same folder and mode.
        ReIndex = Me.CompactInto(Me, New WorkflowTable(GetFolderPath(), ResourceStrings.Lookup(1287113460), _openMode), ResourceStrings.Lookup(1287113460))


    End Function

    Private Sub Initialise(ByVal DataPath As String, ByVal OpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287113410)
        mRec = New WorkFlowRecord
        RecordBuffer = mRec._recordBuffer2
        ' Twelve bytes is the index-0 key length, the longest of the three.
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 12)
        SetFolderPath(DataPath)
        _openMode = OpenMode
    End Sub

    Friend Function OpenTransactional(ByVal DataPath As String, ByVal TableFileName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal thisTrx As DalleNex.TransactionIds) As Boolean
        ' DataPath must not be Nothing. Only this path adds a trailing backslash.
        If Not DataPath.EndsWith("\") Then DataPath = DataPath & "\"
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287113444)
        End If
        ' Any record set through SetRecord is replaced here.
        Initialise(DataPath, OpenMode)
        OpenTransactional = Me.OpenWithModeAndTransaction(OpenMode, thisTrx)
        ' The key is filled even if the open returned False.
        Me.WriteCurrentAcctDeptDate()
    End Function

    '================================================================================================
    'Implement Search facilities supported by this Table Object
    '================================================================================================

    Public Sub WriteAcctDeptDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal lBatchDate As Integer)
        ' Layout: the account as an Int32 at 0–3, the department in 3 bytes at 4–6, and the date
        ' as an Int32 at 8–11. Byte 7 is never written, so it keeps whatever the key buffer held
        ' before.
        Me.SetIndex(0, 12)
        KeyBuffer.WriteInt32(lNLAcct, 0)
        KeyBuffer.WriteStringRaw(sNLDept, 4, 3)
        KeyBuffer.WriteInt32(lBatchDate, 8)
    End Sub
    Public Sub SetAcctDeptDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal lBatchDate As Integer)
        Me.WriteAcctDeptDate(lNLAcct, sNLDept, lBatchDate)
    End Sub

    Public Sub WriteCurrentAcctDeptDate()
        ' dBatchDate is passed into the Integer parameter, and with Option Strict Off any needed
        ' conversion happens at run time.
        Me.WriteAcctDeptDate(CurrentRecord().lNLAcct, CurrentRecord().sNLDept, CurrentRecord().dBatchDate)
    End Sub

    Public Sub WriteIoAcctDept(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
        ' Layout: the IO flag in 1 byte at 0, the account Int32 at 4–7, and the department at
        ' 8–10, for 11 bytes in all. Bytes 1–3 are left as they were.
        Me.SetIndex(1, 11)
        KeyBuffer.WriteStringRaw(sIO, 0, 1)
        KeyBuffer.WriteInt32(lNLAcct, 4)
        KeyBuffer.WriteStringRaw(sNLDept, 8, 3)
    End Sub
    Public Sub SetIoAcctDept(ByVal sIO As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
        Me.WriteIoAcctDept(sIO, lNLAcct, sNLDept)
    End Sub

    Public Sub WriteCurrentIoAcctDept()
        Me.WriteIoAcctDept(CurrentRecord().sIO, CurrentRecord().lNLAcct, CurrentRecord().sNLDept)
    End Sub

    Public Sub WriteIoSource(ByVal sIO As String, ByVal sSource As String)
        ' A 3-byte key: the IO flag at byte 0 and the 2-byte source at bytes 1–2, with no gap
        ' between them.
        Me.SetIndex(2, 3)
        KeyBuffer.WriteStringRaw(sIO, 0, 1)
        KeyBuffer.WriteStringRaw(sSource, 1, 2)
    End Sub
    Public Sub SetIoSource(ByVal sIO As String, ByVal sSource As String)
        Me.WriteIoSource(sIO, sSource)
    End Sub

    Public Sub WriteCurrentIoSource()
        ' Both parts come from the current record at the time of the call.
        Me.WriteIoSource(CurrentRecord().sIO, CurrentRecord().sSource)
    End Sub

    '================================================================================================
    ' Manage Table Object's access to a Record Object
    '================================================================================================

    Public Function CurrentRecord() As DalleNex.IMTWFLOWRecord
        CurrentRecord = mRec
    End Function

    Public Sub SetRecord(ByVal rda As DalleNex.IMTWFLOWRecord)
        ' With Option Strict Off, an argument that is not a WorkFlowRecord throws
        ' InvalidCastException here at run time.
        mRec = rda
        RecordBuffer = mRec._recordBuffer2
    End Sub
End Class
