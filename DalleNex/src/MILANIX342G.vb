' Wraps a CustomerGroupTable with the same batch-style members as the group batch wrapper, holding
' one CustomerGroupRecord fetched from the table. lBatch maps to the record's Key, dBatchDate to
' Sequence, sCustCat to Code and sCustCode to Name. Key 0 combines category, customer and batch
' date, and key 1 uses the batch number. Each Find call, and Open as well, refetches the record
' from the table. Insert sets a copy of a record on the table before inserting it.
Imports BTRCOMLib

#Region " MILANIX342G Class "
Public Class MILANIX342G
#Region " Class Constructor "
    ''' <summary>
    ''' The table must exist before GetRecord can be called on it. Any exception is rethrown
    ''' unchanged to the caller.
    ''' </summary>
    Public Sub New()
        Try
            Table = New CustomerGroupTable
            _customerGroupRecord = Table.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    'Fields
    Public Property lBatch() As Integer
        Get
            ' Here lBatch is an Integer stored through the record's Key accessor, not through an
            ' Id field.
            lBatch = _customerGroupRecord.Key()
        End Get
        Set(ByVal Value As Integer)
            _customerGroupRecord.Key(Value)
        End Set
    End Property

    Public Property dBatchDate() As Integer
        Get
            ' dBatchDate maps onto the record's Sequence accessor.
            dBatchDate = _customerGroupRecord.Sequence()
        End Get
        Set(ByVal Value As Integer)
            _customerGroupRecord.Sequence(Value)
        End Set
    End Property

    Public Property sCustCat() As String
        Get
            ' sCustCat maps onto Code, and sCustCode below maps onto Name.
            sCustCat = _customerGroupRecord.Code()
        End Get
        Set(ByVal Value As String)
            _customerGroupRecord.Code(Value)
        End Set
    End Property

    Public Property sCustCode() As String
        Get
            sCustCode = _customerGroupRecord.Name()
        End Get
        Set(ByVal Value As String)
            _customerGroupRecord.Name(Value)
        End Set
    End Property

    ' Public Functions and Sub procedures
    Public Function RecordLengthIsValid() As Boolean
        ' True only when the table's Length equals the record's GetPosition. For example, 80 and
        ' 80 gives True.
        RecordLengthIsValid = (Table.Length = _customerGroupRecord.GetPosition())
    End Function

    Public Function GetLastError() As Integer
        GetLastError = Table.GetLastError()
    End Function

    Public Function Clone() As MILANIX342G
        ' The new instance opens nothing. Its record field is then replaced with the result of
        ' Copy on this instance's record.
        Clone = New MILANIX342G()
        Clone._customerGroupRecord = _customerGroupRecord.Copy()
    End Function

    Public Function CRC() As Integer
        ' Returns the record's buffer checksum, which GetRecordSize computes.
        CRC = _customerGroupRecord.GetRecordSize()
    End Function

    ' Properties
    Public ReadOnly Property TableName() As String
        Get
            TableName = Table.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = Table.Count()
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Length = Table.Length
        End Get
    End Property

    ' Instance Functions;
    Public Function ReIndex() As Boolean
        ReIndex = Table.ReIndex()
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
        ' Among these wrappers, only this Open refetches the record after opening. Properties
        ' therefore read whatever record the table returns once the open call has run, whether it
        ' succeeded or not.
        Open = Table.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Overloads Function Close() As Boolean
        Close = Table.Close()
    End Function

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey0(ByVal sCustCat As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
        ' Sets key 0 from category, customer and batch date in that order.
        ' SearchByCustCatCustCodeBatchDate makes the same call.
        Table.SetAllocationKey(sCustCat, sCustCode, dBatchDate)
    End Sub

    Public Overloads Sub SearchByCustCatCustCodeBatchDate(ByVal sCustCat As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
        Table.SetAllocationKey(sCustCat, sCustCode, dBatchDate)
    End Sub

    Public Overloads Sub PopulateKey0()
        ' Takes no arguments. What WriteAllocationKey writes is decided by the table.
        Table.WriteAllocationKey()
    End Sub

    ' Key Picker function for Index  Btrieve_Key  
    Public Overloads Sub SearchByKey1(ByVal lBatch As Integer)
        ' Key 1 is the batch number. SearchByBatch is the identical call.
        Table.SetNumberKey(lBatch)
    End Sub

    Public Overloads Sub SearchByBatch(ByVal lBatch As Integer)
        Table.SetNumberKey(lBatch)
    End Sub

    Public Overloads Sub PopulateKey1()
        Table.WriteNumberKey()
    End Sub

    ' Find Functions
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        ' Refetches the record after the find whatever the result. Every Find method below follows
        ' this order.
        FindLessOrEqual = Table.FindLessOrEqual(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessThan = Table.FindLessThan(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLast = Table.FindLast(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindPrevious = Table.FindPrevious(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindExact = Table.FindExact(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNext = Table.FindNext(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindFirst = Table.FindFirst(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNearest = Table.FindNearest(LockType)
        _customerGroupRecord = Table.GetRecord()
    End Function

    'Data Access Functions
    Public Function Update() As Boolean
        ' Returns the table's result without refreshing the record field.
        Update = Table.Update()
    End Function

    Public Function Insert() As Boolean
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Overloads Function InsertFromSimilarTable(ByVal Table As MILANIX342G) As Boolean
        ' Table names the parameter here, so Me.Table is this instance's table. It receives the
        ' result of Copy on the source record.
        Me.Table.SetRecord(Table._customerGroupRecord.Copy())
        InsertFromSimilarTable = Me.Table.Insert()
        ' Retakes the record from the table so the properties reflect the inserted row.
        _customerGroupRecord = Me.Table.GetRecord()
    End Function

    Public Function Zap() As Boolean
        Zap = Table.Zap()
    End Function

#Region " Private Properties "
    Private Table As CustomerGroupTable
    ''' <summary>
    ''' Friend access allows Clone and InsertFromSimilarTable to set or read another instance's
    ''' record.
    ''' </summary>
    Friend _customerGroupRecord As CustomerGroupRecord
#End Region

End Class

#End Region
