''' <summary>
''' Wraps OrderTable behind ISalesOrderLineTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MILANIX541 : Implements ISalesOrderLineTable
    ''' <summary>
    ''' Every member forwards to this one table object, which the constructor creates and nothing
    ''' later replaces.
    ''' </summary>
    Dim DataFile As OrderTable
    ''' <summary>
    ''' The properties below read and write this record's fields directly, so a value set through
    ''' them is what Insert later copies into the table.
    ''' </summary>
    Friend Record As SalesOrderRecord2
    ''' <summary>
    ''' Record is bound to the table's current record here, so the properties can be used before
    ''' Open is called.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New OrderTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property below passes straight through to the field of the same name on Record. Nothing
    ''' here checks, trims or converts values, so widths and formats are whatever the record class
    ''' enforces.
    ''' </summary>
    Public Property lSONum() As Integer Implements ISalesOrderLineTable.lSONum
        Get
            lSONum = Record.lSONum
        End Get
        Set(ByVal Value As Integer)
            Record.lSONum = Value
        End Set
    End Property
    Public Property sCCode() As String Implements ISalesOrderLineTable.sCCode
        Get
            sCCode = Record.sCCode
        End Get
        Set(ByVal Value As String)
            Record.sCCode = Value
        End Set
    End Property
    Public Property sName() As String Implements ISalesOrderLineTable.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sPCode() As String Implements ISalesOrderLineTable.sPCode
        Get
            sPCode = Record.sPCode
        End Get
        Set(ByVal Value As String)
            Record.sPCode = Value
        End Set
    End Property
    Public Property dSODate() As Integer Implements ISalesOrderLineTable.dSODate
        Get
            dSODate = Record.dSODate
        End Get
        Set(ByVal Value As Integer)
            Record.dSODate = Value
        End Set
    End Property
    Public Property sSODesc() As String Implements ISalesOrderLineTable.sSODesc
        Get
            sSODesc = Record.sSODesc
        End Get
        Set(ByVal Value As String)
            Record.sSODesc = Value
        End Set
    End Property
    Public Property sngQty() As Single Implements ISalesOrderLineTable.sngQty
        Get
            sngQty = Record.sngQty
        End Get
        Set(ByVal Value As Single)
            Record.sngQty = Value
        End Set
    End Property
    Public Property sCustOrd() As String Implements ISalesOrderLineTable.sCustOrd
        Get
            sCustOrd = Record.sCustOrd
        End Get
        Set(ByVal Value As String)
            Record.sCustOrd = Value
        End Set
    End Property
    Public Property sngBOQty() As Single Implements ISalesOrderLineTable.sngBOQty
        Get
            sngBOQty = Record.sngBOQty
        End Get
        Set(ByVal Value As Single)
            Record.sngBOQty = Value
        End Set
    End Property
    Public Property sngShipQty() As Single Implements ISalesOrderLineTable.sngShipQty
        Get
            sngShipQty = Record.sngShipQty
        End Get
        Set(ByVal Value As Single)
            Record.sngShipQty = Value
        End Set
    End Property
    Public Property sngInvdQty() As Single Implements ISalesOrderLineTable.sngInvdQty
        Get
            sngInvdQty = Record.sngInvdQty
        End Get
        Set(ByVal Value As Single)
            Record.sngInvdQty = Value
        End Set
    End Property
    Public Property sDesc() As String Implements ISalesOrderLineTable.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property dDateSent() As Integer Implements ISalesOrderLineTable.dDateSent
        Get
            dDateSent = Record.dDateSent
        End Get
        Set(ByVal Value As Integer)
            Record.dDateSent = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements ISalesOrderLineTable.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements ISalesOrderLineTable.RecordLengthIsValid
        ' True only when the table's Length equals the value Record.GetPosition returns; any
        ' difference, in either direction, gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements ISalesOrderLineTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy gets its own table object from New and is not opened. Only the record bytes are
    ''' carried over, by copying this record's buffer into the new wrapper's buffer.
    ''' </summary>
    Public Function Clone() As ISalesOrderLineTable Implements ISalesOrderLineTable.Clone
        Dim cloned As New MILANIX541
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements ISalesOrderLineTable.CRC
        ' Returns the record's length as reported by RecordLength. No field values take part, so
        ' two records with different contents give the same number.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements ISalesOrderLineTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements ISalesOrderLineTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements ISalesOrderLineTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements ISalesOrderLineTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ISalesOrderLineTable.Open
        ' An empty FileName is passed on unchanged, and the table decides what it means.
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
        ' Record is taken again whatever OpenTable returned, so the wrapper follows the record the
        ' table holds after the attempt.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements ISalesOrderLineTable.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' This method and SearchByCCodeSONum pass the same two arguments to the same table method, so
    ''' either name can be used.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCCode As String, ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchByKey0
        DataFile.WriteCustomerCodeAndOrderNumber(sCCode, lSONum)
    End Sub
    Public Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchByCCodeSONum
        DataFile.WriteCustomerCodeAndOrderNumber(sCCode, lSONum)
    End Sub
    ''' <summary>
    ''' No arguments are taken, so the key comes from what the table's record-based method reads;
    ''' set sCCode and lSONum first if the key should match them.
    ''' </summary>
    Public Sub PopulateKey0() Implements ISalesOrderLineTable.PopulateKey0
        DataFile.WriteCustomerCodeAndOrderNumberFromRecord()
    End Sub
    ''' <summary>
    ''' Key 1 pairs the product code with the order number. SearchByPCodeSONum below does exactly
    ''' the same.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sPCode As String, ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchByKey1
        DataFile.WriteProductCodeAndOrderNumber(sPCode, lSONum)
    End Sub
    Public Sub SearchByPCodeSONum(ByVal sPCode As String, ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchByPCodeSONum
        DataFile.WriteProductCodeAndOrderNumber(sPCode, lSONum)
    End Sub
    Public Sub PopulateKey1() Implements ISalesOrderLineTable.PopulateKey1
        DataFile.WriteProductCodeAndOrderNumberFromRecord()
    End Sub
    ''' <summary>
    ''' Key 2 has the order number as its only part.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchByKey2
        DataFile.WriteOrderNumber(lSONum)
    End Sub
    Public Sub SearchBySONum(ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchBySONum
        DataFile.WriteOrderNumber(lSONum)
    End Sub
    Public Sub PopulateKey2() Implements ISalesOrderLineTable.PopulateKey2
        DataFile.WriteOrderNumberFromRecord()
    End Sub
    ''' <summary>
    ''' The date comes first and the order number second, in the same order as the parameters of
    ''' WriteOrderNumberAndDate.
    ''' </summary>
    Public Sub SearchByKey3(ByVal dSODate As Integer, ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchByKey3
        DataFile.WriteOrderNumberAndDate(dSODate, lSONum)
    End Sub
    Public Sub SearchBySODateSONum(ByVal dSODate As Integer, ByVal lSONum As Integer) Implements ISalesOrderLineTable.SearchBySODateSONum
        DataFile.WriteOrderNumberAndDate(dSODate, lSONum)
    End Sub
    Public Sub PopulateKey3() Implements ISalesOrderLineTable.PopulateKey3
        DataFile.WriteOrderNumberAndDateFromRecord()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' Record is reassigned even when the find returns False, so after a failed find it holds
        ' whatever the table reports as current. Test the result before trusting the fields. The
        ' other Find methods follow the same pattern.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalesOrderLineTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements ISalesOrderLineTable.Update
        ' Record is not reassigned here, so it keeps pointing at the same object after the update.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements ISalesOrderLineTable.Insert
        ' Passing Me makes this wrapper's own record the source for the insert.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MILANIX541) As Boolean Implements ISalesOrderLineTable.InsertFromSimilarTable
        ' The source record goes through Clone before it is bound. Table may be this wrapper or
        ' another one over a different file.
        DataFile.BindRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After the insert, Record follows the table's current record. Later property sets
        ' therefore go to that record, not to the object that was copied.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements ISalesOrderLineTable.Zap
        ' Record is not rebound, so its fields keep their last values after the table is cleared.
        Zap = DataFile.Zap()
    End Function
End Class
