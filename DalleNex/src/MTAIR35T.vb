''' <summary>
''' Wraps Air35Table2 behind IMTAIR35T. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAIR35T : Implements IMTAIR35T
    ''' <summary>
    ''' Created per instance in the constructor, including for clones, so no two instances share
    ''' this table object.
    ''' </summary>
    Dim DataFile As Air35Table2
    ''' <summary>
    ''' The five properties go through this reference. Open, the Finds and InsertFromSimilarTable
    ''' replace it, so values set earlier may not survive those calls.
    ''' </summary>
    Friend Record As Air35TransactionRecord
    ''' <summary>
    ''' Record is bound before Open, so fields can be set and Clone can copy a buffer on an unopened
    ''' table. Construction errors are rethrown.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New Air35Table2
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property is a plain pass-through with no checks here. dDate is an Integer, and the same
    ''' integer form is expected by key 0.
    ''' </summary>
    Public Property lTaxYear() As Integer Implements IMTAIR35T.lTaxYear
        Get
            lTaxYear = Record.lTaxYear
        End Get
        Set(ByVal Value As Integer)
            Record.lTaxYear = Value
        End Set
    End Property
    Public Property iPeriod() As Short Implements IMTAIR35T.iPeriod
        Get
            iPeriod = Record.iPeriod
        End Get
        Set(ByVal Value As Short)
            Record.iPeriod = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAIR35T.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property dDate() As Integer Implements IMTAIR35T.dDate
        Get
            dDate = Record.dDate
        End Get
        Set(ByVal Value As Integer)
            Record.dDate = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAIR35T.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals Record.GetPosition. For example, 40 against 40
    ''' gives True, and 40 against 36 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAIR35T.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' The Boolean results carry no code, so this is read after a False to learn why.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAIR35T.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone gets its own table, not opened here, plus a byte copy of this record's buffer.
    ''' </summary>
    Public Function Clone() As IMTAIR35T Implements IMTAIR35T.Clone
        Dim cloned As New MTAIR35T
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' This returns Record.GetRecordSize, a size figure. Nothing here combines field values.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAIR35T.CRC
        CRC = Record.GetRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAIR35T.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAIR35T.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAIR35T.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAIR35T.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Record is rebound after the open call regardless of its result.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTAIR35T.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IMTAIR35T.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 has four parts, passed as tax year, period, type, date. SearchByTaxYearPeriodTypeDate
    ''' is an exact alias.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer) Implements IMTAIR35T.SearchByKey0
        DataFile.SetPeriodKey(lTaxYear, iPeriod, sType, dDate)
    End Sub
    Public Sub SearchByTaxYearPeriodTypeDate(ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer) Implements IMTAIR35T.SearchByTaxYearPeriodTypeDate
        DataFile.SetPeriodKey(lTaxYear, iPeriod, sType, dDate)
    End Sub
    ''' <summary>
    ''' No arguments are taken, so the key 0 values come from the table's WritePeriodKey, not from
    ''' the caller.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAIR35T.PopulateKey0
        DataFile.WritePeriodKey()
    End Sub
    ''' <summary>
    ''' Key 1 has one part, the batch. SearchByBatch makes the identical call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTAIR35T.SearchByKey1
        DataFile.SetBatchKey(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAIR35T.SearchByBatch
        DataFile.SetBatchKey(lBatch)
    End Sub
    ''' <summary>
    ''' This is the argument-free counterpart of the key 1 searches. The key values come from
    ''' WriteBatchKey.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTAIR35T.PopulateKey1
        DataFile.WriteBatchKey()
    End Sub
    ''' <summary>
    ''' The table's Boolean is returned. Record is rebound even on False, and all Finds here follow
    ''' this pattern.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35T.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Update does not rebind Record and passes no record.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAIR35T.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAIR35T.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Only an MTAIR35T is accepted, because its Friend Record is read. A Nothing argument fails
    ''' there.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAIR35T) As Boolean Implements IMTAIR35T.InsertFromSimilarTable
        ' The table gets a clone of the source record, not the source object.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' This rebinds even when Insert returns False.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Record is not rebound after Zap.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAIR35T.Zap
        Zap = DataFile.Zap()
    End Function
End Class
