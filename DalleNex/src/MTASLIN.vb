''' <summary>
''' Wraps InvoiceLineTable behind IMTASLIN. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTASLIN : Implements IMTASLIN
    ''' <summary>
    ''' DataFile is assigned only in New, and Open reuses that same table. Every key, Find, Insert
    ''' and Update call on one instance therefore goes to the same InvoiceLineTable object.
    ''' </summary>
    Dim DataFile As InvoiceLineTable
    Friend Record As TransactionLineRecord
    ''' <summary>
    ''' The record is taken from the table as soon as the table exists, so the field properties have
    ''' a record to read and write before Open or any Find. An exception from either step reaches
    ''' the caller, and no object is returned.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New InvoiceLineTable
            Record = DataFile.GetLineRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property below reads or writes Record and nothing else. None of them touches a key
    ''' buffer, so changing a key field here has no effect on a search until a SearchByKeyN or
    ''' PopulateKeyN call is made.
    ''' </summary>
    Public Property sCode() As String Implements IMTASLIN.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sSlsp() As String Implements IMTASLIN.sSlsp
        Get
            sSlsp = Record.sSlsp
        End Get
        Set(ByVal Value As String)
            Record.sSlsp = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTASLIN.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property sIO() As String Implements IMTASLIN.sIO
        Get
            sIO = Record.sIO
        End Get
        Set(ByVal Value As String)
            Record.sIO = Value
        End Set
    End Property
    ''' <summary>
    ''' dBatchDate is a search argument for five of the keys below: keys 0, 2, 3, 6 and 8.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTASLIN.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Record.dBatchDate = Value
        End Set
    End Property
    ''' <summary>
    ''' lInvNum is a search argument for both key 0 and key 1.
    ''' </summary>
    Public Property lInvNum() As Integer Implements IMTASLIN.lInvNum
        Get
            lInvNum = Record.lInvNum
        End Get
        Set(ByVal Value As Integer)
            Record.lInvNum = Value
        End Set
    End Property
    ''' <summary>
    ''' Short limits the line number to -32768 through 32767. iBatchLine and iOrdLine use the same
    ''' type, as do the line arguments of keys 1, 4 and 5.
    ''' </summary>
    Public Property iInvLine() As Short Implements IMTASLIN.iInvLine
        Get
            iInvLine = Record.iInvLine
        End Get
        Set(ByVal Value As Short)
            Record.iInvLine = Value
        End Set
    End Property
    Public Property sPCat() As String Implements IMTASLIN.sPCat
        Get
            sPCat = Record.sPCat
        End Get
        Set(ByVal Value As String)
            Record.sPCat = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTASLIN.sPCode
        Get
            sPCode = Record.sPCode
        End Get
        Set(ByVal Value As String)
            Record.sPCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTASLIN.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property cUnitPrice() As Decimal Implements IMTASLIN.cUnitPrice
        Get
            cUnitPrice = Record.cUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            Record.cUnitPrice = Value
        End Set
    End Property
    Public Property cUnitCost() As Decimal Implements IMTASLIN.cUnitCost
        Get
            cUnitCost = Record.cUnitCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cUnitCost = Value
        End Set
    End Property
    ''' <summary>
    ''' cLineDiscAmt and sngLineDiscPerc are stored as separate fields. Setting one does not
    ''' recompute the other, and neither setter changes cNetAmt.
    ''' </summary>
    Public Property cLineDiscAmt() As Decimal Implements IMTASLIN.cLineDiscAmt
        Get
            cLineDiscAmt = Record.cLineDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cLineDiscAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' The percentage is a Single, so a value such as 12.5 is stored exactly but 0.1 is not.
    ''' </summary>
    Public Property sngLineDiscPerc() As Single Implements IMTASLIN.sngLineDiscPerc
        Get
            sngLineDiscPerc = Record.sngLineDiscPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngLineDiscPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' The four quantities are independent Single fields. Nothing here keeps any of them in step
    ''' with the others, so a caller that changes one quantity must adjust the rest itself.
    ''' </summary>
    Public Property sngOrdQty() As Single Implements IMTASLIN.sngOrdQty
        Get
            sngOrdQty = Record.sngOrdQty
        End Get
        Set(ByVal Value As Single)
            Record.sngOrdQty = Value
        End Set
    End Property
    Public Property sngTDQty() As Single Implements IMTASLIN.sngTDQty
        Get
            sngTDQty = Record.sngTDQty
        End Get
        Set(ByVal Value As Single)
            Record.sngTDQty = Value
        End Set
    End Property
    Public Property sngNowQty() As Single Implements IMTASLIN.sngNowQty
        Get
            sngNowQty = Record.sngNowQty
        End Get
        Set(ByVal Value As Single)
            Record.sngNowQty = Value
        End Set
    End Property
    Public Property sngBOQty() As Single Implements IMTASLIN.sngBOQty
        Get
            sngBOQty = Record.sngBOQty
        End Get
        Set(ByVal Value As Single)
            Record.sngBOQty = Value
        End Set
    End Property
    Public Property cCostAmt() As Decimal Implements IMTASLIN.cCostAmt
        Get
            cCostAmt = Record.cCostAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCostAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' cNetAmt, cVATAmt, sngVatRate and iVATRate are four separate fields. Setting a rate does not
    ''' recompute the VAT or net amount, so keeping them consistent is up to the caller.
    ''' </summary>
    Public Property cNetAmt() As Decimal Implements IMTASLIN.cNetAmt
        Get
            cNetAmt = Record.cNetAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cNetAmt = Value
        End Set
    End Property
    Public Property cVATAmt() As Decimal Implements IMTASLIN.cVATAmt
        Get
            cVATAmt = Record.cVATAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cVATAmt = Value
        End Set
    End Property
    Public Property sngVatRate() As Single Implements IMTASLIN.sngVatRate
        Get
            sngVatRate = Record.sngVatRate
        End Get
        Set(ByVal Value As Single)
            Record.sngVatRate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTASLIN.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property iBatchLine() As Short Implements IMTASLIN.iBatchLine
        Get
            iBatchLine = Record.iBatchLine
        End Get
        Set(ByVal Value As Short)
            Record.iBatchLine = Value
        End Set
    End Property
    Public Property lOrdNum() As Integer Implements IMTASLIN.lOrdNum
        Get
            lOrdNum = Record.lOrdNum
        End Get
        Set(ByVal Value As Integer)
            Record.lOrdNum = Value
        End Set
    End Property
    Public Property iOrdLine() As Short Implements IMTASLIN.iOrdLine
        Get
            iOrdLine = Record.iOrdLine
        End Get
        Set(ByVal Value As Short)
            Record.iOrdLine = Value
        End Set
    End Property
    Public Property iVATRate() As Short Implements IMTASLIN.iVATRate
        Get
            iVATRate = Record.iVATRate
        End Get
        Set(ByVal Value As Short)
            Record.iVATRate = Value
        End Set
    End Property
    ''' <summary>
    ''' sPMS is a search argument for keys 1, 5 and 6.
    ''' </summary>
    Public Property sPMS() As String Implements IMTASLIN.sPMS
        Get
            sPMS = Record.sPMS
        End Get
        Set(ByVal Value As String)
            Record.sPMS = Value
        End Set
    End Property
    Public Property sCommission() As String Implements IMTASLIN.sCommission
        Get
            sCommission = Record.sCommission
        End Get
        Set(ByVal Value As String)
            Record.sCommission = Value
        End Set
    End Property
    Public Property sGMV() As String Implements IMTASLIN.sGMV
        Get
            sGMV = Record.sGMV
        End Get
        Set(ByVal Value As String)
            Record.sGMV = Value
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTASLIN.sChgWho
        Get
            sChgWho = Record.sChgWho
        End Get
        Set(ByVal Value As String)
            Record.sChgWho = Value
        End Set
    End Property
    Public Property sMarketCode() As String Implements IMTASLIN.sMarketCode
        Get
            sMarketCode = Record.sMarketCode
        End Get
        Set(ByVal Value As String)
            Record.sMarketCode = Value
        End Set
    End Property
    Public Property sUserComplete() As String Implements IMTASLIN.sUserComplete
        Get
            sUserComplete = Record.sUserComplete
        End Get
        Set(ByVal Value As String)
            Record.sUserComplete = Value
        End Set
    End Property
    Public Property sUpdatedStock() As String Implements IMTASLIN.sUpdatedStock
        Get
            sUpdatedStock = Record.sUpdatedStock
        End Get
        Set(ByVal Value As String)
            Record.sUpdatedStock = Value
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTASLIN.dInvDate
        Get
            dInvDate = Record.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Record.dInvDate = Value
        End Set
    End Property
    Public Property sGSType() As String Implements IMTASLIN.sGSType
        Get
            sGSType = Record.sGSType
        End Get
        Set(ByVal Value As String)
            Record.sGSType = Value
        End Set
    End Property
    ''' <summary>
    ''' Both flags are plain strings that the setters accept without checking. cRetailUnitPrice is
    ''' not tied to either flag in this class.
    ''' </summary>
    Public Property sIsRetailInvoice() As String Implements IMTASLIN.sIsRetailInvoice
        Get
            sIsRetailInvoice = Record.sIsRetailInvoice
        End Get
        Set(ByVal Value As String)
            Record.sIsRetailInvoice = Value
        End Set
    End Property
    Public Property sIsRCSLItem() As String Implements IMTASLIN.sIsRCSLItem
        Get
            sIsRCSLItem = Record.sIsRCSLItem
        End Get
        Set(ByVal Value As String)
            Record.sIsRCSLItem = Value
        End Set
    End Property
    Public Property cRetailUnitPrice() As Decimal Implements IMTASLIN.cRetailUnitPrice
        Get
            cRetailUnitPrice = Record.cRetailUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            Record.cRetailUnitPrice = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the table's Length exactly equals the position that Record reports.
    ''' For example, a Length of 120 against a position of 118 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTASLIN.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' The value comes straight from the table; this class keeps no error state of its own.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTASLIN.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy is built through New, so it has its own InvoiceLineTable that has not been passed
    ''' through Open. Only the bytes of the record buffer are copied across.
    ''' </summary>
    Public Function Clone() As IMTASLIN Implements IMTASLIN.Clone
        Dim cloned As New MTASLIN
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' The value comes from GetRecordLength, as it does in MTASCAT. MTARVAT takes its CRC from
    ''' GetChecksum instead.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTASLIN.CRC
        CRC = Record.GetRecordLength()
    End Function
    ''' <summary>
    ''' TableName, Count and Length are read from the table on every access, and this wrapper caches
    ''' none of them.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTASLIN.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTASLIN.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTASLIN.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    ''' <summary>
    ''' ReIndex is left entirely to the table, and Record is not rebound afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTASLIN.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Unlike MTARVAT and MTASCAT, Open rebinds Record after opening. The properties then use
    ''' whatever record the table holds once it is open, not necessarily the one fetched in New. An
    ''' empty FileName is passed on unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASLIN.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetLineRecord
    End Function
    ''' <summary>
    ''' Close does not touch Record.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTASLIN.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 takes sSlsp, dBatchDate and lInvNum in that order. SearchByKey0 and
    ''' SearchBySlspBatchDateInvNum make the same call, and each numbered/named pair below works the
    ''' same way.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer) Implements IMTASLIN.SearchByKey0
        DataFile.WriteSupplierInvoiceKey(sSlsp, dBatchDate, lInvNum)
    End Sub
    Public Sub SearchBySlspBatchDateInvNum(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer) Implements IMTASLIN.SearchBySlspBatchDateInvNum
        DataFile.WriteSupplierInvoiceKey(sSlsp, dBatchDate, lInvNum)
    End Sub
    ''' <summary>
    ''' PopulateKey0 takes no arguments and leaves the key content to
    ''' WriteCurrentSupplierInvoiceKey. Each PopulateKeyN below follows the same pattern with its
    ''' own writer.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTASLIN.PopulateKey0
        DataFile.WriteCurrentSupplierInvoiceKey()
    End Sub
    ''' <summary>
    ''' Key 1 takes sPMS, lInvNum and iInvLine.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short) Implements IMTASLIN.SearchByKey1
        DataFile.WritePmsInvoiceLineKey(sPMS, lInvNum, iInvLine)
    End Sub
    Public Sub SearchByPMSInvNumInvLine(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short) Implements IMTASLIN.SearchByPMSInvNumInvLine
        DataFile.WritePmsInvoiceLineKey(sPMS, lInvNum, iInvLine)
    End Sub
    Public Sub PopulateKey1() Implements IMTASLIN.PopulateKey1
        DataFile.WriteCurrentPmsInvoiceLineKey()
    End Sub
    ''' <summary>
    ''' Keys 2 and 3 have the same shape: a string followed by dBatchDate. Only the writer that is
    ''' called separates a category search from a product code search, so the wrong method still
    ''' compiles.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sPCat As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey2
        DataFile.WriteCategoryKey(sPCat, dBatchDate)
    End Sub
    Public Sub SearchByPCatBatchDate(ByVal sPCat As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByPCatBatchDate
        DataFile.WriteCategoryKey(sPCat, dBatchDate)
    End Sub
    Public Sub PopulateKey2() Implements IMTASLIN.PopulateKey2
        DataFile.WriteCurrentCategoryKey()
    End Sub
    Public Sub SearchByKey3(ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey3
        DataFile.WriteProductCodeKey(sPCode, dBatchDate)
    End Sub
    Public Sub SearchByPCodeBatchDate(ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByPCodeBatchDate
        DataFile.WriteProductCodeKey(sPCode, dBatchDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTASLIN.PopulateKey3
        DataFile.WriteCurrentProductCodeKey()
    End Sub
    ''' <summary>
    ''' Key 4 is the only key with no string part: lBatch followed by iBatchLine.
    ''' </summary>
    Public Sub SearchByKey4(ByVal lBatch As Integer, ByVal iBatchLine As Short) Implements IMTASLIN.SearchByKey4
        DataFile.WriteBatchLineKey(lBatch, iBatchLine)
    End Sub
    Public Sub SearchByBatchBatchLine(ByVal lBatch As Integer, ByVal iBatchLine As Short) Implements IMTASLIN.SearchByBatchBatchLine
        DataFile.WriteBatchLineKey(lBatch, iBatchLine)
    End Sub
    Public Sub PopulateKey4() Implements IMTASLIN.PopulateKey4
        DataFile.WriteCurrentBatchLineKey()
    End Sub
    ''' <summary>
    ''' Key 5 pairs sPMS with the order number and order line, where key 1 uses the invoice number
    ''' and invoice line.
    ''' </summary>
    Public Sub SearchByKey5(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTASLIN.SearchByKey5
        DataFile.WriteOrderLineKey(sPMS, lOrdNum, iOrdLine)
    End Sub
    Public Sub SearchByPMSOrdNumOrdLine(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short) Implements IMTASLIN.SearchByPMSOrdNumOrdLine
        DataFile.WriteOrderLineKey(sPMS, lOrdNum, iOrdLine)
    End Sub
    Public Sub PopulateKey5() Implements IMTASLIN.PopulateKey5
        DataFile.WriteCurrentOrderLineKey()
    End Sub
    ''' <summary>
    ''' Keys 6 and 8 both take two strings followed by dBatchDate. Key 6 takes sPMS then sCode,
    ''' while key 8 takes sCode then sPCode. Swapped strings still compile, so the argument order
    ''' has to be checked by eye.
    ''' </summary>
    Public Sub SearchByKey6(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey6
        DataFile.WritePmsCodeDateKey(sPMS, sCode, dBatchDate)
    End Sub
    Public Sub SearchByPMSCodeBatchDate(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByPMSCodeBatchDate
        DataFile.WritePmsCodeDateKey(sPMS, sCode, dBatchDate)
    End Sub
    Public Sub PopulateKey6() Implements IMTASLIN.PopulateKey6
        DataFile.WriteCurrentPmsCodeDateKey()
    End Sub
    ''' <summary>
    ''' Key 7 takes the single string sGMV.
    ''' </summary>
    Public Sub SearchByKey7(ByVal sGMV As String) Implements IMTASLIN.SearchByKey7
        DataFile.WriteGmvKey(sGMV)
    End Sub
    Public Sub SearchByGMV(ByVal sGMV As String) Implements IMTASLIN.SearchByGMV
        DataFile.WriteGmvKey(sGMV)
    End Sub
    Public Sub PopulateKey7() Implements IMTASLIN.PopulateKey7
        DataFile.WriteCurrentGmvKey()
    End Sub
    Public Sub SearchByKey8(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByKey8
        DataFile.WriteCodeProductKey(sCode, sPCode, dBatchDate)
    End Sub
    Public Sub SearchByCodePCodeBatchDate(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer) Implements IMTASLIN.SearchByCodePCodeBatchDate
        DataFile.WriteCodeProductKey(sCode, sPCode, dBatchDate)
    End Sub
    Public Sub PopulateKey8() Implements IMTASLIN.PopulateKey8
        DataFile.WriteCurrentCodeProductKey()
    End Sub
    ''' <summary>
    ''' Each Find passes LockType straight to the table, with None as the default. Record is rebound
    ''' whether or not the find succeeded, so the fields mean something only after a True result.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetLineRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetLineRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetLineRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetLineRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetLineRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetLineRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetLineRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLIN.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetLineRecord
    End Function
    ''' <summary>
    ''' Nothing from this wrapper is passed in; the table writes the record it currently holds.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASLIN.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Insert goes through InsertFromSimilarTable with Me. Even an insert of this object's own
    ''' record therefore puts a clone of Record into the table and then rebinds Record.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTASLIN.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source's Record is cloned before it is set, so Table keeps its own record object
    ''' unchanged. Me is then rebound to the table's record, even when Insert returns False.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTASLIN) As Boolean Implements IMTASLIN.InsertFromSimilarTable
        DataFile.SetLineRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.GetLineRecord
    End Function
    ''' <summary>
    ''' Zap goes straight to the table and does not change Record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTASLIN.Zap
        Zap = DataFile.Zap()
    End Function
End Class
