' Table wrapper for LedgerRecord, built on the same pattern as the bank table but with five keys.
' Index 0 is the 4-byte number, index 1 is 8 bytes of quantity plus order, index 2 is the 4-byte
' flags, index 3 is the 4-byte order, and index 4 is 16 bytes of code plus order. Each SetKey
' method calls SetIndex before writing, because SetIndex replaces the key buffer with one sized
' for the new index. The FromRecord variants copy the current record's fields into the key, so a
' following Find can locate that record on the chosen index.
Option Explicit On

Friend NotInheritable Class LedgerTable
    Inherits TableBase

    ''' <summary>
    ''' Leaves the table closed; key setters throw until the table is opened.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287122638)
        InitializeTable(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal Path As String)
        _fileName = ResourceStrings.Lookup(1287122638)
        InitializeTable(Path, btrOpen.Normal)
        OpenTable()
        SetKeyOneFromRecord()
    End Sub

    Public Sub New(ByVal Path As String, ByVal eOpen As btrOpen)
        _fileName = ResourceStrings.Lookup(1287122638)
        InitializeTable(Path, eOpen)
        OpenTable()
        SetKeyOneFromRecord()
    End Sub

    ''' <summary>
    ''' An empty fName falls back to the default ledger file name.
    ''' </summary>
    Public Sub New(ByVal Path As String, ByVal fName As String, ByVal eOpen As btrOpen)
        If fName.Length > 0 Then
            _fileName = fName
        Else
            _fileName = ResourceStrings.Lookup(1287122638)
        End If
        InitializeTable(Path, eOpen)
        OpenTable()
        SetKeyOneFromRecord()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''
    '''	Properties
    ''''''''''''''''''''''''''''''''''''''''''''

    Private _record As LedgerRecord

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287122638)
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rebuild flow as the bank table: an optional Zap when the name has the
    ''' looked-up prefix, then a companion file, then CompactInto into a LedgerTable opened on it.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If

        Me.CreateFile(ResourceStrings.Lookup(1287122655))
        Return MyBase.CompactInto(Me, New LedgerTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287122655), Me._openMode), ResourceStrings.Lookup(1287122655))
    End Function

    Private Sub InitializeTable(ByVal dbDir As String, ByVal octMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122602)

        _record = New LedgerRecord
        RecordBuffer = _record._recordBuffer2
        ' Sized at 4 bytes for key one's Int32, since SetIndex leaves the key buffer alone while
        ' the index stays 0.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)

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
            _fileName = ResourceStrings.Lookup(1287122638)
        End If

        ' Replaces _record with a new LedgerRecord, so a record passed earlier to SetRecord is no
        ' longer bound.
        InitializeTable(path, eOpen)
        OpenTableFile = OpenWithModeAndTransaction(eOpen, eTrxId)
        ' Runs even when the open failed, and then throws from SetIndex because _isOpen is False.
        SetKeyOneFromRecord()
    End Function

    Public Sub SetKeyOne(ByVal id As Integer)
        SetIndex(0, 4L)

        KeyBuffer.WriteInt32(id, 0)
    End Sub

    Public Sub SeekKeyOne(ByVal id As Integer)
        SetKeyOne(id)
    End Sub

    Public Sub SetKeyOneFromRecord()
        SetKeyOne(GetRecord().GetNumber())
    End Sub

    ''' <summary>
    ''' Index 1 takes two Int32 values at offsets 0 and 4 (4 + 4 = 8 bytes); SetKeyTwoFromRecord
    ''' fills them from the quantity and order fields.
    ''' </summary>
    Public Sub SetKeyTwo(ByVal iDept As Integer, ByVal id As Integer)
        SetIndex(1, 8L)

        KeyBuffer.WriteInt32(iDept, 0)
        KeyBuffer.WriteInt32(id, 4)
    End Sub

    Public Sub SeekKeyTwo(ByVal iDept As Integer, ByVal id As Integer)
        SetKeyTwo(iDept, id)
    End Sub

    Public Sub SetKeyTwoFromRecord()
        SetKeyTwo(GetRecord().GetQuantity(), GetRecord().GetOrder())
    End Sub

    ''' <summary>
    ''' Index 2 and index 3 are both single 4-byte Int32 keys, filled from the flags and the order
    ''' field respectively.
    ''' </summary>
    Public Sub SetKeyThree(ByVal id As Integer)
        SetIndex(2, 4L)

        KeyBuffer.WriteInt32(id, 0)
    End Sub

    Public Sub SeekKeyThree(ByVal id As Integer)
        SetKeyThree(id)
    End Sub

    Public Sub SetKeyThreeFromRecord()
        SetKeyThree(GetRecord().GetFlags())
    End Sub

    Public Sub SetKeyFour(ByVal id As Integer)
        SetIndex(3, 4L)

        KeyBuffer.WriteInt32(id, 0)
    End Sub

    Public Sub SeekKeyFour(ByVal id As Integer)
        SetKeyFour(id)
    End Sub

    Public Sub SetKeyFourFromRecord()
        SetKeyFour(GetRecord().GetOrder())
    End Sub

    ''' <summary>
    ''' Index 4 is 16 bytes: the code in 12 raw bytes at offsets 0 to 11, then the Int32 at offsets
    ''' 12 to 15.
    ''' </summary>
    Public Sub SetKeyNameNumber(ByVal code As String, ByVal id As Integer)
        SetIndex(4, 16L)

        KeyBuffer.WriteStringRaw(code, 0, 12)
        KeyBuffer.WriteInt32(id, 12)
    End Sub

    Public Sub SeekKeyNameNumber(ByVal code As String, ByVal id As Integer)
        SetKeyNameNumber(code, id)
    End Sub

    Public Sub SetKeyNameNumberFromRecord()
        SetKeyNameNumber(GetRecord().GetCode(), GetRecord().GetOrder())
    End Sub

    Public Function GetRecord() As LedgerRecord
        Return _record
    End Function

    ''' <summary>
    ''' Stores the caller's instance itself, so later changes the caller makes to it show up in this
    ''' table's next write.
    ''' </summary>
    Public Sub SetRecord(ByVal record As LedgerRecord)
        _record = record
        RecordBuffer = _record._recordBuffer2
    End Sub
End Class
