''' <summary>
''' Wraps SalesOrderDetailFile behind IMTASOBD. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTASOBD : Implements IMTASOBD
    ''' <summary>
    ''' Created once in New and never reassigned, so every file call made by this instance, and
    ''' every rebinding of Record, go through this one object.
    ''' </summary>
    Dim DataFile As SalesOrderDetailFile
    ''' <summary>
    ''' Every property below reads and writes through this reference when it is called, so after a
    ''' rebinding the getters show the newly bound record with no refresh step.
    ''' </summary>
    Friend Record As SalesOrderDetailRecord
    ''' <summary>
    ''' Builds the file object and binds Record to its current record straight away, so properties
    ''' can be read or set on a new instance before Open or any Find is called, for example to fill
    ''' in fields before a later Insert.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New SalesOrderDetailFile
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' A failure while building the file object reaches the caller as an exception, so a
            ' constructor that returns has run both assignments.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property forwards to the member of Record with the same name. Setters change Record
    ''' only and call nothing on DataFile, so storing a new value is left to a later Update, Insert
    ''' or InsertFromSimilarTable.
    ''' </summary>
    Public Property lSONum() As Integer Implements IMTASOBD.lSONum
        Get
            lSONum = Record.lSONum
        End Get
        Set(ByVal Value As Integer)
            Record.lSONum = Value
        End Set
    End Property
    Public Property iLine() As Short Implements IMTASOBD.iLine
        Get
            iLine = Record.iLine
        End Get
        Set(ByVal Value As Short)
            Record.iLine = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTASOBD.sPCode
        Get
            sPCode = Record.sPCode
        End Get
        Set(ByVal Value As String)
            Record.sPCode = Value
        End Set
    End Property
    ''' <summary>
    ''' sComplete and sPCode are the two values SearchByKey2 and SearchByCompletePCode take, in that
    ''' order.
    ''' </summary>
    Public Property sComplete() As String Implements IMTASOBD.sComplete
        Get
            sComplete = Record.sComplete
        End Get
        Set(ByVal Value As String)
            Record.sComplete = Value
        End Set
    End Property
    Public Property sInvYN() As String Implements IMTASOBD.sInvYN
        Get
            sInvYN = Record.sInvYN
        End Get
        Set(ByVal Value As String)
            Record.sInvYN = Value
        End Set
    End Property
    Public Property sngQty() As Single Implements IMTASOBD.sngQty
        Get
            sngQty = Record.sngQty
        End Get
        Set(ByVal Value As Single)
            Record.sngQty = Value
        End Set
    End Property
    Public Property sngBOQty() As Single Implements IMTASOBD.sngBOQty
        Get
            sngBOQty = Record.sngBOQty
        End Get
        Set(ByVal Value As Single)
            Record.sngBOQty = Value
        End Set
    End Property
    Public Property sngShipQty() As Single Implements IMTASOBD.sngShipQty
        Get
            sngShipQty = Record.sngShipQty
        End Get
        Set(ByVal Value As Single)
            Record.sngShipQty = Value
        End Set
    End Property
    Public Property sngInvdQty() As Single Implements IMTASOBD.sngInvdQty
        Get
            sngInvdQty = Record.sngInvdQty
        End Get
        Set(ByVal Value As Single)
            Record.sngInvdQty = Value
        End Set
    End Property
    Public Property cUnitPrice() As Decimal Implements IMTASOBD.cUnitPrice
        Get
            cUnitPrice = Record.cUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            Record.cUnitPrice = Value
        End Set
    End Property
    Public Property cUnitCost() As Decimal Implements IMTASOBD.cUnitCost
        Get
            cUnitCost = Record.cUnitCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cUnitCost = Value
        End Set
    End Property
    Public Property sngDiscPer() As Single Implements IMTASOBD.sngDiscPer
        Get
            sngDiscPer = Record.sngDiscPer
        End Get
        Set(ByVal Value As Single)
            Record.sngDiscPer = Value
        End Set
    End Property
    Public Property cDiscAmt() As Decimal Implements IMTASOBD.cDiscAmt
        Get
            cDiscAmt = Record.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cDiscAmt = Value
        End Set
    End Property
    Public Property iOrdVATRate() As Short Implements IMTASOBD.iOrdVATRate
        Get
            iOrdVATRate = Record.iOrdVATRate
        End Get
        Set(ByVal Value As Short)
            Record.iOrdVATRate = Value
        End Set
    End Property
    Public Property iDefVATRate() As Short Implements IMTASOBD.iDefVATRate
        Get
            iDefVATRate = Record.iDefVATRate
        End Get
        Set(ByVal Value As Short)
            Record.iDefVATRate = Value
        End Set
    End Property
    Public Property cNetAmt() As Decimal Implements IMTASOBD.cNetAmt
        Get
            cNetAmt = Record.cNetAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cNetAmt = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTASOBD.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property cCostAmt() As Decimal Implements IMTASOBD.cCostAmt
        Get
            cCostAmt = Record.cCostAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCostAmt = Value
        End Set
    End Property
    Public Property sngGrWeight() As Single Implements IMTASOBD.sngGrWeight
        Get
            sngGrWeight = Record.sngGrWeight
        End Get
        Set(ByVal Value As Single)
            Record.sngGrWeight = Value
        End Set
    End Property
    Public Property lIntraKey() As Integer Implements IMTASOBD.lIntraKey
        Get
            lIntraKey = Record.lIntraKey
        End Get
        Set(ByVal Value As Integer)
            Record.lIntraKey = Value
        End Set
    End Property
    Public Property sISCommCode() As String Implements IMTASOBD.sISCommCode
        Get
            sISCommCode = Record.sISCommCode
        End Get
        Set(ByVal Value As String)
            Record.sISCommCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The value searched on by SearchByKey3 and SearchByBinNum.
    ''' </summary>
    Public Property sBinNum() As String Implements IMTASOBD.sBinNum
        Get
            sBinNum = Record.sBinNum
        End Get
        Set(ByVal Value As String)
            Record.sBinNum = Value
        End Set
    End Property
    Public Property sCommission() As String Implements IMTASOBD.sCommission
        Get
            sCommission = Record.sCommission
        End Get
        Set(ByVal Value As String)
            Record.sCommission = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTASOBD.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property sANACode() As String Implements IMTASOBD.sANACode
        Get
            sANACode = Record.sANACode
        End Get
        Set(ByVal Value As String)
            Record.sANACode = Value
        End Set
    End Property
    Public Property sGSType() As String Implements IMTASOBD.sGSType
        Get
            sGSType = Record.sGSType
        End Get
        Set(ByVal Value As String)
            Record.sGSType = Value
        End Set
    End Property
    Public Property sIsRetailOrder() As String Implements IMTASOBD.sIsRetailOrder
        Get
            sIsRetailOrder = Record.sIsRetailOrder
        End Get
        Set(ByVal Value As String)
            Record.sIsRetailOrder = Value
        End Set
    End Property
    Public Property iInvVATRate() As Short Implements IMTASOBD.iInvVATRate
        Get
            iInvVATRate = Record.iInvVATRate
        End Get
        Set(ByVal Value As Short)
            Record.iInvVATRate = Value
        End Set
    End Property
    Public Property cVATAmt() As Decimal Implements IMTASOBD.cVATAmt
        Get
            cVATAmt = Record.cVATAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cVATAmt = Value
        End Set
    End Property
    Public Property cRetailUnitPrice() As Decimal Implements IMTASOBD.cRetailUnitPrice
        Get
            cRetailUnitPrice = Record.cRetailUnitPrice
        End Get
        Set(ByVal Value As Decimal)
            Record.cRetailUnitPrice = Value
        End Set
    End Property
    Public Property sIsRCSLItem() As String Implements IMTASOBD.sIsRCSLItem
        Get
            sIsRCSLItem = Record.sIsRCSLItem
        End Get
        Set(ByVal Value As String)
            Record.sIsRCSLItem = Value
        End Set
    End Property
    ''' <summary>
    ''' Compares the position Record reports with the record length DataFile reports and gives True
    ''' only when they are equal; no field is validated here.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTASOBD.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' Open, Close, the Finds, Update, Insert, ReIndex and Zap return only a Boolean. This forwards
    ''' DataFile's last error code, so a caller has a code to go with a False result.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTASOBD.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy carries the field values but none of the file state. The new instance constructs
    ''' its own DataFile, which Clone never opens, and the result is typed as the interface.
    ''' </summary>
    Public Function Clone() As IMTASOBD Implements IMTASOBD.Clone
        Dim cloned As New MTASOBD
        ' Overwrites the buffer behind the fresh instance's Record with this record's buffer, so
        ' the clone's properties read the values this record held at the time of the call.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the record size Record reports; no field value is summed or hashed here.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTASOBD.CRC
        CRC = Record.GetOrderDetailRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTASOBD.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTASOBD.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTASOBD.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTASOBD.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Opens through DataFile with the given mode and transaction id and returns its result. Record
    ''' is not rebound here, so it stays as bound by the constructor or the last Find or insert.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASOBD.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>
    ''' Record keeps its binding after the file is closed, so the getters still answer from the last
    ''' record read.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTASOBD.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchBySONumLine make the same call, so either name can be used. Like
    ''' every SearchBy and PopulateKey method here it returns nothing, so whether a matching line
    ''' exists is only learned from the Find called afterwards.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lSONum As Integer, ByVal iLine As Short) Implements IMTASOBD.SearchByKey0
        DataFile.WriteOrderLineKey(lSONum, iLine)
    End Sub
    Public Sub SearchBySONumLine(ByVal lSONum As Integer, ByVal iLine As Short) Implements IMTASOBD.SearchBySONumLine
        DataFile.WriteOrderLineKey(lSONum, iLine)
    End Sub
    ''' <summary>
    ''' Takes no values from the caller. The key is written by DataFile's
    ''' WriteOrderLineKeyFromRecord, so what gets searched depends on the record DataFile holds
    ''' rather than on arguments.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTASOBD.PopulateKey0
        DataFile.WriteOrderLineKeyFromRecord()
    End Sub
    ''' <summary>
    ''' Same call as SearchByPCode below: two names, one key.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sPCode As String) Implements IMTASOBD.SearchByKey1
        DataFile.WritePartCode(sPCode)
    End Sub
    Public Sub SearchByPCode(ByVal sPCode As String) Implements IMTASOBD.SearchByPCode
        DataFile.WritePartCode(sPCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTASOBD.PopulateKey1
        DataFile.WritePartCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Values go to DataFile in the order sComplete, then sPCode; SearchByCompletePCode is the same
    ''' call.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sComplete As String, ByVal sPCode As String) Implements IMTASOBD.SearchByKey2
        DataFile.WriteCompleteAndPartCode(sComplete, sPCode)
    End Sub
    Public Sub SearchByCompletePCode(ByVal sComplete As String, ByVal sPCode As String) Implements IMTASOBD.SearchByCompletePCode
        DataFile.WriteCompleteAndPartCode(sComplete, sPCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTASOBD.PopulateKey2
        DataFile.WriteCompleteAndPartCodeFromRecord()
    End Sub
    Public Sub SearchByKey3(ByVal sBinNum As String) Implements IMTASOBD.SearchByKey3
        DataFile.WriteBinNumber(sBinNum)
    End Sub
    Public Sub SearchByBinNum(ByVal sBinNum As String) Implements IMTASOBD.SearchByBinNum
        DataFile.WriteBinNumber(sBinNum)
    End Sub
    Public Sub PopulateKey3() Implements IMTASOBD.PopulateKey3
        DataFile.WriteBinNumberFromRecord()
    End Sub
    ''' <summary>
    ''' Record is rebound whether or not the find succeeds. After a False return the properties show
    ''' whatever DataFile then holds as current, not the record from before the call, so test the
    ''' result before reading fields. The other Find methods follow the same two steps.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASOBD.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes no record, so it writes through DataFile's own current record. Record was last taken
    ''' from that by the constructor, a Find or an insert, and is not rebound afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASOBD.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Inserting this instance goes through InsertFromSimilarTable with itself as the source, so
    ''' its own record is handed over the same way another instance's would be.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTASOBD.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTASOBD) As Boolean Implements IMTASOBD.InsertFromSimilarTable
        ' DataFile receives Table.Record.Clone rather than Table.Record, so when Table is another
        ' instance its Record is not handed to this file and keeps its own binding.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound even when Insert returns False, so check the result before relying on the
        ' fields.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Record is not rebound afterwards, so its getters still return what they held before the
    ''' call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTASOBD.Zap
        Zap = DataFile.Zap()
    End Function
End Class
