''' <summary>
''' The keys are 0 by lUniqueID, 1 by the 12-byte sCode, and 2 by the 1-byte sDefault. The record
''' object is an AccountSetupRecord handed out as IMTAPCSTSRecord.
''' </summary>
Friend NotInheritable Class ProjectStatusTable
    Inherits TableBase

#Region " Internal record storage... "
    ''' <summary>
    ''' The record whose buffer is the table's RecordBuffer. CommonInit and SetRecord each replace
    ''' it and reassign RecordBuffer in the same step, so the two refer to the same buffer.
    ''' </summary>
    Private mStatusRecord As AccountSetupRecord
#End Region

#Region " Constructor "
    ''' <summary>
    ''' This constructor does not open the file. The Friend OpenTable overload opens it later.
    ''' </summary>
    Public Sub New()
        ' TableName returns the same resource string, so a table built this way uses the default
        ' file name.
        MyBase._fileName = ResourceStrings.Lookup(1287126474)
        Call Me.CommonInit(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal CommissionNumber As String)
        MyBase._fileName = ResourceStrings.Lookup(1287126474)
        Call Me.CommonInit(CommissionNumber, DalleNex.btrOpen.Normal)
        ' OpenTable runs after CommonInit because it depends on the folder path, file name and
        ' open mode stored just before it.
        MyBase.OpenTable()
        ' Primes key 0 from the new record's lUniqueID.
        Me.WriteUniqueId()
    End Sub

    Public Sub New(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._fileName = ResourceStrings.Lookup(1287126474)
        Call Me.CommonInit(CommissionNumber, Mode)
        MyBase.OpenTable()
        Me.WriteUniqueId()
    End Sub

    ''' <summary>
    ''' psDSNName must not be Nothing, because its Length is read; an empty value selects the
    ''' default file name.
    ''' </summary>
    Public Sub New(ByVal CommissionNumber As String, ByVal psDSNName As String, ByVal Mode As btrOpen)
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287126474)
        End If

        Call Me.CommonInit(CommissionNumber, Mode)
        MyBase.OpenTable()
        Me.WriteUniqueId()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126474)
        End Get
    End Property
    ''' <summary>
    ''' A file name that starts with the resource prefix is zapped first. CreateFile then makes the
    ''' target file, a second table opens it with this table's folder path and mode, and the result
    ''' of CompactInto becomes the return value.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If MyBase._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        Call Me.CreateFile(ResourceStrings.Lookup(1287126491))
        Return Me.CompactInto(Me, New ProjectStatusTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287126491), MyBase._openMode), ResourceStrings.Lookup(1287126491))
    End Function
    ''' <summary>
    ''' CommonInit only sets fields and buffers and never touches the file. Every constructor and
    ''' the OpenTable overload call it before any open.
    ''' </summary>
    Private Sub CommonInit(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._keyPrefix = ResourceStrings.Lookup(1287126454)
        ' A fresh record drops any record set earlier through SetRecord.
        Me.mStatusRecord = New AccountSetupRecord
        MyBase.RecordBuffer = Me.mStatusRecord._recordBuffer2
        ' Four bytes are sized for key 0.
        MyBase.KeyBuffer = New RecordBuffer(MyBase._keyPrefix & 0, 4)
        Call MyBase.SetFolderPath(CommissionNumber)
        MyBase._openMode = Mode
    End Sub
#End Region

#Region " Local routines to retrieve and save data... "

    ''' <summary>
    ''' CommissionNumber must not be Nothing, since EndsWith is called on it. The return value is
    ''' the result of OpenWithModeAndTransaction, and key 0 is primed from the fresh record whether
    ''' or not the open succeeded.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal CommissionNumber As String, _
                            ByVal psDSNName As String, _
                            ByVal Mode As DalleNex.btrOpen, _
                            ByVal eTrxId As TransactionIds) As Boolean

        ' The suffix is appended only when missing.
        If Not CommissionNumber.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            CommissionNumber += ResourceStrings.Lookup(1287122108)
        End If

        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287126474)
        End If

        Me.CommonInit(CommissionNumber, Mode)
        OpenTable = Me.OpenWithModeAndTransaction(Mode, eTrxId)
        Me.WriteUniqueId()
    End Function

    ''' <summary>
    ''' Selects key 0 with a length of 4, then writes the id as a 4-byte integer at offset 0 of
    ''' KeyBuffer.
    ''' </summary>
    Public Sub PutUniqueId(ByVal lUniqueID As Integer)
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub

    Public Sub StoreUniqueId(ByVal lUniqueID As Integer)
        Me.PutUniqueId(lUniqueID)
    End Sub

    ''' <summary>
    ''' Reads lUniqueID from the record held at the time of the call, so after SetRecord the key
    ''' follows the new record.
    ''' </summary>
    Public Sub WriteUniqueId()
        Me.PutUniqueId(Me.GetRecord.lUniqueID)
    End Sub

    ''' <summary>
    ''' Key 1 is 12 bytes long, and the code is written raw from offset 0.
    ''' </summary>
    Public Sub PutCode(ByVal sCode As String)
        MyBase.SetIndex(1, 12)
        MyBase.KeyBuffer.WriteStringRaw(sCode, 0, 12)
    End Sub

    Public Sub StoreCode(ByVal sCode As String)
        Me.PutCode(sCode)
    End Sub

    Public Sub WriteCode()
        Me.PutCode(Me.GetRecord.sCode)
    End Sub

    Public Sub PutDefault(ByVal sDefault As String)
        ' Key 2 is a single character at offset 0.
        MyBase.SetIndex(2, 1)
        MyBase.KeyBuffer.WriteStringRaw(sDefault, 0, 1)
    End Sub

    Public Sub StoreDefault(ByVal sDefault As String)
        Me.PutDefault(sDefault)
    End Sub

    Public Sub WriteDefault()
        Me.PutDefault(Me.GetRecord.sDefault)
    End Sub

    ''' <summary>
    ''' Returns the held record itself, so setting its fields changes the buffer the table reads and
    ''' writes.
    ''' </summary>
    Public Function GetRecord() As IMTAPCSTSRecord
        Return Me.mStatusRecord
    End Function

    ''' <summary>
    ''' KeyBuffer is not changed here, so a key that matches the new record needs one of the Write
    ''' methods afterwards.
    ''' </summary>
    Public Sub SetRecord(ByVal StatusRecord As IMTAPCSTSRecord)
        'Populates the record with data
        Me.mStatusRecord = CType(StatusRecord, AccountSetupRecord)
        MyBase.RecordBuffer = Me.mStatusRecord._recordBuffer2
    End Sub

#End Region

End Class
