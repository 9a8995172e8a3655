''' <summary>
''' Wraps SalesLineTable, one invoice line per record, with five keys. Each key has a SearchByKeyN
''' method, a named alias making the same call, and a PopulateKeyN that builds the key from the
''' current record.
''' </summary>
Public Class MTWSLIN
    Implements IMTWSLIN

    'Constructor
    Sub New()
        ' Building the table and reading its record happen inside one Try, so any exception from
        ' either step stops construction, and the caller never gets a wrapper with only one of
        ' mClass and Record set.
        Try
            ' mClass is assigned here and nowhere else in the class. Every key, navigation and
            ' write call below goes to this one SalesLineTable instance for the life of the
            ' wrapper.
            mClass = New SalesLineTable
            ' Record is filled at construction, so fields and keys can be set before Open.
            Record = mClass.CurrentRecord()
        Catch e As System.Exception
            Throw e
        End Try
    End Sub

    'Members
    Private mClass As SalesLineTable
''' <summary>
''' Record is Friend so another MTWSLIN can read it, as Clone and InsertFromSimilarTable do. Finds
''' and inserts reassign it from mClass.CurrentRecord, so a reference taken before one of those
''' calls may not be the one the properties read afterwards.
''' </summary>
Friend Record As SalesLineRecord


    'Properties
    Public Property sCode() As String Implements IMTWSLIN.sCode
        Get
            ' sCode is a part of keys 1, 2, 3 and 4. The setter writes Record only. A key value is
            ' built only when a SearchBy or PopulateKey method is called.
            sCode = Record.sCode
        End Get
        Set(ByVal value As String)
            Record.sCode = value
        End Set
    End Property

    Public Property sSlsp() As String Implements IMTWSLIN.sSlsp
        Get
            ' The interface name differs from the record field it maps to. Renaming either side
            ' breaks this mapping, and the same holds for the other properties whose names differ.
            sSlsp = Record.SalespersonCode
        End Get
        Set(ByVal value As String)
            Record.SalespersonCode = value
        End Set
    End Property

    Public Property sType() As String Implements IMTWSLIN.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal value As String)
            Record.sType = value
        End Set
    End Property

    Public Property sIO() As String Implements IMTWSLIN.sIO
        Get
            sIO = Record.InOutFlag
        End Get
        Set(ByVal value As String)
            Record.InOutFlag = value
        End Set
    End Property

    ''' <summary>
    ''' The batch date stays an Integer through the property. A value read here can therefore be
    ''' passed unchanged as the third argument of SearchByKey4.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTWSLIN.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal value As Integer)
            Record.dBatchDate = value
        End Set
    End Property

    Public Property lInvNum() As Integer Implements IMTWSLIN.lInvNum
        Get
            lInvNum = Record.lInvNum
        End Get
        Set(ByVal value As Integer)
            Record.lInvNum = value
        End Set
    End Property

    ''' <summary>
    ''' Short holds -32768 to 32767. A caller converting an Integer such as 40000 to Short for this
    ''' property gets an overflow before the value reaches Record.
    ''' </summary>
    Public Property iInvLine() As Short Implements IMTWSLIN.iInvLine
        Get
            iInvLine = Record.iInvLine
        End Get
        Set(ByVal value As Short)
            Record.iInvLine = value
        End Set
    End Property

    ''' <summary>
    ''' sPCat and sPCode are the two parts of key 0 and the last two parts of key 1.
    ''' </summary>
    Public Property sPCat() As String Implements IMTWSLIN.sPCat
        Get
            sPCat = Record.ProductCategory
        End Get
        Set(ByVal value As String)
            Record.ProductCategory = value
        End Set
    End Property

    Public Property sPCode() As String Implements IMTWSLIN.sPCode
        Get
            sPCode = Record.sPCode
        End Get
        Set(ByVal value As String)
            Record.sPCode = value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTWSLIN.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal value As String)
            Record.sDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Unit price and unit cost are separate Decimal fields. Nothing here multiplies them by a
    ''' quantity or relates them to cCostAmt or cNetAmt.
    ''' </summary>
    Public Property cUnitPrice() As Decimal Implements IMTWSLIN.cUnitPrice
        Get
            cUnitPrice = Record.cUnitPrice
        End Get
        Set(ByVal value As Decimal)
            Record.cUnitPrice = value
        End Set
    End Property

    Public Property cUnitCost() As Decimal Implements IMTWSLIN.cUnitCost
        Get
            cUnitCost = Record.cUnitCost
        End Get
        Set(ByVal value As Decimal)
            Record.cUnitCost = value
        End Set
    End Property

    ''' <summary>
    ''' The discount amount and the discount percentage are stored separately. Setting one never
    ''' recalculates the other.
    ''' </summary>
    Public Property cLineDiscAmt() As Decimal Implements IMTWSLIN.cLineDiscAmt
        Get
            cLineDiscAmt = Record.cLineDiscAmt
        End Get
        Set(ByVal value As Decimal)
            Record.cLineDiscAmt = value
        End Set
    End Property

    ''' <summary>
    ''' Being Single, the percentage keeps a value such as 12.5 exactly, but 0.1 only approximately.
    ''' </summary>
    Public Property sngLineDiscPerc() As Single Implements IMTWSLIN.sngLineDiscPerc
        Get
            sngLineDiscPerc = Record.sngLineDiscPerc
        End Get
        Set(ByVal value As Single)
            Record.sngLineDiscPerc = value
        End Set
    End Property

    ''' <summary>
    ''' Quantities are Single, about 7 significant digits. For example, 1234567.8 is held as
    ''' 1234567.75, while amounts stay exact in Decimal.
    ''' </summary>
    Public Property sngOrdQty() As Single Implements IMTWSLIN.sngOrdQty
        Get
            sngOrdQty = Record.sngOrdQty
        End Get
        Set(ByVal value As Single)
            Record.sngOrdQty = value
        End Set
    End Property

    Public Property sngTDQty() As Single Implements IMTWSLIN.sngTDQty
        Get
            sngTDQty = Record.DeliveredQuantity
        End Get
        Set(ByVal value As Single)
            Record.DeliveredQuantity = value
        End Set
    End Property

    ''' <summary>
    ''' The four quantities are independent fields. Ordered 10, delivered 4, now 3 and back order 3
    ''' are stored as given, and nothing here checks that they add up.
    ''' </summary>
    Public Property sngNowQty() As Single Implements IMTWSLIN.sngNowQty
        Get
            sngNowQty = Record.sngNowQty
        End Get
        Set(ByVal value As Single)
            Record.sngNowQty = value
        End Set
    End Property

    Public Property sngBOQty() As Single Implements IMTWSLIN.sngBOQty
        Get
            sngBOQty = Record.sngBOQty
        End Get
        Set(ByVal value As Single)
            Record.sngBOQty = value
        End Set
    End Property

    Public Property cCostAmt() As Decimal Implements IMTWSLIN.cCostAmt
        Get
            cCostAmt = Record.cCostAmt
        End Get
        Set(ByVal value As Decimal)
            Record.cCostAmt = value
        End Set
    End Property

    Public Property cNetAmt() As Decimal Implements IMTWSLIN.cNetAmt
        Get
            cNetAmt = Record.cNetAmt
        End Get
        Set(ByVal value As Decimal)
            ' Net amount, VAT amount and both VAT rate fields are stored as given. None is derived
            ' from the others here.
            Record.cNetAmt = value
        End Set
    End Property

    Public Property cVATAmt() As Decimal Implements IMTWSLIN.cVATAmt
        Get
            cVATAmt = Record.VatAmount
        End Get
        Set(ByVal value As Decimal)
            Record.VatAmount = value
        End Set
    End Property

    Public Property sngVatRate() As Single Implements IMTWSLIN.sngVatRate
        Get
            sngVatRate = Record.sngVatRate
        End Get
        Set(ByVal value As Single)
            Record.sngVatRate = value
        End Set
    End Property

    ''' <summary>
    ''' lBatch with iBatchLine, like lOrdNum with iOrdLine below, pairs an Integer number with a
    ''' Short line. None of these four fields is part of any of the five keys, so none can be
    ''' searched for directly through this wrapper.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTWSLIN.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal value As Integer)
            Record.lBatch = value
        End Set
    End Property

    Public Property iBatchLine() As Short Implements IMTWSLIN.iBatchLine
        Get
            iBatchLine = Record.iBatchLine
        End Get
        Set(ByVal value As Short)
            Record.iBatchLine = value
        End Set
    End Property

    Public Property lOrdNum() As Integer Implements IMTWSLIN.lOrdNum
        Get
            lOrdNum = Record.lOrdNum
        End Get
        Set(ByVal value As Integer)
            Record.lOrdNum = value
        End Set
    End Property

    Public Property iOrdLine() As Short Implements IMTWSLIN.iOrdLine
        Get
            iOrdLine = Record.iOrdLine
        End Get
        Set(ByVal value As Short)
            Record.iOrdLine = value
        End Set
    End Property

    ''' <summary>
    ''' iVATRate holds whole numbers only, unlike the Single sngVatRate. Converting 17.5 to Short in
    ''' VB gives 18, because halves round to the even value.
    ''' </summary>
    Public Property iVATRate() As Short Implements IMTWSLIN.iVATRate
        Get
            iVATRate = Record.iVATRate
        End Get
        Set(ByVal value As Short)
            Record.iVATRate = value
        End Set
    End Property

    ''' <summary>
    ''' sPMS is the last part of key 2 and of key 3.
    ''' </summary>
    Public Property sPMS() As String Implements IMTWSLIN.sPMS
        Get
            sPMS = Record.PmsCode
        End Get
        Set(ByVal value As String)
            Record.PmsCode = value
        End Set
    End Property

    Public Property sCommission() As String Implements IMTWSLIN.sCommission
        Get
            sCommission = Record.sCommission
        End Get
        Set(ByVal value As String)
            Record.sCommission = value
        End Set
    End Property

    Public Property sGMV() As String Implements IMTWSLIN.sGMV
        Get
            sGMV = Record.GoodsMovementCode
        End Get
        Set(ByVal value As String)
            Record.GoodsMovementCode = value
        End Set
    End Property

    ''' <summary>
    ''' The change author is only what callers set. Neither Update nor Insert in this wrapper fills
    ''' it in.
    ''' </summary>
    Public Property sChgWho() As String Implements IMTWSLIN.sChgWho
        Get
            sChgWho = Record.ChangedBy
        End Get
        Set(ByVal value As String)
            Record.ChangedBy = value
        End Set
    End Property

    Public Property sMarketCode() As String Implements IMTWSLIN.sMarketCode
        Get
            sMarketCode = Record.sMarketCode
        End Get
        Set(ByVal value As String)
            Record.sMarketCode = value
        End Set
    End Property

    ''' <summary>
    ''' These two string fields are stored as given. Update and Insert here neither read nor change
    ''' them.
    ''' </summary>
    Public Property sUserComplete() As String Implements IMTWSLIN.sUserComplete
        Get
            sUserComplete = Record.sUserComplete
        End Get
        Set(ByVal value As String)
            Record.sUserComplete = value
        End Set
    End Property

    Public Property sUpdatedStock() As String Implements IMTWSLIN.sUpdatedStock
        Get
            sUpdatedStock = Record.sUpdatedStock
        End Get
        Set(ByVal value As String)
            Record.sUpdatedStock = value
        End Set
    End Property

    ''' <summary>
    ''' dInvDate is a separate Integer from dBatchDate. Only dBatchDate belongs to key 4.
    ''' </summary>
    Public Property dInvDate() As Integer Implements IMTWSLIN.dInvDate
        Get
            dInvDate = Record.dInvDate
        End Get
        Set(ByVal value As Integer)
            Record.dInvDate = value
        End Set
    End Property

    Public Property sGSType() As String Implements IMTWSLIN.sGSType
        Get
            sGSType = Record.sGSType
        End Get
        Set(ByVal value As String)
            Record.sGSType = value
        End Set
    End Property

    'Methods
    Public Function RecordLengthIsValid() As Boolean Implements IMTWSLIN.RecordLengthIsValid
        ' True only when the table's record length equals the position Record reports. With a
        ' length of 300 and a position of 296 it returns False.
        RecordLengthIsValid = mClass.Length = Record.GetPosition()
    End Function

    ''' <summary>
    ''' The code comes from mClass. Read it right after the call that failed, since any later call
    ''' on this wrapper goes to the same mClass and may change it.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTWSLIN.GetLastError
        GetLastError = mClass.GetLastError()
    End Function

    Public Function Clone() As IMTWSLIN Implements IMTWSLIN.Clone
        ' The copy gets a fresh, unopened SalesLineTable. Only the field values are copied.
        Dim X As New MTWSLIN

        ' The copy goes into the Record that the new wrapper's constructor already created. The
        ' clone must be opened before it can search or write.
        X.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = X
    End Function

    Public Function CRC() As Integer Implements IMTWSLIN.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTWSLIN.TableName
        Get
            TableName = mClass.TableName
        End Get
    End Property

    ''' <summary>
    ''' Count and Length are read from mClass on each access and are not cached in this wrapper.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTWSLIN.Count
        Get
            Count = mClass.Count
        End Get
    End Property

    ''' <summary>
    ''' This is the value RecordLengthIsValid compares with Record.GetPosition.
    ''' </summary>
    Public ReadOnly Property Length() As Integer Implements IMTWSLIN.Length
        Get
            Length = mClass.Length
        End Get
    End Property

    ''' <summary>
    ''' The result is mClass's own Boolean, returned unchanged.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTWSLIN.ReIndex
        ReIndex = mClass.ReIndex
    End Function

    ''' <summary>
    ''' DataPath is used only here. The property setters and key methods work before Open, but every
    ''' find and write goes through mClass, which this call opens. With only DataPath given, it
    ''' opens in btrOpen.Normal mode with TransactionIds.eTrxNone.
    ''' </summary>
    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTWSLIN.Open
        Return mClass.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    ''' <summary>
    ''' Close reaches mClass only. Record keeps its last values, so the properties still read them
    ''' after closing.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTWSLIN.Close
        Close = mClass.Close
    End Function

    Public Sub SearchByKey0(ByVal sPCat As String,ByVal sPCode As String) Implements IMTWSLIN.SearchByKey0
        ' Key 0 is product category, then product code.
        mClass.SetPcatKey(sPCat, sPCode)
    End Sub

    ''' <summary>
    ''' This makes the same call as SearchByKey0. If the key layout changes, both methods must be
    ''' changed together.
    ''' </summary>
    Public Sub SearchByPCatPCode(ByVal sPCat As String,ByVal sPCode As String) Implements IMTWSLIN.SearchByPCatPCode
        mClass.SetPcatKey(sPCat, sPCode)
    End Sub

    ''' <summary>
    ''' Unlike SearchByKey0, this takes no arguments. SetPcatKeyFromCurrent reads the key parts from
    ''' mClass's current record.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTWSLIN.PopulateKey0
        mClass.SetPcatKeyFromCurrent()
    End Sub

    Public Sub SearchByKey1(ByVal sCode As String,ByVal sPCat As String,ByVal sPCode As String) Implements IMTWSLIN.SearchByKey1
        ' Key 1 puts sCode before the product category and product code. Argument order must
        ' match.
        mClass.SetCodePcatKey(sCode, sPCat, sPCode)
    End Sub

    ''' <summary>
    ''' This is the same call as SearchByKey1, with the same argument order.
    ''' </summary>
    Public Sub SearchByCodePCatPCode(ByVal sCode As String,ByVal sPCat As String,ByVal sPCode As String) Implements IMTWSLIN.SearchByCodePCatPCode
        mClass.SetCodePcatKey(sCode, sPCat, sPCode)
    End Sub

    ''' <summary>
    ''' Key 1 is taken from mClass's current record, in the same order SearchByKey1 uses.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTWSLIN.PopulateKey1
        mClass.SetCodePcatKeyFromCurrent()
    End Sub

    Public Sub SearchByKey2(ByVal cNetAmt As Decimal,ByVal sCode As String,ByVal sPMS As String) Implements IMTWSLIN.SearchByKey2
        ' Key 2 leads with the Decimal net amount, followed by sCode and sPMS.
        mClass.SetNetAmtKey(cNetAmt, sCode, sPMS)
    End Sub

    ''' <summary>
    ''' This is the same call as SearchByKey2. The first argument is the Decimal net amount, not a
    ''' string.
    ''' </summary>
    Public Sub SearchByNetAmtCodePMS(ByVal cNetAmt As Decimal,ByVal sCode As String,ByVal sPMS As String) Implements IMTWSLIN.SearchByNetAmtCodePMS
        mClass.SetNetAmtKey(cNetAmt, sCode, sPMS)
    End Sub

    ''' <summary>
    ''' Key 2 is built from mClass's current record, so the net amount leads here too.
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTWSLIN.PopulateKey2
        mClass.SetNetAmtKeyFromCurrent()
    End Sub

    Public Sub SearchByKey3(ByVal sCode As String,ByVal sPMS As String) Implements IMTWSLIN.SearchByKey3
        ' Key 3 is sCode, then sPMS.
        mClass.SetCodePmsKey(sCode, sPMS)
    End Sub

    ''' <summary>
    ''' This is the same call as SearchByKey3.
    ''' </summary>
    Public Sub SearchByCodePMS(ByVal sCode As String,ByVal sPMS As String) Implements IMTWSLIN.SearchByCodePMS
        mClass.SetCodePmsKey(sCode, sPMS)
    End Sub

    ''' <summary>
    ''' Key 3 comes from mClass's current record rather than from arguments.
    ''' </summary>
    Public Sub PopulateKey3() Implements IMTWSLIN.PopulateKey3
        mClass.SetCodePmsKeyFromCurrent()
    End Sub

    Public Sub SearchByKey4(ByVal sMarketCode As String,ByVal sCode As String,ByVal dBatchDate As Integer,ByVal lInvNum As Integer) Implements IMTWSLIN.SearchByKey4
        ' Key 4 has four parts in the order market code, sCode, batch date, invoice number. The
        ' batch date is an Integer, not a Date.
        mClass.SetMarketKey(sMarketCode, sCode, dBatchDate, lInvNum)
    End Sub

    ''' <summary>
    ''' This is the same call as SearchByKey4, with the same four-part argument order.
    ''' </summary>
    Public Sub SearchByMarketCodeCodeBatchDateInvNum(ByVal sMarketCode As String,ByVal sCode As String,ByVal dBatchDate As Integer,ByVal lInvNum As Integer) Implements IMTWSLIN.SearchByMarketCodeCodeBatchDateInvNum
        mClass.SetMarketKey(sMarketCode, sCode, dBatchDate, lInvNum)
    End Sub

    ''' <summary>
    ''' All four parts of key 4 are read from mClass's current record.
    ''' </summary>
    Public Sub PopulateKey4() Implements IMTWSLIN.PopulateKey4
        mClass.SetMarketKeyFromCurrent()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindLessOrEqual
        FindLessOrEqual = mClass.FindLessOrEqual(LockType)
        ' Record is re-read after every find, successful or not. Test the returned Boolean before
        ' using the fields.
        Record = mClass.CurrentRecord()
    End Function

    ''' <summary>
    ''' The result is mClass's Boolean, and Record is refreshed afterwards whatever that result is,
    ''' as in every Find method here.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindLessThan
        FindLessThan = mClass.FindLessThan(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindLast
        FindLast = mClass.FindLast(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindPrevious
        FindPrevious = mClass.FindPrevious(LockType)
        Record = mClass.CurrentRecord()
    End Function

    ''' <summary>
    ''' LockType defaults to btrLock.None and is passed straight to mClass, as in every Find method
    ''' here.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindExact
        FindExact = mClass.FindExact(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindNext
        FindNext = mClass.FindNext(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindFirst
        FindFirst = mClass.FindFirst(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWSLIN.FindNearest
        FindNearest = mClass.FindNearest(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function Update() As Boolean Implements IMTWSLIN.Update
        ' Passes nothing from this wrapper; mClass writes its own current record.
        Update = mClass.Update
    End Function

    Public Function Insert() As Boolean Implements IMTWSLIN.Insert
        ' Inserting this instance uses the same path as copying from another one, with Table being
        ' Me.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTWSLIN) As Boolean Implements IMTWSLIN.InsertFromSimilarTable
        ' Insert takes no arguments, so the record has to be given to mClass first.
        mClass.UseRecord(Table.Record.Clone())
        ' The returned Boolean is mClass.Insert's result. The re-read that follows runs whether or
        ' not the insert succeeded.
        InsertFromSimilarTable = mClass.Insert()
        ' Re-read so the properties show what mClass holds after the insert.
        Record = mClass.CurrentRecord()
    End Function

    ''' <summary>
    ''' Zap goes straight to mClass and does not re-read Record. The properties keep showing the
    ''' last record until the next find or insert.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTWSLIN.Zap
        Zap = mClass.Zap
    End Function

End Class
