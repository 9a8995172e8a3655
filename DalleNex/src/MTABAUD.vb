''' <summary>
''' Wraps BatchAuditTable behind IMTABAUD. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTABAUD : Implements IMTABAUD
    ''' <summary>
    ''' Every member forwards to this table object; the constructor creates it and it is never
    ''' replaced.
    ''' </summary>
    Dim DataFile As BatchAuditTable
    ''' <summary>
    ''' The properties below read and write this record's fields, and InsertFromSimilarTable clones
    ''' it.
    ''' </summary>
    Friend Record As BatchAuditRecord
    Public Sub New()
        Try
            DataFile = New BatchAuditTable
            ' The record comes from CurrentAuditRecord, the same member every Find and Insert
            ' re-reads.
            Record = DataFile.CurrentAuditRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property dLastStmtDate() As Integer Implements IMTABAUD.dLastStmtDate
        Get
            ' Most properties below pass straight through to the field of the same name; cAmt and
            ' sWho are the exceptions.
            dLastStmtDate = Record.dLastStmtDate
        End Get
        Set(ByVal Value As Integer)
            Record.dLastStmtDate = Value
        End Set
    End Property
    Public Property lBatchNo() As Integer Implements IMTABAUD.lBatchNo
        Get
            lBatchNo = Record.lBatchNo
        End Get
        Set(ByVal Value As Integer)
            Record.lBatchNo = Value
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements IMTABAUD.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Record.dBatchDate = Value
        End Set
    End Property
    Public Property sLedger() As String Implements IMTABAUD.sLedger
        Get
            sLedger = Record.sLedger
        End Get
        Set(ByVal Value As String)
            Record.sLedger = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTABAUD.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property sSubType() As String Implements IMTABAUD.sSubType
        Get
            sSubType = Record.sSubType
        End Get
        Set(ByVal Value As String)
            Record.sSubType = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTABAUD.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sInvNum() As String Implements IMTABAUD.sInvNum
        Get
            sInvNum = Record.sInvNum
        End Get
        Set(ByVal Value As String)
            Record.sInvNum = Value
        End Set
    End Property
    Public Property sReconRef() As String Implements IMTABAUD.sReconRef
        Get
            sReconRef = Record.sReconRef
        End Get
        Set(ByVal Value As String)
            Record.sReconRef = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTABAUD.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property cAmt() As Decimal Implements IMTABAUD.cAmt
        Get
            ' The interface name cAmt maps to the record's Amount field.
            cAmt = Record.Amount
        End Get
        Set(ByVal Value As Decimal)
            Record.Amount = Value
        End Set
    End Property
    Public Property dStmtDate() As Integer Implements IMTABAUD.dStmtDate
        Get
            dStmtDate = Record.dStmtDate
        End Get
        Set(ByVal Value As Integer)
            Record.dStmtDate = Value
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements IMTABAUD.lNLAcct
        Get
            lNLAcct = Record.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTABAUD.sNLDept
        Get
            sNLDept = Record.sNLDept
        End Get
        Set(ByVal Value As String)
            Record.sNLDept = Value
        End Set
    End Property
    Public Property sWho() As String Implements IMTABAUD.sWho
        Get
            ' The interface name sWho maps to the record's User field.
            sWho = Record.User
        End Get
        Set(ByVal Value As String)
            Record.User = Value
        End Set
    End Property
    Public Property sDeleted() As String Implements IMTABAUD.sDeleted
        Get
            sDeleted = Record.sDeleted
        End Get
        Set(ByVal Value As String)
            Record.sDeleted = Value
        End Set
    End Property
    Public Property dUnRecDate() As Integer Implements IMTABAUD.dUnRecDate
        Get
            dUnRecDate = Record.dUnRecDate
        End Get
        Set(ByVal Value As Integer)
            Record.dUnRecDate = Value
        End Set
    End Property
    Public Property sUnReconciled() As String Implements IMTABAUD.sUnReconciled
        Get
            sUnReconciled = Record.sUnReconciled
        End Get
        Set(ByVal Value As String)
            Record.sUnReconciled = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTABAUD.sUnused
        Get
            ' Passed through like any other field; nothing in this class reads or sets it.
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTABAUD.RecordLengthIsValid
        ' True only when the table's Length equals Record.GetPosition; any other result gives
        ' False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTABAUD.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTABAUD Implements IMTABAUD.Clone
        Dim cloned As New MTABAUD
        ' Only the record buffer is copied; the clone's table object comes from New and is not
        ' opened.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTABAUD.CRC
        ' Uses GetLength on the record, so the result depends only on the record's size, not on
        ' its field values.
        CRC = Record.GetLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTABAUD.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTABAUD.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTABAUD.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTABAUD.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTABAUD.Open
        ' Record is not reassigned here, so it keeps pointing at the record taken in the
        ' constructor or by the last Find or Insert. The TrxID parameter is typed eTrxIDs, and it
        ' is passed on as it is.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTABAUD.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatchNo As Integer) Implements IMTABAUD.SearchByKey0
        ' This method and SearchByBatchNo make the same call, so key 0 is the batch number alone.
        DataFile.FindByBatchNo(lBatchNo)
    End Sub
    Public Sub SearchByBatchNo(ByVal lBatchNo As Integer) Implements IMTABAUD.SearchByBatchNo
        DataFile.FindByBatchNo(lBatchNo)
    End Sub
    Public Sub PopulateKey0() Implements IMTABAUD.PopulateKey0
        ' Takes no arguments; SeekCurrentBatch works from the table's own state, so set lBatchNo
        ' first if the key should match it.
        DataFile.SeekCurrentBatch()
    End Sub
    Public Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer, ByVal dBatchDate As Integer) Implements IMTABAUD.SearchByKey1
        ' Key 1 has four parts, in this order: nominal account, department, last statement date
        ' and batch date. SearchByNLAcctNLDeptLastStmtDateBatchDate passes them identically, and
        ' the order must match FindByNominalKey.
        DataFile.FindByNominalKey(lNLAcct, sNLDept, dLastStmtDate, dBatchDate)
    End Sub
    Public Sub SearchByNLAcctNLDeptLastStmtDateBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer, ByVal dBatchDate As Integer) Implements IMTABAUD.SearchByNLAcctNLDeptLastStmtDateBatchDate
        DataFile.FindByNominalKey(lNLAcct, sNLDept, dLastStmtDate, dBatchDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTABAUD.PopulateKey1
        ' The key comes from the table's current record through SeekCurrentNominalKey, with no
        ' arguments.
        DataFile.SeekCurrentNominalKey()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' Record is reassigned even when the find returns False, so test the result first. The
        ' other Find methods below follow the same pattern.
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABAUD.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function Update() As Boolean Implements IMTABAUD.Update
        ' Update does not reassign Record.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTABAUD.Insert
        ' Passing Me makes this wrapper's own record the source for the insert.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTABAUD) As Boolean Implements IMTABAUD.InsertFromSimilarTable
        ' The source record is cloned before SetCurrentRecord, so the source wrapper can be this
        ' one or another wrapper over a different file.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After the insert, Record follows CurrentAuditRecord, so later property sets reach that
        ' record rather than the one that was copied.
        Record = DataFile.CurrentAuditRecord
    End Function
    Public Function Zap() As Boolean Implements IMTABAUD.Zap
        ' Clears the table through Zap; Record is not reassigned and keeps its field values.
        Zap = DataFile.Zap()
    End Function
End Class
