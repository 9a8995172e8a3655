''' <summary>
''' Wraps SalespersonOrderTable behind ISalespersonOrderTable. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MILANIX631 : Implements ISalespersonOrderTable
    Dim DataFile As SalespersonOrderTable
    ''' <summary>
    ''' Holds the table's current record; the two properties below write its fields directly, and
    ''' Insert copies it.
    ''' </summary>
    Friend Record As SalespersonOrderRecord
    Public Sub New()
        Try
            DataFile = New SalespersonOrderTable
            ' The table's record is bound here so sSlsp and lSONum can be set before Open.
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sSlsp() As String Implements ISalespersonOrderTable.sSlsp
        Get
            ' The interface name sSlsp maps to SalespersonCode on the record; a rename on either
            ' side must be changed here.
            sSlsp = Record.SalespersonCode
        End Get
        Set(ByVal Value As String)
            Record.SalespersonCode = Value
        End Set
    End Property
    Public Property lSONum() As Integer Implements ISalespersonOrderTable.lSONum
        Get
            lSONum = Record.lSONum
        End Get
        Set(ByVal Value As Integer)
            Record.lSONum = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements ISalespersonOrderTable.RecordLengthIsValid
        ' True only when the table's Length equals Record.GetPosition; any mismatch gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements ISalespersonOrderTable.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As ISalespersonOrderTable Implements ISalespersonOrderTable.Clone
        ' The new wrapper has its own unopened table object; only the record buffer is copied
        ' across.
        Dim cloned As New MILANIX631
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements ISalespersonOrderTable.CRC
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements ISalespersonOrderTable.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements ISalespersonOrderTable.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements ISalespersonOrderTable.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements ISalespersonOrderTable.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ISalespersonOrderTable.Open
        ' The table's OpenWithTrx method receives all four arguments unchanged. Record is then
        ' re-read, so the wrapper uses whatever record the table holds after opening.
        Open = DataFile.OpenWithTrx(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements ISalespersonOrderTable.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' This method and SearchBySlspSONum call SetKey with the same arguments. The key has two
    ''' parts, salesperson code first and order number second.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSlsp As String, ByVal lSONum As Integer) Implements ISalespersonOrderTable.SearchByKey0
        DataFile.SetKey(sSlsp, lSONum)
    End Sub
    Public Sub SearchBySlspSONum(ByVal sSlsp As String, ByVal lSONum As Integer) Implements ISalespersonOrderTable.SearchBySlspSONum
        DataFile.SetKey(sSlsp, lSONum)
    End Sub
    Public Sub PopulateKey0() Implements ISalespersonOrderTable.PopulateKey0
        ' No arguments are taken; UseRecordKey works from the table's record, so set sSlsp and
        ' lSONum before calling it.
        DataFile.UseRecordKey()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' Record is reassigned even when the find fails, so check the result before reading sSlsp
        ' or lSONum. The other Find methods follow the same pattern.
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ISalespersonOrderTable.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements ISalespersonOrderTable.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements ISalespersonOrderTable.Insert
        ' Insert reuses InsertFromSimilarTable with this wrapper as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MILANIX631) As Boolean Implements ISalespersonOrderTable.InsertFromSimilarTable
        ' SetRecord receives a clone of the source wrapper's record, which may come from this
        ' wrapper or another one.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Record is re-read after the insert so later property sets reach the table's current
        ' record.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements ISalespersonOrderTable.Zap
        Zap = DataFile.Zap()
    End Function
End Class
