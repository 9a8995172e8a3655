''' <summary>
''' Wraps a table file indexed on one 6-character reference, using a BatchRecord as its current
''' record. PrivInit shares that record's buffer as RecordBuffer, so reads through the base class
''' show up in the record's properties. Opening constructors and OpenWithTransaction open the file
''' and then seek on the reference from the current record. SetCurrentRecord swaps in a caller's
''' record and buffer.
''' </summary>
Friend NotInheritable Class ReconRefTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current record, exposed as IMTW441Record; its buffer doubles as RecordBuffer.
    ''' </summary>
    Private ReconRecord As BatchRecord
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New()
        ' This constructor does not open the file or seed the key.
        Me._fileName = ResourceStrings.Lookup(1287112927)
        Me.PrivInit(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal PervasivePath As String)
        Me._fileName = ResourceStrings.Lookup(1287112927)
        Me.PrivInit(PervasivePath, btrOpen.Normal)
        MyBase.OpenTable()
        ' Seeds the key from the new record's sReconRef after opening.
        Me.SeekCurrentReconRef()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._fileName = ResourceStrings.Lookup(1287112927)
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentReconRef()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal PervasiveName As String, ByVal OpenMode As btrOpen)
        ' An empty name uses the default; a Nothing name throws on .Length.
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287112927)
        End If
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentReconRef()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object:TableName
    '*---------------------------------------------------------------------------------
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name even when _fileName holds a PervasiveName.
            Return ResourceStrings.Lookup(1287112927)
        End Get
    End Property
    '*---------------------------------------------------------------------------------
    '* Object     : ReIndex
    '* Description: Creates a new file and copies the records into it.
    '*---------------------------------------------------------------------------------
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the file name starts with the looked-up prefix string.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) = True Then
            Me.Zap()
        End If
        '
        MyBase.CreateFile(ResourceStrings.Lookup(1287112878))
        ' The target file is created before this second table opens it in its constructor.
        ' CompactInto's Boolean is the result.
        Return MyBase.CompactInto(Me, New ReconRefTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287112878), Me._openMode), _
                                        ResourceStrings.Lookup(1287112878))
    End Function
    '*---------------------------------------------------------------------------------
    '* Object      : PrivInit
    '* Description : Sets up the record and key buffers, folder and open mode.
    '*---------------------------------------------------------------------------------
    Private Sub PrivInit(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287112895)
        ReconRecord = New BatchRecord
        Me.RecordBuffer = ReconRecord._recordBuffer2
        ' The key buffer is created 11 bytes long, while FindByReconRef selects a 6-byte key and
        ' fills only bytes 0-5.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 11)
        Me.SetFolderPath(PervasivePath)
        Me._openMode = OpenMode
    End Sub

    Friend Overloads Function OpenWithTransaction(ByVal PervasivePath As String, _
                                                ByVal PervasiveName As String, _
                                                ByVal OpenMode As btrOpen, _
                                                ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended only here. PrivInit then replaces any earlier record, and the
        ' seek runs whatever the open returns.
        If PervasivePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then PervasivePath += ResourceStrings.Lookup(1287122108)
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287112927)
        End If
        '
        Me.PrivInit(PervasivePath, OpenMode)
        '
        OpenWithTransaction = MyBase.OpenWithModeAndTransaction(OpenMode, TrxID)
        '
        Me.SeekCurrentReconRef()
    End Function
    '*---------------------------------------------------------------------------------
    '* Name : FindByReconRef
    '*      : Key 0, 6(sReconRef)
    '*---------------------------------------------------------------------------------
    Public Sub FindByReconRef(ByVal sReconRef As String)
        ' Key 0 is sReconRef written raw across bytes 0-5.
        MyBase.SetIndex(0, 6)
        MyBase.KeyBuffer.WriteStringRaw(sReconRef, 0, 6)
    End Sub

    Public Sub FindByReconRefValue(ByVal sReconRef As String)
        Me.FindByReconRef(sReconRef)
    End Sub

    Public Sub SeekCurrentReconRef()
        Me.FindByReconRef(Me.CurrentReconRecord().sReconRef)
    End Sub
    '
    Public Function CurrentReconRecord() As IMTW441Record
        ' Returns the live record, not a copy.
        Return Me.ReconRecord
    End Function
    '
    Public Sub SetCurrentRecord(ByVal Value As IMTW441Record)
        ' DirectCast throws unless Value is a BatchRecord; a Nothing value fails on the next line.
        Me.ReconRecord = DirectCast(Value, BatchRecord)
        ' KeyBuffer keeps the old reference until SeekCurrentReconRef runs.
        Me.RecordBuffer = Me.ReconRecord._recordBuffer2
    End Sub

End Class
