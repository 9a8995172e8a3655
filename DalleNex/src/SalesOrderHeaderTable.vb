''' <summary>
''' Gives keyed access to the sales order header file through eleven indexes, numbered 0 to 10, each
''' prepared by a Set*Key method that calls SetIndex with the index number and key length and then
''' writes the key fields into KeyBuffer. One SalesOrderHeaderRecord is owned by the table, and its
''' buffer is the base class's RecordBuffer, so rows read by the base appear in that record's
''' properties. Constructors that take a path, and OpenForTransaction, rebuild the buffers, open the
''' file and then key on the current record's customer code. Each FindBy* method only sets the key,
''' and each FindCurrent* method builds the key from the current record's fields.
''' </summary>
Friend NotInheritable Class SalesOrderHeaderTable
    Inherits TableBase

    Private _record As SalesOrderHeaderRecord

#Region " Constructors "

    ''' <summary>
    ''' Builds buffers without opening the file or setting a key.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287124637)
        InitialiseBuffers(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal path As String)
        _fileName = ResourceStrings.Lookup(1287124637)
        InitialiseBuffers(path, btrOpen.Normal)
        OpenTable()
        FindCurrentCustomerCode()
    End Sub

    Public Sub New(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287124637)
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentCustomerCode()
    End Sub

    ''' <summary>
    ''' An empty tableFileName falls back to the default file name; Nothing throws on .Length.
    ''' </summary>
    Public Sub New(ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen)
        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124637)
        End If
        InitialiseBuffers(path, btrOpenMode)
        OpenTable()
        FindCurrentCustomerCode()
    End Sub

#End Region

#Region " Public Overrides "

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287124637)
        End Get
    End Property

    ''' <summary>
    ''' Steps run in order: Zap only when the file name starts with a fixed prefix, create the
    ''' target file, then open a table on it in the same folder and mode and return CompactInto's
    ''' result.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If (_fileName.StartsWith(ResourceStrings.Lookup(1287122123))) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124589))
        ReIndex = CompactInto(Me, New SalesOrderHeaderTable(GetFolderPath(), ResourceStrings.Lookup(1287124589), _openMode), ResourceStrings.Lookup(1287124589))
    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Starts a fresh record each time, so a record set earlier through SetCurrentRecord is not
    ''' kept. The key buffer starts at 10 bytes, the length of the customer-code key.
    ''' </summary>
    Private Sub InitialiseBuffers(ByVal path As String, ByVal btrOpenMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124603)
        _record = New SalesOrderHeaderRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & 0, 10)
        SetFolderPath(path)
        _openMode = btrOpenMode
    End Sub

#End Region

#Region " Public Overloads "

    ''' <summary>
    ''' Only this entry point appends the missing path delimiter. The open result is returned, and
    ''' FindCurrentCustomerCode runs whatever that result is.
    ''' </summary>
    Friend Function OpenForTransaction( _
            ByVal path As String, ByVal tableFileName As String, ByVal btrOpenMode As btrOpen, ByVal eTrxIDs As TransactionIds) As Boolean

        ' Append file delimiter to path if omitted.
        If (Not path.EndsWith(ResourceStrings.Lookup(1287122108))) Then
            path = path & ResourceStrings.Lookup(1287122108)
        End If

        If (tableFileName.Length > 0) Then
            _fileName = tableFileName
        Else
            _fileName = ResourceStrings.Lookup(1287124637)
        End If

        InitialiseBuffers(path, btrOpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(btrOpenMode, eTrxIDs)
        FindCurrentCustomerCode()
    End Function

#End Region

#Region " Primary Key Collection Methods "

    ''' <summary>
    ''' Index 0 is the 10-character customer code at key offset 0.
    ''' </summary>
    Public Sub SetCustomerCodeKey(ByVal p1 As String)
        SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(p1, 0, 10)
    End Sub

    Public Sub FindByCustomerCode(ByVal p1 As String)
        SetCustomerCodeKey(p1)
    End Sub

    Public Sub FindCurrentCustomerCode()
        SetCustomerCodeKey(CurrentRecord.sCCode)
    End Sub

    ''' <summary>
    ''' Index 1 uses 8 bytes: key type in byte 0, the invoiced flag in byte 1, bytes 2–3 not
    ''' written, and the order number as an Int32 at offset 4.
    ''' </summary>
    Public Sub SetKeyTypeInvoicedSoNumKey(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Int32)
        SetIndex(1, 8)
        KeyBuffer.WriteStringRaw(p1, 0, 1)
        KeyBuffer.WriteStringRaw(p2, 1, 1)
        KeyBuffer.WriteInt32(p3, 4)
    End Sub

    Public Sub FindByKeyTypeInvoicedSoNum(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Int32)
        SetKeyTypeInvoicedSoNumKey(p1, p2, p3)
    End Sub

    Public Sub FindCurrentKeyTypeInvoicedSoNum()
        SetKeyTypeInvoicedSoNumKey(CurrentRecord.sKeyType, CurrentRecord.sInvoiced, CurrentRecord.lSONum)
    End Sub

    ''' <summary>
    ''' Index 2 is the order number alone; indexes 3, 4 and 7 below use the same 4-byte Int32 layout
    ''' for the invoice number, expected ship date and order date.
    ''' </summary>
    Public Sub SetSoNumKey(ByVal p1 As Int32)
        SetIndex(2, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindBySoNum(ByVal p1 As Int32)
        SetSoNumKey(p1)
    End Sub

    Public Sub FindCurrentSoNum()
        SetSoNumKey(CurrentRecord.lSONum)
    End Sub

    Public Sub SetInvoiceNumKey(ByVal p1 As Int32)
        SetIndex(3, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindByInvoiceNum(ByVal p1 As Int32)
        SetInvoiceNumKey(p1)
    End Sub

    Public Sub FindCurrentInvoiceNum()
        SetInvoiceNumKey(CurrentRecord.lInvNum)
    End Sub

    ''' <summary>
    ''' The expected ship date is keyed as a plain Int32, the same type as the record's dExpShp
    ''' value used in FindCurrentExpShipDate.
    ''' </summary>
    Public Sub SetExpShipDateKey(ByVal p1 As Int32)
        SetIndex(4, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindByExpShipDate(ByVal p1 As Int32)
        SetExpShipDateKey(p1)
    End Sub

    Public Sub FindCurrentExpShipDate()
        SetExpShipDateKey(CurrentRecord.dExpShp)
    End Sub

    Public Sub SetMarketCodeKey(ByVal p1 As String)
        SetIndex(5, 10)
        KeyBuffer.WriteStringRaw(p1, 0, 10)
    End Sub

    Public Sub FindByMarketCode(ByVal p1 As String)
        SetMarketCodeKey(p1)
    End Sub

    Public Sub FindCurrentMarketCode()
        SetMarketCodeKey(CurrentRecord.sMarketCode)
    End Sub

    ''' <summary>
    ''' Index 6 is 16 bytes: the customer code in bytes 0–9, bytes 10–11 not written, and the order
    ''' number at offset 12, so orders sort by number within a customer.
    ''' </summary>
    Public Sub SetCustomerSoNumKey(ByVal p1 As String, ByVal p2 As Int32)
        SetIndex(6, 16)
        KeyBuffer.WriteStringRaw(p1, 0, 10)
        KeyBuffer.WriteInt32(p2, 12)
    End Sub

    Public Sub FindByCustomerSoNum(ByVal p1 As String, ByVal p2 As Int32)
        SetCustomerSoNumKey(p1, p2)
    End Sub

    Public Sub FindCurrentCustomerSoNum()
        SetCustomerSoNumKey(CurrentRecord.sCCode, CurrentRecord.lSONum)
    End Sub

    Public Sub SetSoDateKey(ByVal p1 As Int32)
        SetIndex(7, 4)
        KeyBuffer.WriteInt32(p1, 0)
    End Sub

    Public Sub FindBySoDate(ByVal p1 As Int32)
        SetSoDateKey(p1)
    End Sub

    Public Sub FindCurrentSoDate()
        SetSoDateKey(CurrentRecord.dSODate)
    End Sub

    ''' <summary>
    ''' Index 8 is 11 bytes: the 1-character invoiced flag in byte 0, directly followed by the
    ''' 10-character customer code.
    ''' </summary>
    Public Sub SetInvoicedCustomerKey(ByVal p1 As String, ByVal p2 As String)
        SetIndex(8, 11)
        KeyBuffer.WriteStringRaw(p1, 0, 1)
        KeyBuffer.WriteStringRaw(p2, 1, 10)
    End Sub

    Public Sub FindByInvoicedCustomer(ByVal p1 As String, ByVal p2 As String)
        SetInvoicedCustomerKey(p1, p2)
    End Sub

    Public Sub FindCurrentInvoicedCustomer()
        SetInvoicedCustomerKey(CurrentRecord.sInvoiced, CurrentRecord.sCCode)
    End Sub

    ''' <summary>
    ''' Index 9 is 4 bytes: the invoiced flag, then a 3-character salesperson code at offset 1.
    ''' </summary>
    Public Sub SetInvoicedSlspKey(ByVal p1 As String, ByVal p2 As String)
        SetIndex(9, 4)
        KeyBuffer.WriteStringRaw(p1, 0, 1)
        KeyBuffer.WriteStringRaw(p2, 1, 3)
    End Sub

    Public Sub FindByInvoicedSlsp(ByVal p1 As String, ByVal p2 As String)
        SetInvoicedSlspKey(p1, p2)
    End Sub

    Public Sub FindCurrentInvoicedSlsp()
        SetInvoicedSlspKey(CurrentRecord.sInvoiced, CurrentRecord.SalespersonCode)
    End Sub

    ''' <summary>
    ''' Index 10 uses the same 8-byte shape as index 1 without the key type: the flag in byte 0 and
    ''' the Int32 order number at offset 4.
    ''' </summary>
    Public Sub SetInvoicedSoNumKey(ByVal p1 As String, ByVal p2 As Int32)
        SetIndex(10, 8)
        KeyBuffer.WriteStringRaw(p1, 0, 1)
        KeyBuffer.WriteInt32(p2, 4)
    End Sub

    Public Sub FindByInvoicedSoNum(ByVal p1 As String, ByVal p2 As Int32)
        SetInvoicedSoNumKey(p1, p2)
    End Sub

    Public Sub FindCurrentInvoicedSoNum()
        SetInvoicedSoNumKey(CurrentRecord.sInvoiced, CurrentRecord.lSONum)
    End Sub

#End Region

    Public Function CurrentRecord() As IMTASOHDRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' DirectCast throws for any IMTASOHDRecord that is not a SalesOrderHeaderRecord; rebinding
    ''' RecordBuffer makes later base-class reads fill the new record.
    ''' </summary>
    Public Sub SetCurrentRecord(ByVal record As IMTASOHDRecord)
        _record = DirectCast(record, SalesOrderHeaderRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
