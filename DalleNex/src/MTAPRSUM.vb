''' <summary>
''' Wraps PeriodBudgetTable behind IMTAPRSUM. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPRSUM : Implements IMTAPRSUM
    Dim DataFile As PeriodBudgetTable
    Friend Record As PeriodBudgetRecord
    Public Sub New()
        Try
            DataFile = New PeriodBudgetTable
            ' Binds Record before any Open, so a fresh wrapper's properties can be filled in for
            ' Insert.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sCategory() As String Implements IMTAPRSUM.sCategory
        Get
            ' Every accessor goes through Record at call time, so after a Find or Insert rebinds
            ' it, these properties show the table's new current record.
            sCategory = Record.sCategory
        End Get
        Set(ByVal Value As String)
            Record.sCategory = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTAPRSUM.sPCode
        Get
            sPCode = Record.sPCode
        End Get
        Set(ByVal Value As String)
            Record.sPCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The period start date is an Integer here, and the same Integer form is what SearchByKey0, 1,
    ''' 2 and 3 take.
    ''' </summary>
    Public Property dPerStDate() As Integer Implements IMTAPRSUM.dPerStDate
        Get
            dPerStDate = Record.dPerStDate
        End Get
        Set(ByVal Value As Integer)
            Record.dPerStDate = Value
        End Set
    End Property
    ''' <summary>
    ''' x is passed straight to the record's sales array with no range check here; what an
    ''' out-of-range index does is up to PeriodBudgetRecord. cCosts works the same way.
    ''' </summary>
    Public Property cSales(ByVal x As Integer) As Decimal Implements IMTAPRSUM.cSales
        Get
            cSales = Record.cSales(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cSales(x) = Value
        End Set
    End Property
    Public Property cCosts(ByVal x As Integer) As Decimal Implements IMTAPRSUM.cCosts
        Get
            cCosts = Record.cCosts(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCosts(x) = Value
        End Set
    End Property
    Public Property cBudget() As Decimal Implements IMTAPRSUM.cBudget
        Get
            cBudget = Record.cBudget
        End Get
        Set(ByVal Value As Decimal)
            Record.cBudget = Value
        End Set
    End Property
    ''' <summary>
    ''' iWorkDays is a Short, so assigning a larger Integer such as 40000 overflows on conversion.
    ''' </summary>
    Public Property iWorkDays() As Short Implements IMTAPRSUM.iWorkDays
        Get
            iWorkDays = Record.iWorkDays
        End Get
        Set(ByVal Value As Short)
            Record.iWorkDays = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPRSUM.RecordLengthIsValid
        ' True only when the table's Length equals Record.GetPosition(); for example Length 96
        ' against GetPosition 100 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPRSUM.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPRSUM Implements IMTAPRSUM.Clone
        ' The new wrapper builds its own table and record in New; Clone never opens that table.
        Dim cloned As New MTAPRSUM
        ' Fills the clone's buffer from this one with CopyFrom rather than sharing the Record
        ' object.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPRSUM.CRC
        ' Returns Record.GetLength() as is; nothing is worked out from the field values here.
        CRC = Record.GetLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPRSUM.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPRSUM.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPRSUM.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPRSUM.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPRSUM.Open
        ' Unlike Find and Insert, Open leaves Record as it was bound in New. All four arguments
        ' are passed through unchanged.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPRSUM.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByKey0
        ' Key 0 takes the product code, then the start date; SearchByPCodePerStDate makes the same
        ' call. Only the key values are set, and Record is not rebound.
        DataFile.SetPeriodKey(sPCode, dPerStDate)
    End Sub
    Public Sub SearchByPCodePerStDate(ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByPCodePerStDate
        DataFile.SetPeriodKey(sPCode, dPerStDate)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPRSUM.PopulateKey0
        ' Takes no arguments; the key 0 values come from SetPeriodKeyFromRecord on the table side.
        DataFile.SetPeriodKeyFromRecord()
    End Sub
    Public Sub SearchByKey1(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByKey1
        ' Key 1 puts the category in front of the key 0 fields: category, product code, start
        ' date. SearchByCategoryPCodePerStDate is the same call.
        DataFile.SetCategoryPeriodKey(sCategory, sPCode, dPerStDate)
    End Sub
    Public Sub SearchByCategoryPCodePerStDate(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer) Implements IMTAPRSUM.SearchByCategoryPCodePerStDate
        DataFile.SetCategoryPeriodKey(sCategory, sPCode, dPerStDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPRSUM.PopulateKey1
        ' Takes no arguments; the key 1 values come from SetCategoryPeriodKeyFromRecord.
        DataFile.SetCategoryPeriodKeyFromRecord()
    End Sub
    Public Sub SearchByKey2(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String) Implements IMTAPRSUM.SearchByKey2
        ' Key 2 begins with the date, then category, then product code. SearchByKey1("A", "P1", d)
        ' and SearchByKey2(d, "A", "P1") pass the same values to different setters in a different
        ' order.
        DataFile.SetDatePeriodKey(dPerStDate, sCategory, sPCode)
    End Sub
    Public Sub SearchByPerStDateCategoryPCode(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String) Implements IMTAPRSUM.SearchByPerStDateCategoryPCode
        DataFile.SetDatePeriodKey(dPerStDate, sCategory, sPCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPRSUM.PopulateKey2
        ' Takes no arguments; the key 2 values come from SetDatePeriodKeyFromRecord.
        DataFile.SetDatePeriodKeyFromRecord()
    End Sub
    Public Sub SearchByKey3(ByVal dPerStDate As Integer, ByVal sPCode As String) Implements IMTAPRSUM.SearchByKey3
        ' Key 3 is date, then product code, the reverse of key 0's order. SearchByPerStDatePCode
        ' makes the same call.
        DataFile.SetStartDateKey(dPerStDate, sPCode)
    End Sub
    Public Sub SearchByPerStDatePCode(ByVal dPerStDate As Integer, ByVal sPCode As String) Implements IMTAPRSUM.SearchByPerStDatePCode
        DataFile.SetStartDateKey(dPerStDate, sPCode)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPRSUM.PopulateKey3
        ' Takes no arguments; the key 3 values come from SetStartDateKeyFromRecord.
        DataFile.SetStartDateKeyFromRecord()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindExact
        ' The table's result is returned as is; LockType defaults to btrLock.None.
        FindExact = DataFile.FindExact(LockType)
        ' Record is rebound even when the find fails, so a False result leaves the properties
        ' showing the table's record rather than the previous one.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindNext
        ' Same pattern as FindExact: the result comes from the table, then Record is rebound
        ' regardless of success.
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRSUM.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPRSUM.Update
        ' Writes through the table without rebinding Record.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPRSUM.Insert
        ' Goes through InsertFromSimilarTable(Me), so the table gets a clone of Record and Record
        ' is then replaced by the table's current record.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAPRSUM) As Boolean Implements IMTAPRSUM.InsertFromSimilarTable
        ' The table receives Table.Record.Clone rather than the source object. Table may be this
        ' wrapper or another MTAPRSUM.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound even when Insert fails; another wrapper passed as Table keeps its own Record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPRSUM.Zap
        ' Record is not rebound, so after Zap the properties still show the last loaded values.
        Zap = DataFile.Zap()
    End Function
End Class
