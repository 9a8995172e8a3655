''' <summary>
''' Wraps DiscountTable2 behind IMTADISC. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTADISC : Implements IMTADISC
    Dim DataFile As DiscountTable2
    ''' <summary>
    ''' Every property below reads or writes a field of this record only; none of the property code
    ''' touches DataFile.
    ''' </summary>
    Friend Record As DiscountRecord2
    Public Sub New()
        Try
            ' The table is created first because the next line takes the record from it; a failure
            ' in either step is rethrown, so the caller never gets a half-built instance.
            DataFile = New DiscountTable2
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Holds the record's own batch number; SearchByKey0 and SearchByBatch take their batch as an
    ''' argument and neither read nor change this property.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTADISC.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTADISC.sSource
        Get
            sSource = Record.sSource
        End Get
        Set(ByVal Value As String)
            Record.sSource = Value
        End Set
    End Property
    Public Property sDiscType() As String Implements IMTADISC.sDiscType
        Get
            sDiscType = Record.sDiscType
        End Get
        Set(ByVal Value As String)
            Record.sDiscType = Value
        End Set
    End Property
    Public Property cDiscAblAmt() As Decimal Implements IMTADISC.cDiscAblAmt
        Get
            cDiscAblAmt = Record.cDiscAblAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cDiscAblAmt = Value
        End Set
    End Property
    Public Property cDiscAmt() As Decimal Implements IMTADISC.cDiscAmt
        Get
            cDiscAmt = Record.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cDiscAmt = Value
        End Set
    End Property
    Public Property sngDiscPerc() As Single Implements IMTADISC.sngDiscPerc
        Get
            sngDiscPerc = Record.sngDiscPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngDiscPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as an Integer, as the record field is typed, so any conversion to a calendar date
    ''' happens outside this class.
    ''' </summary>
    Public Property dDiscDue() As Integer Implements IMTADISC.dDiscDue
        Get
            dDiscDue = Record.dDiscDue
        End Get
        Set(ByVal Value As Integer)
            Record.dDiscDue = Value
        End Set
    End Property
    Public Property iDiscDays() As Short Implements IMTADISC.iDiscDays
        Get
            iDiscDays = Record.iDiscDays
        End Get
        Set(ByVal Value As Short)
            Record.iDiscDays = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed property: x is passed unchanged to Record.dApprovedOn with no range check here, so
    ''' the valid range of x is whatever the record allows.
    ''' </summary>
    Public Property dApprovedOn(x As Integer) As Integer Implements IMTADISC.dApprovedOn
        Get
            dApprovedOn = Record.dApprovedOn(x)
        End Get
        Set(ByVal Value As Integer)
            Record.dApprovedOn(x) = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTADISC.RecordLengthIsValid
        ' True only when the table's Length equals the record's GetPosition value; for example a
        ' Length of 120 against a position of 120 gives True, and against 118 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTADISC.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTADISC Implements IMTADISC.Clone
        ' The new instance builds its own DataFile and Record in its constructor, and only the
        ' buffer contents are copied across. The clone's DataFile is not opened, so it cannot
        ' search or write until Open is called on it.
        Dim cloned As New MTADISC
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTADISC.CRC
        ' Returns the value that Record.RecordSize() reports.
        CRC = Record.RecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTADISC.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTADISC.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTADISC.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADISC.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTADISC.Open
        ' Record is not reloaded after opening, so it stays the record taken in the constructor
        ' until a Find or Insert rebinds it.
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTADISC.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTADISC.SearchByKey0
        ' SearchByKey0 and SearchByBatch make the same call, so keep the pair in step; the batch
        ' goes to DataFile, not into Record.
        DataFile.PutBatchNumber(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTADISC.SearchByBatch
        DataFile.PutBatchNumber(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTADISC.PopulateKey0
        ' Passes no value, so the key is built from state that DataFile already holds.
        DataFile.WriteBatchNumber()
    End Sub
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindExact
        ' Record is rebound after this call even when it returns False, so check the result before
        ' reading fields.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADISC.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements IMTADISC.Update
        ' Does not rebind Record afterwards, unlike the Find methods and Insert.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADISC.Insert
        ' Insert is InsertFromSimilarTable with this instance as the source, so both share one
        ' write path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTADISC) As Boolean Implements IMTADISC.InsertFromSimilarTable
        ' Passes Table.Record.Clone() rather than the record object itself; Table may be this
        ' instance or another MTADISC.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds Record whether or not Insert succeeded.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTADISC.Zap
        ' Returns DataFile.Zap's result unchanged.
        Zap = DataFile.Zap()
    End Function
End Class
