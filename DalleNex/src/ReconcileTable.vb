''' <summary>
''' Wraps a VatBatchTable so callers reach one batch record at a time through IReconcileTable. The
''' properties read and write Record, which the constructor, Open, each Find method and each insert
''' reload from the table's current record. Two keys are offered: key 0 on lBatch, and key 1 on
''' sVATNo with dBatchDate. Each key is set before a Find by its pair of identical SearchBy methods
''' or by its PopulateKey method, because the Find methods take only a lock type. Close, Update,
''' ReIndex and Zap pass straight through.
''' </summary>
Public Class ReconcileTable
    Implements IReconcileTable

    'Constructor
    Sub New()
        Try
            mClass = New VatBatchTable
            ' Loading the current record here means the properties work before Open. The catch
            ' rethrows the same exception.
            Record = mClass.CurrentRecord()
        Catch e As System.Exception
            Throw e
        End Try
    End Sub

    'Members
    Private mClass As VatBatchTable
''' <summary>
''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record. Open, each
''' Find and each insert replace it rather than edit it.
''' </summary>
Friend Record As VatBatchRecord


    'Properties
    Public Property sVATNo() As String Implements IReconcileTable.sVATNo
        Get
            sVATNo = Record.sVATNo
        End Get
        Set(ByVal value As String)
            Record.sVATNo = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer. Paired with sVATNo, it forms key 1 through SearchByKey1.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IReconcileTable.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal value As Integer)
            Record.dBatchDate = value
        End Set
    End Property

    ''' <summary>
    ''' lBatch alone is what key 0 searches on.
    ''' </summary>
    Public Property lBatch() As Integer Implements IReconcileTable.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal value As Integer)
            Record.lBatch = value
        End Set
    End Property

    Public Property cRCSLAmt() As Decimal Implements IReconcileTable.cRCSLAmt
        Get
            cRCSLAmt = Record.cRCSLAmt
        End Get
        Set(ByVal value As Decimal)
            Record.cRCSLAmt = value
        End Set
    End Property

    Public Property iPerNo() As Short Implements IReconcileTable.iPerNo
        Get
            iPerNo = Record.iPerNo
        End Get
        Set(ByVal value As Short)
            Record.iPerNo = value
        End Set
    End Property

    'Methods
    Public Function RecordLengthIsValid() As Boolean Implements IReconcileTable.RecordLengthIsValid
        ' True only when Length and Record.GetPosition match. For instance, 24 and 24 gives True,
        ' while 24 and 20 gives False.
        RecordLengthIsValid = mClass.Length = Record.GetPosition()
    End Function

    Public Function GetLastError() As Integer Implements IReconcileTable.GetLastError
        GetLastError = mClass.GetLastError()
    End Function

    Public Function Clone() As IReconcileTable Implements IReconcileTable.Clone
        ' The copy has its own VatBatchTable, which is not opened; only the record buffer contents
        ' are carried into it.
        Dim X As New ReconcileTable

        X.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = X
    End Function

    Public Function CRC() As Integer Implements IReconcileTable.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IReconcileTable.TableName
        Get
            TableName = mClass.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IReconcileTable.Count
        Get
            Count = mClass.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IReconcileTable.Length
        Get
            Length = mClass.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IReconcileTable.ReIndex
        ReIndex = mClass.ReIndex
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IReconcileTable.Open
        ' Record is reloaded after OpenForTransaction whatever that returns, so even a failed open
        ' leaves Record set from the table.
        Open = mClass.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = mClass.CurrentRecord()

    End Function

    Public Function Close() As Boolean Implements IReconcileTable.Close
        Close = mClass.Close
    End Function

    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IReconcileTable.SearchByKey0
        ' Sets the batch number as the key. Nothing is read, and Record does not change until a
        ' Find runs.
        mClass.SetBatchKey(lBatch)
    End Sub

    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IReconcileTable.SearchByBatch
        mClass.SetBatchKey(lBatch)
    End Sub

    Public Sub PopulateKey0() Implements IReconcileTable.PopulateKey0
        ' Takes no arguments and calls FindCurrentBatch. Record is not reloaded here, so the
        ' properties keep their values until the next Find.
        mClass.FindCurrentBatch()
    End Sub

    Public Sub SearchByKey1(ByVal sVATNo As String,ByVal dBatchDate As Integer) Implements IReconcileTable.SearchByKey1
        ' Key 1 needs both parts, and both go in one call to SetVatNoDateKey.
        mClass.SetVatNoDateKey(sVATNo, dBatchDate)
    End Sub

    Public Sub SearchByVATNoBatchDate(ByVal sVATNo As String,ByVal dBatchDate As Integer) Implements IReconcileTable.SearchByVATNoBatchDate
        mClass.SetVatNoDateKey(sVATNo, dBatchDate)
    End Sub

    Public Sub PopulateKey1() Implements IReconcileTable.PopulateKey1
        ' Works like PopulateKey0 but for key 1; again, Record is not reloaded.
        mClass.FindCurrentVatNoDate()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindLessOrEqual
        ' The result is stored before Record is reloaded. The reload also runs after a failed
        ' find, so check the Boolean first.
        FindLessOrEqual = mClass.FindLessOrEqual(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindLessThan
        FindLessThan = mClass.FindLessThan(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindLast
        FindLast = mClass.FindLast(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindPrevious
        FindPrevious = mClass.FindPrevious(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindExact
        FindExact = mClass.FindExact(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindNext
        FindNext = mClass.FindNext(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindFirst
        FindFirst = mClass.FindFirst(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconcileTable.FindNearest
        FindNearest = mClass.FindNearest(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function Update() As Boolean Implements IReconcileTable.Update
        ' Record is neither passed nor reloaded here.
        Update = mClass.Update
    End Function

    Public Function Insert() As Boolean Implements IReconcileTable.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As ReconcileTable) As Boolean Implements IReconcileTable.InsertFromSimilarTable
        ' Gives the table a clone of the source's Record through SetCurrentRecord, then inserts
        ' and reloads Record. The source must be a ReconcileTable because its Friend Record field
        ' is read.
        mClass.SetCurrentRecord(Table.Record.Clone())
        InsertFromSimilarTable = mClass.Insert()
        Record = mClass.CurrentRecord()
    End Function

    Public Function Zap() As Boolean Implements IReconcileTable.Zap
        ' Goes straight to VatBatchTable.Zap; Record is left as it was.
        Zap = mClass.Zap
    End Function

End Class
