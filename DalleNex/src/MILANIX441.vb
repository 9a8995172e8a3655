' Pairs a ReconTable with one ReconRecord from CurrentReconRecord and exposes them as
' IReconciliationEntryTable. Nine properties map one to one onto same-named record fields: batch,
' date, code, source, invoice number, description, amount, reconciliation reference and reconciled
' flag. The only key is the reconciliation reference, and the key methods call the table directly.
' The record field is refreshed only by Find calls and Insert. Clone copies the record buffer into
' a new instance, and Insert uses SetCurrentRecord with a clone of a record before inserting.
Imports BTRCOMLib

#Region " MILANIX441 Class "
Public Class MILANIX441
    Implements IReconciliationEntryTable

#Region " Class Constructor "
    ''' <summary>
    ''' Creates the table first, since the record comes from its CurrentReconRecord. Exceptions are
    ''' rethrown to the caller.
    ''' </summary>
    Public Sub New()
        Try
            Table = New ReconTable
            ' CType raises InvalidCastException if the returned object is not a ReconRecord.
            _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " IReconciliationEntryTable Interface "

    ' Fields
    Public Property lBatch() As Integer Implements IReconciliationEntryTable.lBatch
        Get
            lBatch = _reconRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            _reconRecord.lBatch = Value
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements IReconciliationEntryTable.dBatchDate
        Get
            ' dBatchDate is an Integer, and no date conversion happens in this wrapper.
            dBatchDate = _reconRecord.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            _reconRecord.dBatchDate = Value
        End Set
    End Property

    Public Property sCode() As String Implements IReconciliationEntryTable.sCode
        Get
            ' The string properties copy values as given; no trimming, length or content checks
            ' are made here.
            sCode = _reconRecord.sCode
        End Get
        Set(ByVal Value As String)
            _reconRecord.sCode = Value
        End Set
    End Property

    Public Property sSource() As String Implements IReconciliationEntryTable.sSource
        Get
            sSource = _reconRecord.sSource
        End Get
        Set(ByVal Value As String)
            _reconRecord.sSource = Value
        End Set
    End Property

    Public Property sInvNum() As String Implements IReconciliationEntryTable.sInvNum
        Get
            sInvNum = _reconRecord.sInvNum
        End Get
        Set(ByVal Value As String)
            _reconRecord.sInvNum = Value
        End Set
    End Property

    Public Property sDesc() As String Implements IReconciliationEntryTable.sDesc
        Get
            sDesc = _reconRecord.sDesc
        End Get
        Set(ByVal Value As String)
            _reconRecord.sDesc = Value
        End Set
    End Property

    Public Property cAmt() As Decimal Implements IReconciliationEntryTable.cAmt
        Get
            ' A Decimal passed through with no rounding or sign check, so negative amounts are
            ' stored unchanged.
            cAmt = _reconRecord.cAmt
        End Get
        Set(ByVal Value As Decimal)
            _reconRecord.cAmt = Value
        End Set
    End Property

    Public Property sReconRef() As String Implements IReconciliationEntryTable.sReconRef
        Get
            ' This field is the one key 0 searches on.
            sReconRef = _reconRecord.sReconRef
        End Get
        Set(ByVal Value As String)
            _reconRecord.sReconRef = Value
        End Set
    End Property

    Public Property sReconciled() As String Implements IReconciliationEntryTable.sReconciled
        Get
            ' A String, not a Boolean; nothing here limits its values.
            sReconciled = _reconRecord.sReconciled
        End Get
        Set(ByVal Value As String)
            _reconRecord.sReconciled = Value
        End Set
    End Property

    ' Public Functions and Sub procedures
    Public Function RecordLengthIsValid() As Boolean Implements IReconciliationEntryTable.RecordLengthIsValid
        ' True only when the table's Length equals the record's GetPosition. For example, 200 and
        ' 200 gives True.
        RecordLengthIsValid = (Table.Length = _reconRecord.GetPosition())
    End Function

    Public Function GetLastError() As Integer Implements IReconciliationEntryTable.GetLastError
        GetLastError = Table.GetLastError()
    End Function

    Public Function Clone() As IReconciliationEntryTable Implements IReconciliationEntryTable.Clone
        ' The new instance's ReconTable is constructed but not opened.
        Dim NewTable As New MILANIX441
        ' Fills the clone's own record buffer rather than swapping in this record object.
        NewTable._reconRecord._recordBuffer2.CopyFrom(_reconRecord._recordBuffer2)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IReconciliationEntryTable.CRC
        ' Returns the record's buffer checksum, which GetBatchRecordLength computes.
        CRC = _reconRecord.GetBatchRecordLength()
    End Function

    ' Properties
    Public ReadOnly Property TableName() As String Implements IReconciliationEntryTable.TableName
        Get
            ' TableName, Count and Length are read from the table, not the current record.
            TableName = Table.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IReconciliationEntryTable.Count
        Get
            Count = Table.Count()
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IReconciliationEntryTable.Length
        Get
            Length = Table.Length
        End Get
    End Property

    ' Instance Functions;
    Public Function ReIndex() As Boolean Implements IReconciliationEntryTable.ReIndex
        ReIndex = Table.ReIndex()
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IReconciliationEntryTable.Open
        ' Calls OpenWithTransaction with the defaults shown. The record field stays as it was
        ' before opening.
        Open = Table.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Overloads Function Close() As Boolean Implements IReconciliationEntryTable.Close
        Close = Table.Close()
    End Function

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey0(ByVal sReconRef As String) Implements IReconciliationEntryTable.SearchByKey0
        ' The table's FindByReconRef is invoked as a statement, so any result it gives is
        ' discarded. The record field is not refreshed, and properties keep showing the previous
        ' record until a Find method below runs. SearchByReconRef behaves identically.
        Table.FindByReconRef(sReconRef)
    End Sub

    Public Overloads Sub SearchByReconRef(ByVal sReconRef As String) Implements IReconciliationEntryTable.SearchByReconRef
        Table.FindByReconRef(sReconRef)
    End Sub

    Public Overloads Sub PopulateKey0() Implements IReconciliationEntryTable.PopulateKey0
        ' Takes no arguments, so the reference used is whatever the table holds.
        Table.SeekCurrentReconRef()
    End Sub

    ' Find Functions
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindLessOrEqual
        ' Retakes and casts the record after the find even when it fails. All Find methods here
        ' share this pattern.
        FindLessOrEqual = Table.FindLessOrEqual(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindLessThan
        FindLessThan = Table.FindLessThan(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindLast
        FindLast = Table.FindLast(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindPrevious
        FindPrevious = Table.FindPrevious(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindExact
        FindExact = Table.FindExact(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindNext
        FindNext = Table.FindNext(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindFirst
        FindFirst = Table.FindFirst(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IReconciliationEntryTable.FindNearest
        FindNearest = Table.FindNearest(LockType)
        _reconRecord = CType(Table.CurrentReconRecord(), ReconRecord)
    End Function

    'Data Access Functions
    Public Function Update() As Boolean Implements IReconciliationEntryTable.Update
        ' Returns the table's result and does not refetch the record.
        Update = Table.Update()
    End Function

    Public Function Insert() As Boolean Implements IReconciliationEntryTable.Insert
        ' Inserts this instance's own record by passing itself as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Overloads Function InsertFromSimilarTable(ByVal Table As MILANIX441) As Boolean Implements IReconciliationEntryTable.InsertFromSimilarTable
        ' The parameter named Table shadows the field, hence Me.Table. Unlike the payment
        ' wrappers, this table is given the clone through SetCurrentRecord.
        Me.Table.SetCurrentRecord(Table._reconRecord.Clone())
        InsertFromSimilarTable = Me.Table.Insert()
        ' Refetches through CurrentReconRecord so the properties match the table after the insert.
        _reconRecord = CType(Me.Table.CurrentReconRecord(), ReconRecord)
    End Function

    Public Function Zap() As Boolean Implements IReconciliationEntryTable.Zap
        Zap = Table.Zap()
    End Function
#End Region

#Region " Private Properties "
    Private Table As ReconTable
    ''' <summary>
    ''' Friend access lets Clone and InsertFromSimilarTable reach another instance's record.
    ''' </summary>
    Friend _reconRecord As ReconRecord
#End Region

End Class

#End Region
