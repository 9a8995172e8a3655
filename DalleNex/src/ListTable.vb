''' <summary>
''' Wraps a list table file with two indexes: a 4-byte unique ID, and a type ID followed by a
''' 40-character description. PrivInit creates a ListEntryRecord and uses its buffer as
''' RecordBuffer, so the record and the base class share bytes. Opening constructors and
''' OpenWithTransaction open the file and then seek on the unique ID. Find methods choose the index
''' with SetIndex and write the key into KeyBuffer at fixed offsets.
''' </summary>
Friend NotInheritable Class ListTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current list entry, and its buffer is also RecordBuffer.
    ''' </summary>
    Private ListEntry As ListEntryRecord
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New()
        ' This constructor neither opens the file nor seeds the key.
        Me._fileName = ResourceStrings.Lookup(1287120786)
        Me.PrivInit(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal PervasivePath As String)
        Me._fileName = ResourceStrings.Lookup(1287120786)
        Me.PrivInit(PervasivePath, btrOpen.Normal)
        MyBase.OpenTable()
        ' After opening, key 0 is seeded from the new record's lUniqueID.
        Me.SeekCurrentUniqueId()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._fileName = ResourceStrings.Lookup(1287120786)
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentUniqueId()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal PervasiveName As String, ByVal OpenMode As btrOpen)
        ' An empty name uses the default; a Nothing name throws on .Length.
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120786)
        End If
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentUniqueId()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object:TableName
    '*---------------------------------------------------------------------------------
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name even when _fileName holds a PervasiveName.
            Return ResourceStrings.Lookup(1287120786)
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
        MyBase.CreateFile(ResourceStrings.Lookup(1287120739))
        ' CreateFile has already made the target file, which this second table opens in its
        ' constructor. CompactInto copies into it and returns the result.
        Return MyBase.CompactInto(Me, New ListTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287120739), Me._openMode), _
                                        ResourceStrings.Lookup(1287120739))
    End Function
    '*---------------------------------------------------------------------------------
    '* Object      : PrivInit
    '* Description : Sets up the record and key buffers, folder and open mode.
    '*---------------------------------------------------------------------------------
    Private Sub PrivInit(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287120766)
        ListEntry = New ListEntryRecord
        Me.RecordBuffer = ListEntry._recordBuffer2
        ' The key buffer is created at 4 bytes, the key 0 length; key 1 selects 44 bytes.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        Me.SetFolderPath(PervasivePath)
        Me._openMode = OpenMode
    End Sub

    Friend Overloads Function OpenWithTransaction(ByVal PervasivePath As String, _
                                                ByVal PervasiveName As String, _
                                                ByVal OpenMode As btrOpen, _
                                                ByVal TrxID As TransactionIds) As Boolean
        ' Only this path gets the suffix appended. PrivInit then replaces any earlier record, and
        ' the seek runs whatever the open returns.
        If PervasivePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then PervasivePath += ResourceStrings.Lookup(1287122108)
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120786)
        End If
        '
        Me.PrivInit(PervasivePath, OpenMode)
        '
        OpenWithTransaction = MyBase.OpenWithModeAndTransaction(OpenMode, TrxID)
        '
        Me.SeekCurrentUniqueId()
    End Function
    '*---------------------------------------------------------------------------------
    '* Name : FindByUniqueId
    '*      : Key 0, 4(lUniqueID)
    '*---------------------------------------------------------------------------------
    Public Sub FindByUniqueId(ByVal lUniqueID As Integer)
        ' Key 0 is the 4-byte unique ID at offset 0.
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub

    Public Sub FindByUniqueIdValue(ByVal lUniqueID As Integer)
        Me.FindByUniqueId(lUniqueID)
    End Sub

    Public Sub SeekCurrentUniqueId()
        Me.FindByUniqueId(Me.CurrentListRecord().lUniqueID)
    End Sub
    '*---------------------------------------------------------------------------------
    '* Name : FindByTypeDescription
    '*      : Key 1, 4(lTypeID), 40(sDesc)
    '*---------------------------------------------------------------------------------
    Public Sub FindByTypeDescription(ByVal lTypeID As Integer, _
                                     ByVal sDesc As String)
        ' Key 1 spans 44 bytes: type ID at 0-3 and description raw across bytes 4-43. For example,
        ' type 5 with description "Cash" puts 5 at offset 0 and "Cash" from offset 4.
        MyBase.SetIndex(1, 44)
        MyBase.KeyBuffer.WriteInt32(lTypeID, 0)
        MyBase.KeyBuffer.WriteStringRaw(sDesc, 4, 40)
    End Sub

    Public Sub FindByTypeDescriptionValue(ByVal lTypeID As Integer, _
                                          ByVal sDesc As String)
        Me.FindByTypeDescription(lTypeID, sDesc)
    End Sub

    Public Sub SeekCurrentTypeDescription()
        ' Both values come from the shared record buffer.
        Me.FindByTypeDescription(Me.CurrentListRecord().lTypeID, Me.CurrentListRecord().sDesc)
    End Sub
    '
    Public Function CurrentListRecord() As IMTALISTSRecord
        ' Returns the live record, not a copy.
        Return Me.ListEntry
    End Function
    '
    Public Sub SetCurrentRecord(ByVal Value As IMTALISTSRecord)
        ' DirectCast throws for another IMTALISTSRecord type; a Nothing value fails on the next
        ' line.
        Me.ListEntry = DirectCast(Value, ListEntryRecord)
        ' The key is not rebuilt here; a Seek call brings it in line with the new record.
        Me.RecordBuffer = Me.ListEntry._recordBuffer2
    End Sub

End Class
