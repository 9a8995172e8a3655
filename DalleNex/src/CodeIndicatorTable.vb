''' <summary>
''' Wraps a table file whose one index, key 0, joins a 10-character code and a 1-character
''' indicator. PrivInit builds a VatEcSalesRecord and shares its buffer as RecordBuffer, so the
''' record's properties and the base class see the same bytes. Opening constructors and
''' OpenWithTransaction open the file and then seek on that key from the current record.
''' SetCurrentRecord swaps in a caller's record and its buffer.
''' </summary>
Friend NotInheritable Class CodeIndicatorTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current record, exposed as IMTW036Record; its buffer is also RecordBuffer.
    ''' </summary>
    Private MILANIX036 As VatEcSalesRecord
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New()
        ' This constructor sets the name and buffers only, without opening the file or seeding the
        ' key.
        Me._fileName = ResourceStrings.Lookup(1287114371)
        Me.PrivInit(String.Empty, btrOpen.Normal)
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New(ByVal PervasivePath As String)
        Me._fileName = ResourceStrings.Lookup(1287114371)
        Me.PrivInit(PervasivePath, btrOpen.Normal)
        MyBase.OpenTable()
        ' Seeds the key from the new record's code and indicator right after opening.
        Me.SeekCurrentCodeIndicator()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._fileName = ResourceStrings.Lookup(1287114371)
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentCodeIndicator()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object     : New
    '*---------------------------------------------------------------------------------
    Public Sub New(ByVal PervasivePath As String, ByVal PervasiveName As String, ByVal OpenMode As btrOpen)
        ' An empty name uses the default; a Nothing name throws on .Length.
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287114371)
        End If
        Me.PrivInit(PervasivePath, OpenMode)
        MyBase.OpenTable()
        Me.SeekCurrentCodeIndicator()
    End Sub
    '*---------------------------------------------------------------------------------
    '* Object:TableName
    '*---------------------------------------------------------------------------------
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Always the default name, even when _fileName was set from PervasiveName.
            Return ResourceStrings.Lookup(1287114371)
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
        MyBase.CreateFile(ResourceStrings.Lookup(1287114386))
        ' The target file already exists when this second table opens it, because CreateFile ran
        ' on the line before. CompactInto's Boolean is returned.
        Return MyBase.CompactInto(Me, New CodeIndicatorTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287114386), Me._openMode), _
                                        ResourceStrings.Lookup(1287114386))
    End Function
    '*---------------------------------------------------------------------------------
    '* Object      : PrivInit
    '* Description : Sets up the record and key buffers, folder and open mode.
    '*---------------------------------------------------------------------------------
    Private Sub PrivInit(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287114339)
        MILANIX036 = New VatEcSalesRecord
        Me.RecordBuffer = MILANIX036._recordBuffer2
        ' The key buffer is 11 bytes, exactly the key 0 length.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 11)
        Me.SetFolderPath(PervasivePath)
        Me._openMode = OpenMode

    End Sub
    Friend Overloads Function OpenWithTransaction(ByVal PervasivePath As String, _
                                                ByVal PervasiveName As String, _
                                                ByVal OpenMode As btrOpen, _
                                                ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended only here and only when absent. PrivInit then replaces any
        ' earlier record, and the seek runs whatever the open returns.
        If PervasivePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then PervasivePath += ResourceStrings.Lookup(1287122108)
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287114371)
        End If


        Me.PrivInit(PervasivePath, OpenMode)
        OpenWithTransaction = MyBase.OpenWithModeAndTransaction(OpenMode, TrxID)
        '
        Me.SeekCurrentCodeIndicator()
    End Function
    '
    '*---------------------------------------------------------------------------------
    '* Name : FindByCodeIndicator
    '*      : Key 0, 11(sCode+sIndicator)
    '*---------------------------------------------------------------------------------
    Public Sub FindByCodeIndicator(ByVal sCode As String, _
                                   ByVal sIndicator As String)

        ' Code fills bytes 0-9 raw and the indicator takes byte 10. For example, code "AB" and
        ' indicator "Y" put "AB" from byte 0 and "Y" at byte 10.
        MyBase.SetIndex(0, 11)
        MyBase.KeyBuffer.WriteStringRaw(sCode, 0, 10)
        MyBase.KeyBuffer.WriteStringRaw(sIndicator, 10, 1)
    End Sub

    Public Sub FindByCodeIndicatorValue(ByVal sCode As String, _
                                        ByVal sIndicator As String)
        Me.FindByCodeIndicator(sCode, sIndicator)
    End Sub

    Public Sub SeekCurrentCodeIndicator()
        ' Both values are read from the shared record buffer.
        Me.FindByCodeIndicator(Me.CurrentCodeRecord().sCode, Me.CurrentCodeRecord().sIndicator)
    End Sub

    '
    Public Function CurrentCodeRecord() As IMTW036Record
        ' Returns the live record, not a copy.
        Return Me.MILANIX036
    End Function
    '
    Public Sub SetCurrentRecord(ByVal Value As IMTW036Record)
        ' DirectCast throws unless Value is a VatEcSalesRecord; a Nothing value fails on the next
        ' line.
        Me.MILANIX036 = DirectCast(Value, VatEcSalesRecord)
        ' KeyBuffer keeps the previous key until SeekCurrentCodeIndicator runs.
        Me.RecordBuffer = Me.MILANIX036._recordBuffer2
    End Sub

End Class
