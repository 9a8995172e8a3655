' Pairs a BatchTable with one BatchRecord2 taken from it and exposes the pair through
' ISalespersonBatchTable. Each Find method moves the table and then takes its current record
' again, so the record field follows the last positioning call. The key-picker methods pass
' salesperson, customer and batch-date values straight to the table. Insert goes through
' InsertFromSimilarTable, which binds a clone of a record to the table before inserting. Clone
' copies only the record buffer into a fresh instance whose table has not been opened.
Imports BTRCOMLib

#Region " MILANIX242 Class "
''' <summary>
''' Wraps one BatchTable and keeps a single BatchRecord2 as the current record. Every property reads
''' or writes that record in memory, not the file, until Update or Insert is called.
''' </summary>
Public Class MILANIX242
    Implements ISalespersonBatchTable

#Region " Class Constructor "
    ''' <summary>
    ''' The table is created first because the record is obtained from it. If either step throws,
    ''' the exception is rethrown and no instance is produced.
    ''' </summary>
    Public Sub New()
        Try
            Table = New BatchTable
            ' CType throws InvalidCastException if CurrentRecord returns something other than a
            ' BatchRecord2, and the Catch below rethrows it.
            _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " ISalespersonBatchTable Interface "

    ' Fields
    Public Property lBatch() As Integer Implements ISalespersonBatchTable.lBatch
        Get
            lBatch = _batchRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            _batchRecord.lBatch = Value
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements ISalespersonBatchTable.dBatchDate
        Get
            dBatchDate = _batchRecord.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            _batchRecord.dBatchDate = Value
        End Set
    End Property

    Public Property sSlsp() As String Implements ISalespersonBatchTable.sSlsp
        Get
            ' The interface name sSlsp maps onto the record's SalesPersonCode field; the other
            ' properties use matching names.
            sSlsp = _batchRecord.SalesPersonCode
        End Get
        Set(ByVal Value As String)
            _batchRecord.SalesPersonCode = Value
        End Set
    End Property

    Public Property sCustCode() As String Implements ISalespersonBatchTable.sCustCode
        Get
            sCustCode = _batchRecord.sCustCode
        End Get
        Set(ByVal Value As String)
            _batchRecord.sCustCode = Value
        End Set
    End Property

    ' Public Functions and Sub procedures
    Public Function RecordLengthIsValid() As Boolean Implements ISalespersonBatchTable.RecordLengthIsValid
        ' True only when the table's Length equals the record's GetPosition value. For example,
        ' 120 and 120 gives True, while 120 and 118 gives False.
        RecordLengthIsValid = (Table.Length = _batchRecord.GetPosition())
    End Function

    Public Function GetLastError() As Integer Implements ISalespersonBatchTable.GetLastError
        GetLastError = Table.GetLastError()
    End Function

    Public Function Clone() As ISalespersonBatchTable Implements ISalespersonBatchTable.Clone
        ' The new instance builds its own BatchTable and never opens it here, so the clone carries
        ' record data only, with no file position.
        Dim NewTable As New MILANIX242
        ' Fills the clone's existing buffer from this one instead of replacing the clone's record
        ' object, so the clone keeps the record it got from its own table.
        NewTable._batchRecord._recordBuffer2.CopyFrom(_batchRecord._recordBuffer2)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements ISalespersonBatchTable.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = _batchRecord.RecordLength()
    End Function

    ' Properties
    Public ReadOnly Property TableName() As String Implements ISalespersonBatchTable.TableName
        Get
            ' TableName, Count and Length pass straight through to the table and read nothing from
            ' the current record.
            TableName = Table.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements ISalespersonBatchTable.Count
        Get
            Count = Table.Count()
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements ISalespersonBatchTable.Length
        Get
            Length = Table.Length
        End Get
    End Property

    ' Instance Functions;
    Public Function ReIndex() As Boolean Implements ISalespersonBatchTable.ReIndex
        ReIndex = Table.ReIndex()
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ISalespersonBatchTable.Open
        ' When omitted, FileName defaults to an empty name, OpenMode to btrOpen.Normal and TrxID
        ' to eTrxNone. The table's OpenTable result is returned unchanged.
        Open = Table.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Overloads Function Close() As Boolean Implements ISalespersonBatchTable.Close
        Close = Table.Close()
    End Function

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey0(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer) Implements ISalespersonBatchTable.SearchByKey0
        ' Only passes the three values to the table and neither reads nor changes the record
        ' field. SearchBySlspCustCodeBatchDate below makes the identical call, so the two are
        ' interchangeable.
        Table.WriteSalesPersonCustomerAndBatchDate(sSlsp, sCustCode, dBatchDate)
    End Sub

    Public Overloads Sub SearchBySlspCustCodeBatchDate(ByVal sSlsp As String, ByVal sCustCode As String, ByVal dBatchDate As Integer) Implements ISalespersonBatchTable.SearchBySlspCustCodeBatchDate
        Table.WriteSalesPersonCustomerAndBatchDate(sSlsp, sCustCode, dBatchDate)
    End Sub

    Public Overloads Sub PopulateKey0() Implements ISalespersonBatchTable.PopulateKey0
        ' Takes no arguments, unlike SearchByKey0. The call is left entirely to the table, and
        ' nothing in this wrapper is refreshed afterwards.
        Table.WriteSalesPersonCustomerAndBatchDateFromRecord()
    End Sub

    ' Find Functions
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindLessOrEqual
        ' The record field is replaced after every find, whether it succeeded or not, so after a
        ' False result the properties show whatever the table reports as current. The other Find
        ' methods follow the same two steps.
        FindLessOrEqual = Table.FindLessOrEqual(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindLessThan
        FindLessThan = Table.FindLessThan(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindLast
        FindLast = Table.FindLast(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindPrevious
        FindPrevious = Table.FindPrevious(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindExact
        FindExact = Table.FindExact(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindNext
        FindNext = Table.FindNext(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindFirst
        FindFirst = Table.FindFirst(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonBatchTable.FindNearest
        FindNearest = Table.FindNearest(LockType)
        _batchRecord = CType(Table.CurrentRecord(), BatchRecord2)
    End Function

    'Data Access Functions
    Public Function Update() As Boolean Implements ISalespersonBatchTable.Update
        ' Returns the table's result without refetching the record field, unlike Insert.
        Update = Table.Update()
    End Function

    Public Function Insert() As Boolean Implements ISalespersonBatchTable.Insert
        ' Passes itself as the source, so the record inserted is this instance's own.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Overloads Function InsertFromSimilarTable(ByVal Table As MILANIX242) As Boolean Implements ISalespersonBatchTable.InsertFromSimilarTable
        ' Inside this method Table names the parameter, so Me.Table is needed to reach this
        ' instance's table. The table is bound to the result of Clone on the source's record, not
        ' the source's record itself.
        Me.Table.BindRecord(Table._batchRecord.Clone())
        InsertFromSimilarTable = Me.Table.Insert()
        ' Refetches the field from the table so the properties reflect what the table holds after
        ' the insert, even when the source was another instance.
        _batchRecord = CType(Me.Table.CurrentRecord(), BatchRecord2)
    End Function

    Public Function Zap() As Boolean Implements ISalespersonBatchTable.Zap
        ' Returns the table's result; the record field is left as it was.
        Zap = Table.Zap()
    End Function
#End Region

#Region " Private Properties "
    Private Table As BatchTable
    ''' <summary>
    ''' Friend lets Clone and InsertFromSimilarTable reach another instance's record, and also opens
    ''' it to other code in the assembly. The table stays private.
    ''' </summary>
    Friend _batchRecord As BatchRecord2
#End Region

End Class

#End Region
