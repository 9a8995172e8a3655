''' <summary>
''' Gives keyed access to transaction line rows, held as a TransactionLineRecord and exposed as
''' IMTASLINRecord, through TableBase, with nine indexes numbered 0 to 8. Initialise creates the
''' record, binds RecordBuffer to it and makes a 12-byte KeyBuffer; the opening constructors and
''' OpenWithTransaction then write the index 0 key from that record. Each key writer calls SetIndex
''' with the index number and key length, then writes its segments at fixed offsets. The Put
''' variants forward to the writers, and the WriteCurrent variants draw their values from the live
''' record through GetLineRecord.
''' </summary>
Friend NotInheritable Class InvoiceLineTable
    Inherits TableBase

    ''' <summary>
    ''' Sets up names and buffers only; it does not open the file or write a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124353)
        Initialise(String.Empty, btrOpen.Normal)
    End Sub
    Public Sub New(ByVal DataPath As String)
        _fileName = ResourceStrings.Lookup(1287124353)
        Initialise(DataPath, btrOpen.Normal)
        OpenTable()
        WriteCurrentSupplierInvoiceKey()
    End Sub
    Public Sub New(ByVal DataPath As String, ByVal Mode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287124353)
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentSupplierInvoiceKey()
    End Sub
    ''' <summary>
    ''' A non-empty TableFileName replaces the default file name, which is how ReIndex opens its work file.
    ''' A TableFileName of Nothing throws on the Length check.
    ''' </summary>
    Public Sub New(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen)
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124353)
        End If
        Initialise(DataPath, Mode)
        OpenTable()
        WriteCurrentSupplierInvoiceKey()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124353)
        End Get
    End Property
    ''' <summary>
    ''' Zap runs only when the file name starts with the looked-up prefix. CreateFile makes the work
    ''' file before the new InvoiceLineTable argument is built, because that constructor opens its
    ''' file at once; CompactInto then receives this table, the work table and the work file name.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124369))
        Return CompactInto(Me, New InvoiceLineTable(GetFolderPath(), ResourceStrings.Lookup(1287124369), _openMode), ResourceStrings.Lookup(1287124369))
    End Function
    Private Sub Initialise(ByVal DataPath As String, ByVal Mode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124335)
        m_Data = New TransactionLineRecord()
        RecordBuffer = m_Data._recordBuffer2
        KeyBuffer = New Global.DalleNex.RecordBuffer(_keyPrefix & CStr(0), 12)
        SetFolderPath(DataPath)
        _openMode = Mode
    End Sub

    Private m_Data As TransactionLineRecord
    Friend Overloads Function OpenWithTransaction(ByVal DataPath As String, ByVal TableFileName As String, ByVal Mode As btrOpen, ByVal TransactionId As TransactionIds) As Boolean
        If Not DataPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            DataPath &= ResourceStrings.Lookup(1287122108)
        End If
        If TableFileName.Length > 0 Then
            _fileName = TableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124353)
        End If
        Initialise(DataPath, Mode)
        OpenWithTransaction = OpenWithModeAndTransaction(Mode, TransactionId)
        WriteCurrentSupplierInvoiceKey()
    End Function
    Public Sub WriteSupplierInvoiceKey(ByVal sSlsp As String, ByVal lDate As Integer, ByVal lNum As Integer)
        ' Index 0 uses 12 bytes: a four-character code in 0 to 3, a date in 4 to 7 and a number in
        ' 8 to 11, which exactly fills the initial KeyBuffer.
        SetIndex(0, 12)
        KeyBuffer.WriteStringRaw(sSlsp, 0, 4)
        KeyBuffer.WriteInt32(lDate, 4)
        KeyBuffer.WriteInt32(lNum, 8)
    End Sub
    Public Sub PutSupplierInvoiceKey(ByVal sSlsp As String, ByVal lDate As Integer, ByVal lNum As Integer)
        WriteSupplierInvoiceKey(sSlsp, lDate, lNum)
    End Sub
    Public Sub WriteCurrentSupplierInvoiceKey()
        ' lDate comes from dBatchDate and lNum comes from lInvNum on the current record.
        WriteSupplierInvoiceKey(GetLineRecord().sSlsp, GetLineRecord().dBatchDate, GetLineRecord().lInvNum)
    End Sub

    Public Sub WritePmsInvoiceLineKey(ByVal sPMS As String, ByVal lNum As Integer, ByVal iLine As Short)
        ' Index 1 uses 10 bytes: code in 0 to 3, number in 4 to 7 and a 16-bit line in 8 to 9.
        SetIndex(1, 10)
        KeyBuffer.WriteStringRaw(sPMS, 0, 4)
        KeyBuffer.WriteInt32(lNum, 4)
        KeyBuffer.WriteInt16(iLine, 8)
    End Sub
    Public Sub PutPmsInvoiceLineKey(ByVal sPMS As String, ByVal lNum As Integer, ByVal iLine As Short)
        WritePmsInvoiceLineKey(sPMS, lNum, iLine)
    End Sub
    Public Sub WriteCurrentPmsInvoiceLineKey()
        WritePmsInvoiceLineKey(GetLineRecord().sPMS, GetLineRecord().lInvNum, GetLineRecord().iInvLine)
    End Sub

    Public Sub WriteCategoryKey(ByVal sPCat As String, ByVal lDate As Integer)
        ' Indexes 2 and 3 are both 24 bytes, with a 20-character text in 0 to 19 and a date in 20
        ' to 23, which is more than the 12 bytes KeyBuffer was created with.
        SetIndex(2, 24)
        KeyBuffer.WriteStringRaw(sPCat, 0, 20)
        KeyBuffer.WriteInt32(lDate, 20)
    End Sub
    Public Sub PutCategoryKey(ByVal sPCat As String, ByVal lDate As Integer)
        WriteCategoryKey(sPCat, lDate)
    End Sub
    Public Sub WriteCurrentCategoryKey()
        WriteCategoryKey(GetLineRecord().sPCat, GetLineRecord().dBatchDate)
    End Sub

    Public Sub WriteProductCodeKey(ByVal sPCode As String, ByVal lDate As Integer)
        SetIndex(3, 24)
        KeyBuffer.WriteStringRaw(sPCode, 0, 20)
        KeyBuffer.WriteInt32(lDate, 20)
    End Sub
    Public Sub PutProductCodeKey(ByVal sPCode As String, ByVal lDate As Integer)
        WriteProductCodeKey(sPCode, lDate)
    End Sub
    Public Sub WriteCurrentProductCodeKey()
        WriteProductCodeKey(GetLineRecord().sPCode, GetLineRecord().dBatchDate)
    End Sub

    Public Sub WriteBatchLineKey(ByVal lBatch As Integer, ByVal iBatchLine As Short)
        ' Index 4 uses 6 bytes: batch in 0 to 3 and batch line in 4 to 5.
        SetIndex(4, 6)
        KeyBuffer.WriteInt32(lBatch, 0)
        KeyBuffer.WriteInt16(iBatchLine, 4)
    End Sub
    Public Sub PutBatchLineKey(ByVal lBatch As Integer, ByVal iBatchLine As Short)
        WriteBatchLineKey(lBatch, iBatchLine)
    End Sub
    Public Sub WriteCurrentBatchLineKey()
        WriteBatchLineKey(GetLineRecord().lBatch, GetLineRecord().iBatchLine)
    End Sub

    Public Sub WriteOrderLineKey(ByVal sPMS As String, ByVal lNum As Integer, ByVal iLine As Short)
        ' Index 5 has the same byte layout as index 1, but WriteCurrentOrderLineKey fills it from
        ' lOrdNum and iOrdLine instead of the invoice number and line.
        SetIndex(5, 10)
        KeyBuffer.WriteStringRaw(sPMS, 0, 4)
        KeyBuffer.WriteInt32(lNum, 4)
        KeyBuffer.WriteInt16(iLine, 8)
    End Sub
    Public Sub PutOrderLineKey(ByVal sPMS As String, ByVal lNum As Integer, ByVal iLine As Short)
        WriteOrderLineKey(sPMS, lNum, iLine)
    End Sub
    Public Sub WriteCurrentOrderLineKey()
        WriteOrderLineKey(GetLineRecord().sPMS, GetLineRecord().lOrdNum, GetLineRecord().iOrdLine)
    End Sub

    Public Sub WritePmsCodeDateKey(ByVal sPMS As String, ByVal sCode As String, ByVal lDate As Integer)
        ' Index 6 uses 20 bytes: code in 0 to 3, a ten-character code in 4 to 13, bytes 14 and 15
        ' not written here, and the date in 16 to 19.
        SetIndex(6, 20)
        KeyBuffer.WriteStringRaw(sPMS, 0, 4)
        KeyBuffer.WriteStringRaw(sCode, 4, 10)
        KeyBuffer.WriteInt32(lDate, 16)
    End Sub
    Public Sub PutPmsCodeDateKey(ByVal sPMS As String, ByVal sCode As String, ByVal lDate As Integer)
        WritePmsCodeDateKey(sPMS, sCode, lDate)
    End Sub
    Public Sub WriteCurrentPmsCodeDateKey()
        WritePmsCodeDateKey(GetLineRecord().sPMS, GetLineRecord().sCode, GetLineRecord().dBatchDate)
    End Sub

    Public Sub WriteGmvKey(ByVal sGMV As String)
        ' Index 7 is a single eight-character segment that fills its 8 bytes.
        SetIndex(7, 8)
        KeyBuffer.WriteStringRaw(sGMV, 0, 8)
    End Sub
    Public Sub PutGmvKey(ByVal sGMV As String)
        WriteGmvKey(sGMV)
    End Sub
    Public Sub WriteCurrentGmvKey()
        WriteGmvKey(GetLineRecord().sGMV)
    End Sub

    Public Sub WriteCodeProductKey(ByVal sCode As String, ByVal sPCode As String, ByVal lDate As Integer)
        ' Index 8 uses 36 bytes: ten characters in 0 to 9, twenty in 10 to 29, bytes 30 and 31 not
        ' written, and the date in 32 to 35.
        SetIndex(8, 36)
        KeyBuffer.WriteStringRaw(sCode, 0, 10)
        KeyBuffer.WriteStringRaw(sPCode, 10, 20)
        KeyBuffer.WriteInt32(lDate, 32)
    End Sub
    Public Sub PutCodeProductKey(ByVal sCode As String, ByVal sPCode As String, ByVal lDate As Integer)
        WriteCodeProductKey(sCode, sPCode, lDate)
    End Sub
    Public Sub WriteCurrentCodeProductKey()
        WriteCodeProductKey(GetLineRecord().sCode, GetLineRecord().sPCode, GetLineRecord().dBatchDate)
    End Sub

    ''' <summary>
    ''' Returns the live record that the base class reads into, not a copy, so changes made through
    ''' it go straight into RecordBuffer.
    ''' </summary>
    Public Function GetLineRecord() As IMTASLINRecord
        Return m_Data
    End Function
    Public Sub SetLineRecord(ByVal value As IMTASLINRecord)
        ' CType throws InvalidCastException for an IMTASLINRecord that is not a
        ' TransactionLineRecord; rebinding RecordBuffer keeps the base class working on the record
        ' just set.
        m_Data = CType(value, TransactionLineRecord)
        RecordBuffer = m_Data._recordBuffer2
    End Sub
End Class
