''' <summary>
''' Wraps CallTable behind IMTACALL. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTACALL : Implements IMTACALL
    ''' <summary>
    ''' Private table object; each instance, including one made by Clone, has its own.
    ''' </summary>
    Dim DataFile As CallTable
    ''' <summary>
    ''' Rebound after Open, each Find and InsertFromSimilarTable, so a caller holding this object
    ''' directly may be looking at a record the wrapper no longer uses.
    ''' </summary>
    Friend Record As CallRecord
    Public Sub New()
        Try
            ' The table must exist before CurrentCallRecord can be read, which fixes this order.
            ' An exception from either step propagates to the caller.
            DataFile = New CallTable
            Record = DataFile.CurrentCallRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The field properties forward one-to-one to the bound Record, with no conversion, so value
    ''' ranges are whatever the record fields accept.
    ''' </summary>
    Public Property lCallID() As Integer Implements IMTACALL.lCallID
        Get
            lCallID = Record.lCallID
        End Get
        Set(ByVal Value As Integer)
            Record.lCallID = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as Integer and passed through unchanged; dDate and tTime appear together in two of
    ''' the search keys below.
    ''' </summary>
    Public Property dDate() As Integer Implements IMTACALL.dDate
        Get
            dDate = Record.dDate
        End Get
        Set(ByVal Value As Integer)
            Record.dDate = Value
        End Set
    End Property
    Public Property tTime() As Integer Implements IMTACALL.tTime
        Get
            tTime = Record.tTime
        End Get
        Set(ByVal Value As Integer)
            Record.tTime = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTACALL.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property sCallType() As String Implements IMTACALL.sCallType
        Get
            sCallType = Record.sCallType
        End Get
        Set(ByVal Value As String)
            Record.sCallType = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTACALL.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sMethodType() As String Implements IMTACALL.sMethodType
        Get
            sMethodType = Record.sMethodType
        End Get
        Set(ByVal Value As String)
            Record.sMethodType = Value
        End Set
    End Property
    ''' <summary>
    ''' The interface name sWho maps onto Record.Operator, so the two names differ while the getter
    ''' and setter reach the same field.
    ''' </summary>
    Public Property sWho() As String Implements IMTACALL.sWho
        Get
            sWho = Record.Operator
        End Get
        Set(ByVal Value As String)
            Record.Operator = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTACALL.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    ''' <summary>
    ''' Forwarded like any other field, so its contents travel with Clone and Insert.
    ''' </summary>
    Public Property sUnused() As String Implements IMTACALL.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACALL.RecordLengthIsValid
        ' True only when the bound record's GetPosition equals the table's Length. For example,
        ' 200 and 200 give True, while 200 and 196 give False. A mismatch is reported as False and
        ' does not throw.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTACALL.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTACALL Implements IMTACALL.Clone
        ' A fresh wrapper is built with its own table, and then the bytes of _recordBuffer2 are
        ' copied into its record. After that, edits to one record leave the other unchanged.
        Dim cloned As New MTACALL
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTACALL.CRC
        ' The value is GetRecordLength of the currently bound record; no other data feeds into it.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACALL.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACALL.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACALL.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACALL.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTACALL.Open
        ' Record is rebound after the open, so the properties track the table's current record
        ' once open, even when the open returns False.
        Open = DataFile.OpenCallInTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function Close() As Boolean Implements IMTACALL.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lCallID As Integer) Implements IMTACALL.SearchByKey0
        ' Same call as SearchByCallID; the pair are aliases over GetByCallId and should be changed
        ' together.
        DataFile.GetByCallId(lCallID)
    End Sub
    Public Sub SearchByCallID(ByVal lCallID As Integer) Implements IMTACALL.SearchByCallID
        DataFile.GetByCallId(lCallID)
    End Sub
    Public Sub PopulateKey0() Implements IMTACALL.PopulateKey0
        ' Uses no arguments, so the lookup value comes from the table's current state rather than
        ' from this call.
        DataFile.GetByCurrentCallId()
    End Sub
    Public Sub SearchByKey1(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer) Implements IMTACALL.SearchByKey1
        ' Alias of SearchByCallTypeCodeDateTime. All four values pass through in the order type,
        ' code, date, time, and that order must match GetByCallKey's parameters.
        DataFile.GetByCallKey(sCallType, sCode, dDate, tTime)
    End Sub
    Public Sub SearchByCallTypeCodeDateTime(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer) Implements IMTACALL.SearchByCallTypeCodeDateTime
        DataFile.GetByCallKey(sCallType, sCode, dDate, tTime)
    End Sub
    Public Sub PopulateKey1() Implements IMTACALL.PopulateKey1
        DataFile.GetByCurrentCallKey()
    End Sub
    Public Sub SearchByKey2(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer) Implements IMTACALL.SearchByKey2
        ' Alias of SearchByBatchDateTime; batch, date and time are passed in that order. Neither
        ' search sub returns a status or rebinds Record.
        DataFile.GetByBatchDateTime(lBatch, dDate, tTime)
    End Sub
    Public Sub SearchByBatchDateTime(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer) Implements IMTACALL.SearchByBatchDateTime
        DataFile.GetByBatchDateTime(lBatch, dDate, tTime)
    End Sub
    Public Sub PopulateKey2() Implements IMTACALL.PopulateKey2
        ' Parameterless like the other Populate subs, relying on whatever the table holds as
        ' current.
        DataFile.GetByCurrentBatchDateTime()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindExact
        ' The find's result is stored before the rebind, and the rebind happens on failure too, so
        ' a False result can still change what the properties show. Each Find below repeats this
        ' pattern.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACALL.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function Update() As Boolean Implements IMTACALL.Update
        ' Sends the table's current record as it stands; Record is not rebound.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACALL.Insert
        ' Delegates with Me as the source, so inserting this instance's own record also goes
        ' through a clone.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTACALL) As Boolean Implements IMTACALL.InsertFromSimilarTable
        ' The clone is made before the table sees it, so the stored record is never the source's
        ' Record object. SetCurrentCallRecord must precede Insert because Insert takes no record.
        ' A Nothing Table throws here with nothing inserted.
        DataFile.SetCurrentCallRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After insert, this wrapper's properties refer to the table's current record instead of
        ' the source's Record.
        Record = DataFile.CurrentCallRecord
    End Function
    Public Function Zap() As Boolean Implements IMTACALL.Zap
        ' Forwarded straight to the table with no guard at this level.
        Zap = DataFile.Zap()
    End Function
End Class
