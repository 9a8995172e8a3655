''' <summary>
''' Wraps a PaymentTable2 and exposes the fields of its current PaymentRecord as properties, with
''' cAmt surfacing the record's Amount field. Callers open the table, write a value for one of four
''' keys with a SearchBy or PopulateKey call, and then call a Find method, which returns the table's
''' result and re-fetches PaymentRecord. Open here does not re-fetch the record, so until the first
''' Find or insert the properties use the record obtained in the constructor. Inserts clone the
''' source record onto the table, insert it and re-fetch, and the remaining operations pass straight
''' through.
''' </summary>
Public Class PaymentTable
    Implements IPaymentTable
    ''' <summary>
    ''' The table every method delegates to. It is assigned only in the constructor, so one instance
    ''' always works against the same PaymentTable2.
    ''' </summary>
    Private m_DE As PaymentTable2
    ''' <summary>
    ''' Friend so Clone and InsertFromSimilarTable can reach another instance's record. It is
    ''' replaced after every Find and insert but not after Open.
    ''' </summary>
    Friend PaymentRecord As PaymentRecord2
    Public Sub New()
        MyBase.New()
        ' Fetching the record here gives the properties something to act on before any Find. A
        ' failure reaches the caller and no instance is returned.
        Try
            m_DE = New PaymentTable2
            PaymentRecord = m_DE.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Property lBatch() As Integer Implements IPaymentTable.lBatch
        Get
            Return PaymentRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            PaymentRecord.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' Dates in this class are Integer values passed through unchanged, with no conversion or range
    ''' check here.
    ''' </summary>
    Public Property dPmtDate() As Integer Implements IPaymentTable.dPmtDate
        Get
            Return PaymentRecord.dPmtDate
        End Get
        Set(ByVal Value As Integer)
            PaymentRecord.dPmtDate = Value
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements IPaymentTable.lNLAcct
        Get
            Return PaymentRecord.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            PaymentRecord.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IPaymentTable.sNLDept
        Get
            Return PaymentRecord.sNLDept
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sNLDept = Value
        End Set
    End Property
    Public Property sStatus() As String Implements IPaymentTable.sStatus
        Get
            Return PaymentRecord.sStatus
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' The only property whose record field has a different name: cAmt reads and writes
    ''' PaymentRecord.Amount, as a Decimal with no rounding here.
    ''' </summary>
    Public Property cAmt() As Decimal Implements IPaymentTable.cAmt
        Get
            Return PaymentRecord.Amount
        End Get
        Set(ByVal Value As Decimal)
            PaymentRecord.Amount = Value
        End Set
    End Property
    Public Property sCode() As String Implements IPaymentTable.sCode
        Get
            Return PaymentRecord.sCode
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sCode = Value
        End Set
    End Property
    Public Property sByteAlign() As String Implements IPaymentTable.sByteAlign
        Get
            Return PaymentRecord.sByteAlign
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sByteAlign = Value
        End Set
    End Property
    Public Property dSentOn() As Integer Implements IPaymentTable.dSentOn
        Get
            Return PaymentRecord.dSentOn
        End Get
        Set(ByVal Value As Integer)
            PaymentRecord.dSentOn = Value
        End Set
    End Property
    Public Property sSentBy() As String Implements IPaymentTable.sSentBy
        Get
            Return PaymentRecord.sSentBy
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sSentBy = Value
        End Set
    End Property
    Public Property sOnHold() As String Implements IPaymentTable.sOnHold
        Get
            Return PaymentRecord.sOnHold
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sOnHold = Value
        End Set
    End Property
    Public Property dOnHoldOn() As Integer Implements IPaymentTable.dOnHoldOn
        Get
            Return PaymentRecord.dOnHoldOn
        End Get
        Set(ByVal Value As Integer)
            PaymentRecord.dOnHoldOn = Value
        End Set
    End Property
    Public Property dCreatedOn() As Integer Implements IPaymentTable.dCreatedOn
        Get
            Return PaymentRecord.dCreatedOn
        End Get
        Set(ByVal Value As Integer)
            PaymentRecord.dCreatedOn = Value
        End Set
    End Property
    Public Property sOnHoldBy() As String Implements IPaymentTable.sOnHoldBy
        Get
            Return PaymentRecord.sOnHoldBy
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sOnHoldBy = Value
        End Set
    End Property
    Public Property sCreatedBy() As String Implements IPaymentTable.sCreatedBy
        Get
            Return PaymentRecord.sCreatedBy
        End Get
        Set(ByVal Value As String)
            PaymentRecord.sCreatedBy = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals what GetPosition reports, for example 96 against
    ''' 96; 96 against 92 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IPaymentTable.RecordLengthIsValid
        Return (m_DE.Length = PaymentRecord.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IPaymentTable.GetLastError
        Return m_DE.GetLastError()
    End Function
    Public Function Clone() As IPaymentTable Implements IPaymentTable.Clone
        ' The clone builds its own table and record, and only the record buffer's contents are
        ' copied. Its table has not had Open called.
        Dim loClone As New PaymentTable()
        loClone.PaymentRecord._recordBuffer2.CopyFrom(PaymentRecord._recordBuffer2)
        Return loClone
    End Function
    ''' <summary>
    ''' Returns the record's buffer checksum, which PaymentRecordSize computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IPaymentTable.CRC
        Return (PaymentRecord.PaymentRecordSize())
    End Function
    Public ReadOnly Property TableName() As String Implements IPaymentTable.TableName
        Get
            Return m_DE.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IPaymentTable.Count
        Get
            Return m_DE.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IPaymentTable.Length
        Get
            Return m_DE.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IPaymentTable.ReIndex
        Return m_DE.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IPaymentTable.Open
        ' Only the table's result is returned. PaymentRecord is not re-fetched here, unlike in
        ' MTAFADEF and MTAFADSP, so it stays the record from the constructor until a Find or
        ' insert runs.
        Return m_DE.Open(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IPaymentTable.Close
        Return m_DE.Close()
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByBatch make the same call, so either sets the key-0 batch value used
    ''' by the next Find.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IPaymentTable.SearchByKey0
        m_DE.WriteBatch(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IPaymentTable.SearchByBatch
        m_DE.WriteBatch(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IPaymentTable.PopulateKey0
        m_DE.WriteRecordBatch()
    End Sub
    ''' <summary>
    ''' The four parts are passed in the order status, account, department, date, and this key's
    ''' twin uses the same order.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer) Implements IPaymentTable.SearchByKey1
        m_DE.WriteStatusAccount(sStatus, lNLAcct, sNLDept, dPmtDate)
    End Sub
    Public Sub SearchByStatusNLAcctNLDeptPmtDate(ByVal sStatus As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dPmtDate As Integer) Implements IPaymentTable.SearchByStatusNLAcctNLDeptPmtDate
        m_DE.WriteStatusAccount(sStatus, lNLAcct, sNLDept, dPmtDate)
    End Sub
    Public Sub PopulateKey1() Implements IPaymentTable.PopulateKey1
        m_DE.WriteRecordStatusAccount()
    End Sub
    ''' <summary>
    ''' Key 2 is written from the code string alone.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sCode As String) Implements IPaymentTable.SearchByKey2
        m_DE.WriteCode(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IPaymentTable.SearchByCode
        m_DE.WriteCode(sCode)
    End Sub
    Public Sub PopulateKey2() Implements IPaymentTable.PopulateKey2
        m_DE.WriteRecordCode()
    End Sub
    ''' <summary>
    ''' Key 3 takes the account and department pair without status or date.
    ''' </summary>
    Public Sub SearchByKey3(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IPaymentTable.SearchByKey3
        m_DE.WriteAccountDept(lNLAcct, sNLDept)
    End Sub
    Public Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IPaymentTable.SearchByNLAcctNLDept
        m_DE.WriteAccountDept(lNLAcct, sNLDept)
    End Sub
    Public Sub PopulateKey3() Implements IPaymentTable.PopulateKey3
        m_DE.WriteRecordAccountDept()
    End Sub
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindLessOrEqual
        ' The table's Boolean is returned, and PaymentRecord is re-fetched even on False. The
        ' other seven Find methods follow the same pattern.
        FindLessOrEqual = m_DE.FindLessOrEqual(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindLessThan
        FindLessThan = m_DE.FindLessThan(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindLast
        FindLast = m_DE.FindLast(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindPrevious
        FindPrevious = m_DE.FindPrevious(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindExact
        FindExact = m_DE.FindExact(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindNext
        FindNext = m_DE.FindNext(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindFirst
        FindFirst = m_DE.FindFirst(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentTable.FindNearest
        FindNearest = m_DE.FindNearest(LockType)
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function Update() As Boolean Implements IPaymentTable.Update
        Return m_DE.Update()
    End Function
    Public Function Insert() As Boolean Implements IPaymentTable.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As PaymentTable) As Boolean Implements IPaymentTable.InsertFromSimilarTable
        ' The source's PaymentRecord is cloned and set on this table, the insert result is kept,
        ' and this instance's record is then re-fetched. Table may be another PaymentTable or Me,
        ' as Insert passes.
        m_DE.SetRecord(Table.PaymentRecord.Clone())
        InsertFromSimilarTable = m_DE.Insert()
        PaymentRecord = m_DE.GetRecord()
    End Function
    Public Function Zap() As Boolean Implements IPaymentTable.Zap
        Return m_DE.Zap()
    End Function
End Class
