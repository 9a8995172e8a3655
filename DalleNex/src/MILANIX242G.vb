' Wraps a GroupBatchTable with the same member names the salesperson batch wrapper uses, without
' implementing an interface. It holds one GroupBatchRecord obtained through the table's GetRecord.
' The batch-style property names map onto the record's Id, Sequence, Key and Label accessors. Two
' key paths exist: key 0 takes category, customer and batch date, and key 1 takes the batch number
' alone. Every Find call refetches the record from the table, and Insert binds a copy of a record
' to the table before inserting.
Imports BTRCOMLib

#Region " MILANIX242G Class "
Public Class MILANIX242G
#Region " Class Constructor "
    ''' <summary>
    ''' Creates the table before asking it for a record. Any exception from either step is rethrown
    ''' to the caller.
    ''' </summary>
    Public Sub New()
        Try
            Table = New GroupBatchTable
            _groupBatchRecord = Table.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    'Fields
    Public Property lBatch() As Integer
        Get
            ' lBatch is stored through the record's Id accessor. The getter calls Id with no
            ' argument, and the setter passes the value as the argument.
            lBatch = _groupBatchRecord.Id()
        End Get
        Set(ByVal Value As Integer)
            _groupBatchRecord.Id(Value)
        End Set
    End Property

    Public Property dBatchDate() As Integer
        Get
            ' dBatchDate maps onto the record's Sequence accessor, called with or without a value
            ' in the same way as Id.
            dBatchDate = _groupBatchRecord.Sequence()
        End Get
        Set(ByVal Value As Integer)
            _groupBatchRecord.Sequence(Value)
        End Set
    End Property

    Public Property sCustCat() As String
        Get
            ' sCustCat maps onto the record's Key accessor, and sCustCode below maps onto Label.
            sCustCat = _groupBatchRecord.Key()
        End Get
        Set(ByVal Value As String)
            _groupBatchRecord.Key(Value)
        End Set
    End Property

    Public Property sCustCode() As String
        Get
            sCustCode = _groupBatchRecord.Label()
        End Get
        Set(ByVal Value As String)
            _groupBatchRecord.Label(Value)
        End Set
    End Property

    ' Public Functions and Sub procedures
    Public Function RecordLengthIsValid() As Boolean
        ' True only when the table's Length equals the record's GetPosition. For example, 96 and
        ' 96 gives True, and any mismatch gives False.
        RecordLengthIsValid = (Table.Length = _groupBatchRecord.GetPosition())
    End Function

    Public Function GetLastError() As Integer
        GetLastError = Table.GetLastError()
    End Function

    Public Function Clone() As MILANIX242G
        ' Assigning to the function name lets Clone act as a local, so the new instance's field
        ' can be set before returning. The field is replaced outright with the result of Copy,
        ' rather than filled through a buffer copy.
        Clone = New MILANIX242G()
        Clone._groupBatchRecord = _groupBatchRecord.Copy()
    End Function

    Public Function CRC() As Integer
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = _groupBatchRecord.RecordLength()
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
        ' Calls the table's OpenWithTrx with the defaults shown. The record field is not refetched
        ' after opening.
        Open = Table.OpenWithTrx(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Overloads Function Close() As Boolean
        Close = Table.Close()
    End Function

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey0(ByVal sCustCat As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
        ' SearchByKey0 and SearchByCustCatCustCodeBatchDate make the same SetKey call, with
        ' arguments in category, customer, batch-date order.
        Table.SetKey(sCustCat, sCustCode, dBatchDate)
    End Sub

    Public Overloads Sub SearchByCustCatCustCodeBatchDate(ByVal sCustCat As String, ByVal sCustCode As String, ByVal dBatchDate As Integer)
        Table.SetKey(sCustCat, sCustCode, dBatchDate)
    End Sub

    Public Overloads Sub PopulateKey0()
        ' Takes no arguments. The call is left to the table, and the record field here is not
        ' touched.
        Table.UseRecordKey()
    End Sub

    ' Key Picker function for Index  Btrieve_Key  
    Public Overloads Sub SearchByKey1(ByVal lBatch As Integer)
        ' Key 1 is selected by the batch number alone. SearchByBatch below is the identical call.
        Table.SetId(lBatch)
    End Sub

    Public Overloads Sub SearchByBatch(ByVal lBatch As Integer)
        Table.SetId(lBatch)
    End Sub

    Public Overloads Sub PopulateKey1()
        Table.UseRecordId()
    End Sub

    ' Find Functions
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        ' Refetches the record after the find regardless of the Boolean result. Every other Find
        ' method repeats this two-step pattern.
        FindLessOrEqual = Table.FindLessOrEqual(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessThan = Table.FindLessThan(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLast = Table.FindLast(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindPrevious = Table.FindPrevious(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindExact = Table.FindExact(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNext = Table.FindNext(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindFirst = Table.FindFirst(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNearest = Table.FindNearest(LockType)
        _groupBatchRecord = Table.GetRecord()
    End Function

    'Data Access Functions
    Public Function Update() As Boolean
        ' Writes through the table and leaves the record field as it is.
        Update = Table.Update()
    End Function

    Public Function Insert() As Boolean
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Overloads Function InsertFromSimilarTable(ByVal Table As MILANIX242G) As Boolean
        ' The parameter shadows the field named Table, so Me.Table is needed to reach this
        ' instance's table. A Copy of the source record is set on it, not the source's record
        ' object.
        Me.Table.SetRecord(Table._groupBatchRecord.Copy())
        InsertFromSimilarTable = Me.Table.Insert()
        ' Takes the record back from the table so the properties match what was inserted.
        _groupBatchRecord = Me.Table.GetRecord()
    End Function

    Public Function Zap() As Boolean
        Zap = Table.Zap()
    End Function

#Region " Private Properties "
    Private Table As GroupBatchTable
    ''' <summary>
    ''' Friend access lets Clone and InsertFromSimilarTable reach another instance's record field.
    ''' </summary>
    Friend _groupBatchRecord As GroupBatchRecord
#End Region

End Class

#End Region
