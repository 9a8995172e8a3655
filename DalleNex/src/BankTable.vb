' Wraps one fixed-layout table of bank account records. Each constructor picks the file name and
' calls InitializeTable to bind a fresh record's buffer and a key buffer; every constructor except
' the parameterless one then opens the file and loads key one from the current record. Key setters
' first choose an index through SetIndex, which may replace KeyBuffer, and then write key fields
' at fixed offsets for the inherited Find methods to use. GetRecord and SetRecord swap the record
' whose buffer TableBase uses as RecordBuffer. ReIndex rebuilds the file by copying every record
' into a companion file that then takes its name.
Option Explicit On

Friend NotInheritable Class BankTable
    Inherits TableBase

    ''' <summary>
    ''' Leaves the table closed: buffers are bound but no open follows, so any key setter here would
    ''' throw from SetIndex until the table is opened.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287122171)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens in normal mode; SetKeyOneFromRecord must come after OpenTable because SetIndex throws
    ''' on a closed table.
    ''' </summary>
    Public Sub New(ByVal Path As String)
        _fileName = ResourceStrings.Lookup(1287122171)
        InitializeTable(Path, btrOpen.Normal)
        OpenTable()
        SetKeyOneFromRecord()
    End Sub

    Public Sub New(ByVal Path As String, ByVal eOpen As btrOpen)
        _fileName = ResourceStrings.Lookup(1287122171)
        InitializeTable(Path, eOpen)
        OpenTable()
        SetKeyOneFromRecord()
    End Sub

    ''' <summary>
    ''' An empty fName falls back to the default file name; a Nothing fName throws on .Length.
    ''' </summary>
    Public Sub New(ByVal Path As String, ByVal fName As String, ByVal eOpen As btrOpen)
        If fName.Length > 0 Then
            _fileName = fName
        Else
            _fileName = ResourceStrings.Lookup(1287122171)
        End If
        InitializeTable(Path, eOpen)
        OpenTable()
        SetKeyOneFromRecord()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''
    '''	Properties
    ''''''''''''''''''''''''''''''''''''''''''''

    Private _record As BankAccountRecord

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287122171)
        End Get
    End Property

    ''' <summary>
    ''' If the file name starts with the looked-up prefix, Zap first recreates the file empty;
    ''' CreateFile then makes the companion file, and CompactInto copies every record into a
    ''' BankTable opened on it and swaps the files.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        Me.CreateFile(ResourceStrings.Lookup(1287122129))
        Return MyBase.CompactInto(Me, New BankTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287122129), Me._openMode), ResourceStrings.Lookup(1287122129))
    End Function

    ''' <summary>
    ''' Shared by all constructors and OpenTableFile. It replaces _record each time, so a record set
    ''' earlier through SetRecord is dropped.
    ''' </summary>
    Private Sub InitializeTable(ByVal dbDir As String, ByVal octMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122095)

        _record = New BankAccountRecord
        RecordBuffer = _record._recordBuffer2
        ' Sized at 2 bytes to match key one, because SetIndex builds a new key buffer only when
        ' the index changes.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 2)

        SetFolderPath(dbDir)

        _openMode = octMode
    End Sub

    ' Overloaded method for opening a specific table
    Friend Function OpenTableFile(ByVal path As String, ByVal filename As String, ByVal eOpen As btrOpen, ByVal eTrxId As TransactionIds) As Boolean

        If (Not (path.EndsWith(ResourceStrings.Lookup(1287122108)))) Then
            path = path & ResourceStrings.Lookup(1287122108)
        End If

        If filename.Length > 0 Then
            _fileName = filename
        Else
            _fileName = ResourceStrings.Lookup(1287122171)
        End If
        InitializeTable(path, eOpen)
        ' The open result is returned, but SetKeyOneFromRecord runs either way; after a failed
        ' open, OpenPath leaves _isOpen False, so SetIndex throws.
        OpenTableFile = OpenWithModeAndTransaction(eOpen, eTrxId)
        SetKeyOneFromRecord()
    End Function

    ''' <summary>
    ''' Key one is index 0 with a 2-byte key holding the Int16 at offset 0; the write must follow
    ''' SetIndex because SetIndex may replace KeyBuffer.
    ''' </summary>
    Public Sub SetKeyOne(ByVal id As Int16)
        SetIndex(0, 2L)

        KeyBuffer.WriteInt16(id, 0)
    End Sub

    ''' <summary>
    ''' Only loads the key; a Find call is still needed to position on a record.
    ''' </summary>
    Public Sub SeekKeyOne(ByVal id As Int16)
        SetKeyOne(id)
    End Sub

    Public Sub SetKeyOneFromRecord()
        SetKeyOne(GetRecord().iNum)
    End Sub

    ''' <summary>
    ''' Key two is index 1 with 7 bytes: the Int32 at offsets 0 to 3, then 3 raw characters of dept
    ''' at offsets 4 to 6 (4 + 3 = 7).
    ''' </summary>
    Public Sub SetKeyTwo(ByVal assignNum As Integer, ByVal dept As String)
        SetIndex(1, 7L)

        KeyBuffer.WriteInt32(assignNum, 0)
        KeyBuffer.WriteStringRaw(dept, 4, 3)
    End Sub

    Public Sub SeekKeyTwo(ByVal assignNum As Integer, ByVal dept As String)
        SetKeyTwo(assignNum, dept)
    End Sub

    Public Sub SetKeyTwoFromRecord()
        SetKeyTwo(GetRecord().lNLAcct, GetRecord().sNLDept)
    End Sub

    Public Function GetRecord() As IMTABANKRecord
        Return _record
    End Function

    ''' <summary>
    ''' Any implementation other than BankAccountRecord fails the CType cast with
    ''' InvalidCastException; rebinding RecordBuffer sends later Insert, Update and Find calls
    ''' through the new record.
    ''' </summary>
    Public Sub SetRecord(ByVal record As IMTABANKRecord)
        _record = CType(record, BankAccountRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub
End Class
