''' <summary>
''' Wraps five data files in TableBase subclasses, each pairing one record object with a KeyBuffer
''' and building index keys from that record's fields. Initialize sets the key prefix, creates the
''' record, points the inherited RecordBuffer at the record's own buffer, and sizes a KeyBuffer.
''' Every constructor except the parameterless one, and also OpenWithTransaction, then opens the
''' file and loads index 0's key from the current record. For each index, SetXKey calls SetIndex
''' with the index number and key length and writes values at fixed key offsets, SeekXKey only
''' forwards to it, and WriteXKey fills it from GetRecord. ReIndex creates a second file, opens a
''' fresh instance on it, and hands both to CompactInto.
''' </summary>
Friend NotInheritable Class Air35Table2
    Inherits TableBase

    ''' <summary>
    ''' Initialize and SetRecord each assign this field and RecordBuffer together, so both refer to
    ''' the same record's bytes.
    ''' </summary>
    Private _record As Air35TransactionRecord

    ''' <summary>
    ''' Builds the record and key buffer but opens no file and loads no key, unlike the other three
    ''' constructors.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287120398)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287120398)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        ' Runs after OpenTable and selects index 0, copying the freshly created record's tax year,
        ' period, type and date into KeyBuffer.
        WritePeriodKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287120398)
        Initialize(folder, mode)
        OpenTable()
        WritePeriodKey()
    End Sub

    ''' <summary>
    ''' fileName must not be Nothing, since .Length is read first. An empty string selects the
    ''' default table name.
    ''' </summary>
    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287120398)
        End If
        Initialize(folder, mode)
        OpenTable()
        WritePeriodKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120398)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only when the current file name starts with the looked-up prefix. The same
    ''' looked-up target name is used for CreateFile, for the second table's constructor (which
    ''' opens it and writes its period key) and for CompactInto, so those three uses must stay the
    ''' same.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287120415))
        Return CompactInto(Me, New Air35Table2(GetFolderPath(), ResourceStrings.Lookup(1287120415), _openMode), ResourceStrings.Lookup(1287120415))
    End Function

    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287120874)
        _record = New Air35TransactionRecord()
        ' From here RecordBuffer and _record._recordBuffer2 are the same object, so record
        ' property setters change the buffer the base class holds.
        RecordBuffer = _record._recordBuffer2
        ' The key buffer is named from the prefix followed by "0" and sized 12 bytes, the length
        ' of the period key. The batch key uses only its first 4 bytes.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 12)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Appends the looked-up suffix to folder when it is missing and picks the file name as the
    ''' constructors do. It then returns OpenWithModeAndTransaction's result, and WritePeriodKey
    ''' runs whether or not that open succeeded.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287120398)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WritePeriodKey()
    End Function

    ''' <summary>
    ''' Index 0 uses tax year Int32 at 0-3, period Int16 at 4-5, two-character type at 6-7 and date
    ''' Int32 at 8-11, so 4 + 2 + 2 + 4 = 12 matches the length given to SetIndex.
    ''' </summary>
    Public Sub SetPeriodKey(ByVal taxYear As Integer, ByVal period As Short, ByVal entryType As String, ByVal entryDate As Integer)
        SetIndex(0, 12)
        KeyBuffer.WriteInt32(taxYear, 0)
        KeyBuffer.WriteInt16(period, 4)
        KeyBuffer.WriteStringRaw(entryType, 6, 2)
        KeyBuffer.WriteInt32(entryDate, 8)
    End Sub

    ''' <summary>
    ''' Does no lookup of its own and has the same effect as SetPeriodKey.
    ''' </summary>
    Public Sub SeekPeriodKey(ByVal taxYear As Integer, ByVal period As Short, ByVal entryType As String, ByVal entryDate As Integer)
        SetPeriodKey(taxYear, period, entryType, entryDate)
    End Sub

    Public Sub WritePeriodKey()
        ' Reads the record's fields at call time, so it must be called again after any of those
        ' four fields change.
        SetPeriodKey(GetRecord().lTaxYear, GetRecord().iPeriod, GetRecord().sType, GetRecord().dDate)
    End Sub

    ''' <summary>
    ''' Index 1 uses only the first 4 bytes of the 12-byte key buffer.
    ''' </summary>
    Public Sub SetBatchKey(ByVal batch As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(batch, 0)
    End Sub

    Public Sub SeekBatchKey(ByVal batch As Integer)
        SetBatchKey(batch)
    End Sub

    Public Sub WriteBatchKey()
        SetBatchKey(GetRecord().lBatch)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAIR35TRecord
        Return _record
    End Function

    ''' <summary>
    ''' Value must be an Air35TransactionRecord: CType throws InvalidCastException for another
    ''' implementation of the interface, and Nothing fails when the next line reads its buffer. The
    ''' table keeps the caller's object rather than a copy.
    ''' </summary>
    Public Sub SetRecord(ByVal Value As DalleNex.IMTAIR35TRecord)
        _record = CType(Value, Air35TransactionRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub
End Class


Friend NotInheritable Class SummaryTable
    Inherits TableBase

    Private _record As MonthlySummaryRecord

    ''' <summary>
    ''' Like Air35Table2's parameterless constructor, this opens nothing and leaves the key unset.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287118893)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287118893)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteSummaryKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287118893)
        Initialize(folder, mode)
        OpenTable()
        WriteSummaryKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287118893)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteSummaryKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287118893)
        End Get
    End Property

    ''' <summary>
    ''' Same sequence as Air35Table2.ReIndex, using this table's own target name in all three
    ''' places.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287118909))
        Return CompactInto(Me, New SummaryTable(GetFolderPath(), ResourceStrings.Lookup(1287118909), _openMode), ResourceStrings.Lookup(1287118909))
    End Function

    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287118859)
        _record = New MonthlySummaryRecord()
        RecordBuffer = _record._recordBuffer2
        ' Ten bytes, exactly the width of the single summary key.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Same steps as Air35Table2.OpenWithTransaction, ending with WriteSummaryKey regardless of the
    ''' open result.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287118893)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteSummaryKey()
    End Function

    ''' <summary>
    ''' The only index is 0, and its whole 10-byte key is the summary code.
    ''' </summary>
    Public Sub SetSummaryKey(ByVal summary As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(summary, 0, 10)
    End Sub

    Public Sub SeekSummaryKey(ByVal summary As String)
        SetSummaryKey(summary)
    End Sub

    Public Sub WriteSummaryKey()
        SetSummaryKey(GetRecord().sSummary)
    End Sub

    Public Function GetRecord() As DalleNex.IMTAMSUMRecord
        Return _record
    End Function

    ''' <summary>
    ''' Value must be a MonthlySummaryRecord, for the same cast and Nothing reasons as the other
    ''' SetRecord methods.
    ''' </summary>
    Public Sub SetRecord(ByVal Value As DalleNex.IMTAMSUMRecord)
        _record = CType(Value, MonthlySummaryRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub
End Class


Friend NotInheritable Class AllocationTable
    Inherits TableBase

    ''' <summary>
    ''' Declared with the concrete ReferenceRecord type, so GetRecord and SetRecord need no cast.
    ''' </summary>
    Private _record As ReferenceRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287114580)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287114580)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteAllocationKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287114580)
        Initialize(folder, mode)
        OpenTable()
        WriteAllocationKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287114580)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteAllocationKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287114580)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287114532))
        Return CompactInto(Me, New AllocationTable(GetFolderPath(), ResourceStrings.Lookup(1287114532), _openMode), ResourceStrings.Lookup(1287114532))
    End Function

    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287114546)
        _record = New ReferenceRecord()
        RecordBuffer = _record._recordBuffer2
        ' Twenty-four bytes, the length of the allocation key. The number key uses only the first
        ' 4 bytes.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 24)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    Friend Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287114580)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteAllocationKey()
    End Function

    ''' <summary>
    ''' Index 0 uses code at 0-9, name at 10-19 and sequence Int32 at 20-23, so 10 + 10 + 4 = 24.
    ''' </summary>
    Public Sub SetAllocationKey(ByVal code As String, ByVal name As String, ByVal sequence As Integer)
        SetIndex(0, 24)
        KeyBuffer.WriteStringRaw(code, 0, 10)
        KeyBuffer.WriteStringRaw(name, 10, 10)
        KeyBuffer.WriteInt32(sequence, 20)
    End Sub

    Public Sub SeekAllocationKey(ByVal code As String, ByVal name As String, ByVal sequence As Integer)
        SetAllocationKey(code, name, sequence)
    End Sub

    Public Sub WriteAllocationKey()
        ' Takes the three values from ReferenceRecord's Code, Name and Sequence methods as they
        ' stand when called.
        SetAllocationKey(GetRecord().Code(), GetRecord().Name(), GetRecord().Sequence())
    End Sub

    ''' <summary>
    ''' Index 1 is a single Int32 at 0-3.
    ''' </summary>
    Public Sub SetNumberKey(ByVal number As Integer)
        SetIndex(1, 4)
        KeyBuffer.WriteInt32(number, 0)
    End Sub

    Public Sub SeekNumberKey(ByVal number As Integer)
        SetNumberKey(number)
    End Sub

    Public Sub WriteNumberKey()
        ' Fills index 1 from the record's Key method.
        SetNumberKey(GetRecord().Key())
    End Sub

    Public Function GetRecord() As ReferenceRecord
        Return _record
    End Function

    ''' <summary>
    ''' Stores the caller's object itself, and a Nothing Value fails on the next line.
    ''' </summary>
    Public Sub SetRecord(ByVal Value As ReferenceRecord)
        _record = Value
        RecordBuffer = _record._recordBuffer2
    End Sub
End Class


''' <summary>
''' Defines eleven indexes, 0 to 10, each with Set, Seek and Write methods drawn from
''' SalesOrderRecord fields.
''' </summary>
Friend NotInheritable Class SalesOrderTable
    Inherits TableBase

    Private _record As SalesOrderRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287114041)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287114041)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteCustomerKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287114041)
        Initialize(folder, mode)
        OpenTable()
        WriteCustomerKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287114041)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteCustomerKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287114041)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287114006))
        Return CompactInto(Me, New SalesOrderTable(GetFolderPath(), ResourceStrings.Lookup(1287114006), _openMode), ResourceStrings.Lookup(1287114006))
    End Function

    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287114469)
        _record = New SalesOrderRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 10)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Same steps as the other OpenWithTransaction methods, ending with WriteCustomerKey regardless
    ''' of the open result.
    ''' </summary>
    Friend Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287114041)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteCustomerKey()
    End Function

    ''' <summary>
    ''' Index 0 is the 10-byte customer code at 0-9.
    ''' </summary>
    Public Sub SetCustomerKey(ByVal customerCode As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(customerCode, 0, 10)
    End Sub

    Public Sub SeekCustomerKey(ByVal customerCode As String)
        SetCustomerKey(customerCode)
    End Sub

    Public Sub WriteCustomerKey()
        SetCustomerKey(GetRecord().sCCode)
    End Sub

    ''' <summary>
    ''' Index 1 uses key type at byte 0, invoiced flag at byte 1 and order number Int32 at 4-7. This
    ''' method writes nothing to bytes 2 and 3.
    ''' </summary>
    Public Sub SetOrderKey(ByVal keyType As String, ByVal invoiced As String, ByVal salesOrder As Integer)
        SetIndex(1, 8)
        KeyBuffer.WriteStringRaw(keyType, 0, 1)
        KeyBuffer.WriteStringRaw(invoiced, 1, 1)
        KeyBuffer.WriteInt32(salesOrder, 4)
    End Sub

    Public Sub SeekOrderKey(ByVal keyType As String, ByVal invoiced As String, ByVal salesOrder As Integer)
        SetOrderKey(keyType, invoiced, salesOrder)
    End Sub

    Public Sub WriteOrderKey()
        ' Takes values from record offsets 1008, 10 and 12, in that order.
        SetOrderKey(GetRecord().sKeyType, GetRecord().sInvoiced, GetRecord().lSONum)
    End Sub

    ''' <summary>
    ''' Index 2 is the order number alone as a 4-byte Int32.
    ''' </summary>
    Public Sub SetSalesOrderKey(ByVal salesOrder As Integer)
        SetIndex(2, 4)
        KeyBuffer.WriteInt32(salesOrder, 0)
    End Sub

    Public Sub SeekSalesOrderKey(ByVal salesOrder As Integer)
        SetSalesOrderKey(salesOrder)
    End Sub

    Public Sub WriteSalesOrderKey()
        SetSalesOrderKey(GetRecord().lSONum)
    End Sub

    ''' <summary>
    ''' Index 3 is one Int32, filled by WriteInvoiceKey from lInvNum at record offset 828.
    ''' </summary>
    Public Sub SetInvoiceKey(ByVal invoice As Integer)
        SetIndex(3, 4)
        KeyBuffer.WriteInt32(invoice, 0)
    End Sub

    Public Sub SeekInvoiceKey(ByVal invoice As Integer)
        SetInvoiceKey(invoice)
    End Sub

    Public Sub WriteInvoiceKey()
        SetInvoiceKey(GetRecord().lInvNum)
    End Sub

    ''' <summary>
    ''' Index 4 is one Int32, filled from dExpShp at record offset 32.
    ''' </summary>
    Public Sub SetExpectedShipKey(ByVal expectedShip As Integer)
        SetIndex(4, 4)
        KeyBuffer.WriteInt32(expectedShip, 0)
    End Sub

    Public Sub SeekExpectedShipKey(ByVal expectedShip As Integer)
        SetExpectedShipKey(expectedShip)
    End Sub

    Public Sub WriteExpectedShipKey()
        SetExpectedShipKey(GetRecord().dExpShp)
    End Sub

    ''' <summary>
    ''' Index 5 is the whole 10-byte market code from record offset 956.
    ''' </summary>
    Public Sub SetMarketKey(ByVal marketCode As String)
        SetIndex(5, 10)
        KeyBuffer.WriteStringRaw(marketCode, 0, 10)
    End Sub

    Public Sub SeekMarketKey(ByVal marketCode As String)
        SetMarketKey(marketCode)
    End Sub

    Public Sub WriteMarketKey()
        SetMarketKey(GetRecord().sMarketCode)
    End Sub

    ''' <summary>
    ''' Index 6 uses customer code at 0-9 and order number Int32 at 12-15, 16 bytes in all. This
    ''' method writes nothing to bytes 10 and 11.
    ''' </summary>
    Public Sub SetCustomerSalesOrderKey(ByVal customerCode As String, ByVal salesOrder As Integer)
        SetIndex(6, 16)
        KeyBuffer.WriteStringRaw(customerCode, 0, 10)
        KeyBuffer.WriteInt32(salesOrder, 12)
    End Sub

    Public Sub SeekCustomerSalesOrderKey(ByVal customerCode As String, ByVal salesOrder As Integer)
        SetCustomerSalesOrderKey(customerCode, salesOrder)
    End Sub

    Public Sub WriteCustomerSalesOrderKey()
        SetCustomerSalesOrderKey(GetRecord().sCCode, GetRecord().lSONum)
    End Sub

    ''' <summary>
    ''' Index 7 is one Int32, filled from dSODate at record offset 16.
    ''' </summary>
    Public Sub SetSalesOrderDateKey(ByVal salesOrderDate As Integer)
        SetIndex(7, 4)
        KeyBuffer.WriteInt32(salesOrderDate, 0)
    End Sub

    Public Sub SeekSalesOrderDateKey(ByVal salesOrderDate As Integer)
        SetSalesOrderDateKey(salesOrderDate)
    End Sub

    Public Sub WriteSalesOrderDateKey()
        SetSalesOrderDateKey(GetRecord().dSODate)
    End Sub

    ''' <summary>
    ''' Index 8 uses the flag at byte 0 and the 10-byte customer code at 1-10, so 1 + 10 = 11.
    ''' </summary>
    Public Sub SetInvoicedCustomerKey(ByVal invoiced As String, ByVal customerCode As String)
        SetIndex(8, 11)
        KeyBuffer.WriteStringRaw(invoiced, 0, 1)
        KeyBuffer.WriteStringRaw(customerCode, 1, 10)
    End Sub

    Public Sub SeekInvoicedCustomerKey(ByVal invoiced As String, ByVal customerCode As String)
        SetInvoicedCustomerKey(invoiced, customerCode)
    End Sub

    Public Sub WriteInvoicedCustomerKey()
        SetInvoicedCustomerKey(GetRecord().sInvoiced, GetRecord().sCCode)
    End Sub

    ''' <summary>
    ''' Index 9 uses the flag at byte 0 and the 3-byte salesperson code at 1-3.
    ''' </summary>
    Public Sub SetInvoicedSlspKey(ByVal invoiced As String, ByVal salesperson As String)
        SetIndex(9, 4)
        KeyBuffer.WriteStringRaw(invoiced, 0, 1)
        KeyBuffer.WriteStringRaw(salesperson, 1, 3)
    End Sub

    Public Sub SeekInvoicedSlspKey(ByVal invoiced As String, ByVal salesperson As String)
        SetInvoicedSlspKey(invoiced, salesperson)
    End Sub

    Public Sub WriteInvoicedSlspKey()
        SetInvoicedSlspKey(GetRecord().sInvoiced, GetRecord().SalespersonCode)
    End Sub

    ''' <summary>
    ''' Index 10 uses the flag at byte 0 and the order number at 4-7. This method writes nothing to
    ''' bytes 1-3.
    ''' </summary>
    Public Sub SetInvoicedSalesOrderKey(ByVal invoiced As String, ByVal salesOrder As Integer)
        SetIndex(10, 8)
        KeyBuffer.WriteStringRaw(invoiced, 0, 1)
        KeyBuffer.WriteInt32(salesOrder, 4)
    End Sub

    Public Sub SeekInvoicedSalesOrderKey(ByVal invoiced As String, ByVal salesOrder As Integer)
        SetInvoicedSalesOrderKey(invoiced, salesOrder)
    End Sub

    Public Sub WriteInvoicedSalesOrderKey()
        SetInvoicedSalesOrderKey(GetRecord().sInvoiced, GetRecord().lSONum)
    End Sub

    Public Function GetRecord() As DalleNex.IMTNETTSTRecord
        Return _record
    End Function

    ''' <summary>
    ''' Value must be a SalesOrderRecord, or the CType cast throws. The table then shares that
    ''' object and its buffer.
    ''' </summary>
    Public Sub SetRecord(ByVal Value As DalleNex.IMTNETTSTRecord)
        _record = CType(Value, SalesOrderRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub
End Class


Friend NotInheritable Class BatchKeyTable
    Inherits TableBase

    Private _record As BatchKeyRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287114435)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287114435)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteBatchKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287114435)
        Initialize(folder, mode)
        OpenTable()
        WriteBatchKey()
    End Sub

    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287114435)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteBatchKey()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287114435)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287114450))
        Return CompactInto(Me, New BatchKeyTable(GetFolderPath(), ResourceStrings.Lookup(1287114450), _openMode), ResourceStrings.Lookup(1287114450))
    End Function

    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287114403)
        _record = New BatchKeyRecord()
        RecordBuffer = _record._recordBuffer2
        ' Eight bytes, matching the two Int32 values of the only index.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 8)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    Friend Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287114435)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteBatchKey()
    End Function

    ''' <summary>
    ''' Index 0 uses first at 0-3 and second at 4-7.
    ''' </summary>
    Public Sub SetBatchKey(ByVal first As Integer, ByVal second As Integer)
        SetIndex(0, 8)
        KeyBuffer.WriteInt32(first, 0)
        KeyBuffer.WriteInt32(second, 4)
    End Sub

    Public Sub SeekBatchKey(ByVal first As Integer, ByVal second As Integer)
        SetBatchKey(first, second)
    End Sub

    Public Sub WriteBatchKey()
        ' The key is ThirdNumber (record offset 8) followed by FirstNumber (offset 0);
        ' SecondNumber and SmallCount take no part. For example, FirstNumber 5 and ThirdNumber 9
        ' give key bytes 0-3 = 9 and 4-7 = 5.
        SetBatchKey(GetRecord().ThirdNumber(), GetRecord().FirstNumber())
    End Sub

    Public Function GetRecord() As BatchKeyRecord
        Return _record
    End Function

    ''' <summary>
    ''' Stores the caller's BatchKeyRecord itself, and a Nothing Value fails on the next line.
    ''' </summary>
    Public Sub SetRecord(ByVal Value As BatchKeyRecord)
        _record = Value
        RecordBuffer = _record._recordBuffer2
    End Sub
End Class
