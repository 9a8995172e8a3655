' Maps the DISC table's fixed 106-byte record onto typed properties, and wraps the table for
' opening, key filling and rebuilding. DiscountRecord2 reads and writes each field at a fixed byte
' offset in its own RecordBuffer. DiscountTable2 holds one such record and points the base class's
' RecordBuffer at that same buffer, so field changes made through GetRecord are what the base
' table works with. The opening constructors run CommonInit, then the base OpenTable, then
' WriteBatchNumber, which fills key 0 from the current record's lBatch. SetRecord must re-point
' the base buffer whenever the record object is replaced.
#Region "   Record definition..."
Friend NotInheritable Class DiscountRecord2
    Inherits RecordBase
    Implements IMTADISCRecord

    Public Sub New()
        ' Allocates the record's buffer; every offset used by the properties below must stay
        ' inside these 106 bytes.
        MyBase._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121152), 106)
    End Sub

    Public Property lBatch() As Integer Implements IMTADISCRecord.lBatch       '  As Long '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 0)
        End Set
    End Property
    '  Earned Discount Details
    Public Property sSource() As String Implements IMTADISCRecord.sSource           '  As String * 2
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(4, 2)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 4, 2)
        End Set
    End Property
    Public Property sDiscType() As String Implements IMTADISCRecord.sDiscType       '  As String * 1
        Get
            Return MyBase._recordBuffer2.ReadStringRaw(6, 1)
        End Get
        Set(ByVal Value As String)
            MyBase._recordBuffer2.WriteStringRaw(Value, 6, 1)
        End Set
    End Property
    ''' <summary>
    ''' Byte 7 has no property: sDiscType ends at 6, and this 8-byte Currency field starts at 8.
    ''' </summary>
    Public Property cDiscAblAmt() As Decimal Implements IMTADISCRecord.cDiscAblAmt  '  As Currency  '  8
        Get
            Return MyBase._recordBuffer2.ReadDecimal(8)
        End Get
        Set(ByVal Value As Decimal)
            MyBase._recordBuffer2.WriteDecimal((Value), 8)
        End Set
    End Property
    Public Property cDiscAmt() As Decimal Implements IMTADISCRecord.cDiscAmt           '  As Currency  '  8
        Get
            Return MyBase._recordBuffer2.ReadDecimal(16)
        End Get
        Set(ByVal Value As Decimal)
            MyBase._recordBuffer2.WriteDecimal((Value), 16)
        End Set
    End Property
    Public Property sngDiscPerc() As Single Implements IMTADISCRecord.sngDiscPerc       '  As Single    '  4
        Get
            Return MyBase._recordBuffer2.ReadSingle(24)
        End Get
        Set(ByVal Value As Single)
            MyBase._recordBuffer2.WriteSingle((Value), 24)
        End Set
    End Property
    Public Property dDiscDue() As Integer Implements IMTADISCRecord.dDiscDue           '  As Long      '  4
        Get
            Return MyBase._recordBuffer2.ReadInt32(28)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteInt32((Value), 28)
        End Set
    End Property
    ''' <summary>
    ''' The value occupies bytes 32 and 33, which leaves byte 34 unmapped before the approval array
    ''' at 35.
    ''' </summary>
    Public Property iDiscDays() As Short Implements IMTADISCRecord.iDiscDays          '  As Integer   '  2
        Get
            Return MyBase._recordBuffer2.ReadInt16(32)
        End Get
        Set(ByVal Value As Short)
            MyBase._recordBuffer2.WriteInt16((Value), 32)
        End Set
    End Property
    '  Approval information
    Public Property sApprovedBy(ByVal x As Integer) As String '  sApprovedBy(MAX_ESoP) As String * 3
        Get
            ' x picks one 3-character entry of an array that starts at offset 35. The same
            ' trailing 1 and 3 arguments are passed for dApprovedOn, so both arrays take the same
            ' index values. Nine bytes from 35 end at 43, directly before dApprovedOn at 44, which
            ' is room for three entries.
            Return MyBase._recordBuffer2.ReadStringField(35, _
                                                  x, _
                                                  3, _
                                                  ResourceStrings.Lookup(1287122163), _
                                                  1, _
                                                  3)
        End Get
        Set(ByVal Value As String)
            ' Uses the same offset, width and index arguments as the getter, so a read with the
            ' same x returns the value written here.
            MyBase._recordBuffer2.WriteStringField((Value), _
                                      35, _
                                      x, _
                                      3, _
                                      ResourceStrings.Lookup(1287122163), _
                                      1, _
                                      3)
        End Set
    End Property
    Public Property dApprovedOn(ByVal x As Integer) As Integer Implements IMTADISCRecord.dApprovedOn    '  dApprovedOn As Long ' (MAX_ESoP)
        Get
            ' Reads the x-th integer of an array at offset 44; three 4-byte entries span 44 to 55,
            ' inside the 106-byte record.
            Return MyBase._recordBuffer2.ReadIntField(44, _
                                                    x, _
                                                    ResourceStrings.Lookup(1287122163), _
                                                    1, _
                                                    3)
        End Get
        Set(ByVal Value As Integer)
            MyBase._recordBuffer2.WriteIntField((Value), _
                                    44, _
                                    x, _
                                    ResourceStrings.Lookup(1287122163), _
                                    1, _
                                    3)
        End Set
    End Property

    '  Clone the record
    Public Function Clone() As IMTADISCRecord Implements IMTADISCRecord.Clone
        ' The new record builds its own RecordBuffer in its constructor, and CopyFrom brings this
        ' record's contents into it, so the clone and this record hold separate buffer objects.
        Dim DISCRecord As New DiscountRecord2

        DISCRecord._recordBuffer2.CopyFrom((Me._recordBuffer2))

        Return DISCRecord
    End Function

    Public Function RecordSize() As Integer
        Return MyBase._recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

''' <summary>
''' Extends the TableBase class for the DISC table
''' </summary>
Friend NotInheritable Class DiscountTable2
    Inherits TableBase

#Region " Internal record storage... "
    ''' <summary>
    ''' The record whose buffer the base table uses. CommonInit and SetRecord replace it, and each
    ''' replacement must be followed by re-pointing MyBase.RecordBuffer.
    ''' </summary>
    Private mDISCRecord As DiscountRecord2
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Builds the table without opening it, so no key is written here; the OpenTable overload below
    ''' can open it later.
    ''' </summary>
    Public Sub New()
        MyBase._fileName = ResourceStrings.Lookup(1287121169)
        Call Me.CommonInit(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal CommissionNumber As String)
        MyBase._fileName = ResourceStrings.Lookup(1287121169)
        ' CommonInit must run before the base open, so that the record buffer, key buffer, folder
        ' and mode are already in place when the file opens.
        Call Me.CommonInit(CommissionNumber, DalleNex.btrOpen.Normal)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        ' Fills key 0 with whatever batch number the newly created record holds.
        Me.WriteBatchNumber()
    End Sub

    Public Sub New(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._fileName = ResourceStrings.Lookup(1287121169)
        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteBatchNumber()
    End Sub

    '  This constructor is used when we want to open multiple
    '  Disc files on different databases
    Public Sub New(ByVal CommissionNumber As String, ByVal psDSNName As String, ByVal Mode As btrOpen)
        ' A non-empty psDSNName replaces the default table name as the file to open, and an empty
        ' string falls back to that default. psDSNName must not be Nothing, because its Length is
        ' read directly.
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287121169)
        End If

        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteBatchNumber()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287121169)
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the file. Zap runs first only when the current file name starts with a looked-up
    ''' prefix. Then a file is created under a looked-up name, and CompactInto copies this table
    ''' into a second DiscountTable2 opened on that file. CompactInto's result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        'Reindexes the database
        If MyBase._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        Call Me.CreateFile(ResourceStrings.Lookup(1287121633))
        ' The three-argument constructor opens the target at once, in this table's folder and open
        ' mode, with the new name as its file name.
        Return Me.CompactInto(Me, New DiscountTable2(Me.GetFolderPath(), ResourceStrings.Lookup(1287121633), MyBase._openMode), ResourceStrings.Lookup(1287121633))
    End Function
    ''' <summary>
    ''' Resets per-instance state: any record held before is dropped for a fresh one, and the key
    ''' buffer is rebuilt.
    ''' </summary>
    Private Sub CommonInit(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        '  Set up local members
        MyBase._keyPrefix = ResourceStrings.Lookup(1287121663)
        Me.mDISCRecord = New DiscountRecord2
        '  Set up our base members to point to our record
        '  just for easy access.
        MyBase.RecordBuffer = Me.mDISCRecord._recordBuffer2
        ' The buffer's name is the key prefix with the digit 0 appended, and its 4-byte size
        ' matches key 0's batch number.
        MyBase.KeyBuffer = New RecordBuffer(MyBase._keyPrefix & 0, 4)
        '  Set the commission
        Call MyBase.SetFolderPath(CommissionNumber)
        MyBase._openMode = Mode
    End Sub
#End Region


#Region " Local routines to retrieve and save SOP Data... "

    ''' <summary>
    ''' Reopens this instance on a commission folder, an optional alternative file and a transaction
    ''' id, and returns the result of OpenWithModeAndTransaction.
    ''' </summary>
    Friend Overloads Function OpenTable(ByVal CommissionNumber As String, _
                            ByVal psDSNName As String, _
                            ByVal Mode As DalleNex.btrOpen, _
                            ByVal eTrxId As TransactionIds) As Boolean

        ' The suffix is added only when it is missing, so a number that already ends with it is
        ' not doubled.
        If Not CommissionNumber.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            CommissionNumber += ResourceStrings.Lookup(1287122108)
        End If

        '  If a dsn has been passed then use it as the
        '   file name, else use the pre-defined tablename
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287121169)
        End If

        ' CommonInit replaces the record and the key buffer, so a record passed in earlier through
        ' SetRecord is discarded here.
        Me.CommonInit(CommissionNumber, Mode)
        OpenTable = Me.OpenWithModeAndTransaction(Mode, eTrxId)
        ' Runs whether or not the open succeeded, filling key 0 from the new record.
        Me.WriteBatchNumber()
    End Function

    ''' <summary>
    ''' Selects key 0 with a length of 4 and writes the batch number at key offset 0.
    ''' </summary>
    Public Sub PutBatchNumber(ByVal lBatch As Integer)
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32((lBatch), 0)
    End Sub

    Public Sub PutBatch(ByVal lBatch As Integer)
        Me.PutBatchNumber(lBatch)
    End Sub

    ''' <summary>
    ''' Copies lBatch from the current record into key 0, so the record's batch must be set before
    ''' this call.
    ''' </summary>
    Public Sub WriteBatchNumber()
        Me.PutBatchNumber(Me.GetRecord.lBatch)
    End Sub

    Public Function GetRecord() As IMTADISCRecord
        Return Me.mDISCRecord
    End Function

    ''' <summary>
    ''' CType throws InvalidCastException unless the argument is a DiscountRecord2. The table keeps
    ''' the caller's object by reference, so later changes to it are seen by the table.
    ''' </summary>
    Public Sub SetRecord(ByVal DiscRecord As IMTADISCRecord)
        'Populates the record with data
        Me.mDISCRecord = CType(DiscRecord, DiscountRecord2)
        ' Without this step, the base class would go on using the previous record's buffer.
        MyBase.RecordBuffer = Me.mDISCRecord._recordBuffer2
    End Sub


#End Region

End Class
