' Runs a table over WexplRecord with four search keys, indexes 0 to 3: a 40-character id, a 2-byte
' flag, a 4-byte integer and a 12-character customer code. Each Write* method selects its index
' with SetIndex and the key's byte length, then fills KeyBuffer from offset 0. The *FromRecord
' variants read their values from the current record, and each constructor that opens the file
' seeds the id key.
#Region "MTAWEXPL Table"
Friend NotInheritable Class WorkExplodeTable
    Inherits TableBase

    ''' <summary>
    ''' The record whose buffer is RecordBuffer; Initialize and SetRecord replace both together.
    ''' </summary>
    Private _record As WexplRecord

#Region " System-defined Constructors "
    ''' <summary>
    ''' Neither opens the file nor seeds a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287123929)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287123929)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287123929)
        Initialize(folder, mode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub

    ''' <summary>
    ''' An empty fileName falls back to the default; Nothing throws on .Length.
    ''' </summary>
    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287123929)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub
#End Region

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287123929)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only when the name starts with the looked-up prefix. The rows are then compacted
    ''' into a second WorkExplodeTable opened on a newly created alternate-name file.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287123894))
        ReIndex = CompactInto(Me, New WorkExplodeTable(GetFolderPath(), ResourceStrings.Lookup(1287123894), _openMode), ResourceStrings.Lookup(1287123894))
    End Function

    ''' <summary>
    ''' Binds RecordBuffer to a new WexplRecord, dropping any record set earlier.
    ''' </summary>
    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287123845)
        _record = New WexplRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 40)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Appends the separator to folder when it is missing; the id key is written even when the open
    ''' returns False.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287123929)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteUniqueIdFromRecord()
    End Function

    ''' <summary>
    ''' Index 0: the id as a 40-character string, not an integer.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal uniqueId As String)
        SetIndex(0, 40)
        KeyBuffer.WriteStringRaw(uniqueId, 0, 40)
    End Sub

    Public Sub PutUniqueId(ByVal uniqueId As String)
        WriteUniqueId(uniqueId)
    End Sub

    Public Sub WriteUniqueIdFromRecord()
        WriteUniqueId(CurrentRecord().sUniqueID)
    End Sub

    ''' <summary>
    ''' Index 1 is a 2-byte Short key.
    ''' </summary>
    Public Sub WriteCompleteFlag(ByVal completeFlag As Short)
        SetIndex(1, 2)
        KeyBuffer.WriteInt16(completeFlag, 0)
    End Sub

    Public Sub PutCompleteFlag(ByVal completeFlag As Short)
        WriteCompleteFlag(completeFlag)
    End Sub

    Public Sub WriteCompleteFlagFromRecord()
        WriteCompleteFlag(CurrentRecord().bCompleteFlag)
    End Sub

    ''' <summary>
    ''' Index 2: a 4-byte integer at offset 0.
    ''' </summary>
    Public Sub WriteLastError(ByVal lastError As Integer)
        SetIndex(2, 4)
        KeyBuffer.WriteInt32(lastError, 0)
    End Sub

    Public Sub PutLastError(ByVal lastError As Integer)
        WriteLastError(lastError)
    End Sub

    Public Sub WriteLastErrorFromRecord()
        WriteLastError(CurrentRecord().lLastError)
    End Sub

    ''' <summary>
    ''' Index 3: the customer code, 12 characters.
    ''' </summary>
    Public Sub WriteCustomerCode(ByVal customerCode As String)
        SetIndex(3, 12)
        KeyBuffer.WriteStringRaw(customerCode, 0, 12)
    End Sub

    Public Sub PutCustomerCode(ByVal customerCode As String)
        WriteCustomerCode(customerCode)
    End Sub

    Public Sub WriteCustomerCodeFromRecord()
        WriteCustomerCode(CurrentRecord().sCustomerCode)
    End Sub

    ''' <summary>
    ''' Returns the live record, not a copy.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTAWEXPLRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' The argument must be a WexplRecord, or CType throws InvalidCastException.
    ''' </summary>
    Public Sub SetRecord(ByVal record As DalleNex.IMTAWEXPLRecord)
        _record = CType(record, WexplRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
#End Region
