' Maps the DISP table's 523-byte record onto typed properties, and wraps the table with
' constructors, rebuilding and two key layouts. DispatchRecord reads each field from a fixed
' offset in its RecordBuffer. DispatchTable holds one record and shares that buffer with the base
' class. Opening runs CommonInit, then the base open, then WriteBatchNumber. Keys are filled
' either from explicit values through the Put methods or from the current record through the Write
' methods.
#Region "   Record definition..."
Friend NotInheritable Class DispatchRecord
    Inherits RecordBase
    Implements IMTADISPRecord

    Public Sub New()
        ' The properties below map bytes 0 to 274 only; bytes from 275 up to 522 have no property.
        MyBase._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121612), 523)
    End Sub

    Public Property sCode() As String Implements IMTADISPRecord.sCode       '  As String * 10  '  10
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 0, 10)
        End Set
    End Property
    ''' <summary>
    ''' Bytes 10 and 11 lie unmapped between sCode and lBatch. Key 1 keeps the same gap by putting
    ''' the batch at key offset 12.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTADISPRecord.lBatch       '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(12)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 12)
        End Set
    End Property
    ''' <summary>
    ''' 252 characters starting at 16 end at 267, directly before dDate at 268.
    ''' </summary>
    Public Property sNotes() As String Implements IMTADISPRecord.sNotes       '  As String * 252
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(16, 252)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 16, 252)
        End Set
    End Property
    Public Property dDate() As Integer Implements IMTADISPRecord.dDate          '  As Long  '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(268)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 268)
        End Set
    End Property
    Public Property [Operator]() As String Implements IMTADISPRecord.[Operator]              '  As String * 3  '  3
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(272, 3)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 272, 3)
        End Set
    End Property

    '  Clone the record
    Public Function Clone() As IMTADISPRecord Implements IMTADISPRecord.Clone
        ' The clone has its own buffer object, and CopyFrom fills it from this record, so changing
        ' the clone does not move the table's data.
        Dim DISPRecord As New DispatchRecord

        DISPRecord._recordBuffer2.CopyFrom((Me._recordBuffer2))

        Return DISPRecord
    End Function

    Public Function RecordSize() As Integer
        Return MyBase._recordBuffer2.ComputeChecksum()
    End Function
End Class
#End Region

''' <summary>
''' Extends the TableBase class for the DISP table
''' </summary>
Friend NotInheritable Class DispatchTable
    Inherits TableBase

#Region " Internal record storage... "
    ''' <summary>
    ''' The record whose buffer the base class uses. It must stay in step with MyBase.RecordBuffer,
    ''' which CommonInit and SetRecord both ensure.
    ''' </summary>
    Private mDISPRecord As DispatchRecord
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Does not open the file and does not fill any key.
    ''' </summary>
    Public Sub New()
        MyBase._fileName = ResourceStrings.Lookup(1287121629)
        Call Me.CommonInit(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal CommissionNumber As String)
        MyBase._fileName = ResourceStrings.Lookup(1287121629)
        Call Me.CommonInit(CommissionNumber, DalleNex.btrOpen.Normal)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteBatchNumber()
    End Sub

    Public Sub New(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._fileName = ResourceStrings.Lookup(1287121629)
        ' CommonInit goes before the base open, so the buffers, folder and mode are set when the
        ' file opens; WriteBatchNumber then fills key 0 from the new record.
        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteBatchNumber()
    End Sub

    '  This constructor is used when we want to open multiple
    '  Disp files on different databases
    Public Sub New(ByVal CommissionNumber As String, ByVal psDSNName As String, ByVal Mode As btrOpen)
        ' A non-empty psDSNName is used as the file name, otherwise the default table name is
        ' used. A Nothing value would fail on Length.
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287121629)
        End If

        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteBatchNumber()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287121629)
        End Get
    End Property
    ''' <summary>
    ''' Zap runs only for file names with the looked-up prefix. CompactInto then copies into a newly
    ''' created file, opened as a second DispatchTable in the same folder and mode, and its result
    ''' is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Reindexes the database
        If MyBase._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        Call Me.CreateFile(ResourceStrings.Lookup(1287121581))
        Return Me.CompactInto(Me, New DispatchTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287121581), MyBase._openMode), ResourceStrings.Lookup(1287121581))
    End Function
    ''' <summary>
    ''' Replaces the record and rebuilds a 4-byte key buffer named from the prefix plus 0, so
    ''' earlier record contents are lost.
    ''' </summary>
    Private Sub CommonInit(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        '  Set up local members
        MyBase._keyPrefix = ResourceStrings.Lookup(1287121595)
        Me.mDISPRecord = New DispatchRecord
        '  Set up our base members to point to our record
        '  just for easy access.
        MyBase.RecordBuffer = Me.mDISPRecord._recordBuffer2
        MyBase.KeyBuffer = New RecordBuffer(MyBase._keyPrefix & 0, 4)
        '  Set the commission
        Call MyBase.SetFolderPath(CommissionNumber)
        MyBase._openMode = Mode
    End Sub
#End Region


#Region " Local routines to retrieve and save SOP Data... "

    Friend Overloads Function OpenTable(ByVal CommissionNumber As String, _
                            ByVal psDSNName As String, _
                            ByVal Mode As DalleNex.btrOpen, _
                            ByVal eTrxId As TransactionIds) As Boolean

        ' The commission number gets the looked-up suffix only if it does not already end with it.
        If Not CommissionNumber.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            CommissionNumber += ResourceStrings.Lookup(1287122108)
        End If

        '  If a dsn has been passed then use it as the
        '   file name, else use the pre-defined tablename
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287121629)
        End If

        ' Runs after the file name is chosen and before the open, so any record set earlier is
        ' replaced.
        Me.CommonInit(CommissionNumber, Mode)
        OpenTable = Me.OpenWithModeAndTransaction(Mode, eTrxId)
        ' Fills key 0 even when the open returned False.
        Me.WriteBatchNumber()
    End Function

    ''' <summary>
    ''' Selects key 0, 4 bytes long, and writes the batch number at key offset 0.
    ''' </summary>
    Public Sub PutBatchNumber(ByVal lBatch As Integer)
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32((lBatch), 0)
    End Sub

    Public Sub PutBatch(ByVal lBatch As Integer)
        Me.PutBatchNumber(lBatch)
    End Sub

    Public Sub WriteBatchNumber()
        Me.PutBatchNumber(Me.GetRecord.lBatch)
    End Sub

    ''' <summary>
    ''' Selects key 1, 16 bytes long, with the code at key bytes 0 to 9 and the batch at 12 to 15,
    ''' the same offsets the record uses. For example, PutCodeAndBatch(c, 7) writes c into bytes 0
    ''' to 9 and 7 as a 4-byte integer at 12; bytes 10 and 11 are not written.
    ''' </summary>
    Public Sub PutCodeAndBatch(ByVal sCode As String, ByVal lBatch As Integer)
        MyBase.SetIndex(1, 16)
        MyBase.KeyBuffer.WriteStringRaw((sCode), 0, 10)
        MyBase.KeyBuffer.WriteInt32((lBatch), 12)
    End Sub

    Public Sub PutCodeBatch(ByVal sCode As String, ByVal lBatch As Integer)
        Me.PutCodeAndBatch(sCode, lBatch)
    End Sub

    ''' <summary>
    ''' Builds key 1 from the current record's sCode and lBatch, so both must be set first.
    ''' </summary>
    Public Sub WriteCodeAndBatch()
        Me.PutCodeAndBatch(Me.GetRecord.sCode, Me.GetRecord.lBatch)
    End Sub

    Public Function GetRecord() As IMTADISPRecord
        Return Me.mDISPRecord
    End Function

    ''' <summary>
    ''' CType throws InvalidCastException for any record that is not a DispatchRecord. The object is
    ''' kept by reference, not copied.
    ''' </summary>
    Public Sub SetRecord(ByVal DispRecord As IMTADISPRecord)
        'Populates the record with data
        Me.mDISPRecord = CType(DispRecord, DispatchRecord)
        ' Points the base class at the new record's buffer; if skipped, reads and writes would
        ' still use the old one.
        MyBase.RecordBuffer = Me.mDISPRecord._recordBuffer2
    End Sub


#End Region

End Class
