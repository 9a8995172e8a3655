''' <summary>
''' Wraps V201Table behind IAnalysisType. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class AnalysisTypeTable : Implements IAnalysisType
    ''' <summary>
    ''' Every open, key, find, insert and update call is passed to this V201Table, which holds the
    ''' file and its key.
    ''' </summary>
    Dim DataFile As V201Table
    Friend Record As V201Record
    Public Sub New()
        Try
            DataFile = New V201Table
            ' Record is taken from DataFile straight away, so sType can be read or set before any
            ' Open or Find.
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sType() As String Implements IAnalysisType.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IAnalysisType.RecordLengthIsValid
        ' Compares DataFile.Length with Record.GetPosition(). Any difference returns False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IAnalysisType.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IAnalysisType Implements IAnalysisType.Clone
        Dim cloned As New AnalysisTypeTable
        ' The new table's record buffer is filled from this record's buffer. The clone keeps its
        ' own DataFile, which is never opened here.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IAnalysisType.CRC
        ' The value is Record.RecordLength(). No record bytes are read to produce it.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IAnalysisType.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IAnalysisType.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IAnalysisType.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IAnalysisType.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IAnalysisType.Open
        ' Record is fetched again after the open, so sType works on the record DataFile now holds.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IAnalysisType.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sType As String) Implements IAnalysisType.SearchByKey0
        ' Only the key is written. A Find call must follow to read anything.
        DataFile.WriteType(sType)
    End Sub
    Public Sub SearchByType(ByVal sType As String) Implements IAnalysisType.SearchByType
        ' Same effect as SearchByKey0: both write the type key through DataFile.WriteType.
        DataFile.WriteType(sType)
    End Sub
    Public Sub PopulateKey0() Implements IAnalysisType.PopulateKey0
        ' Builds the key from the type in DataFile's current record instead of a passed value.
        DataFile.WriteTypeFromRecord()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindExact
        ' Each Find rebinds Record even when it returns False. After a failed search, Record is
        ' whatever DataFile.GetRecord returns.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAnalysisType.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements IAnalysisType.Update
        ' Unlike the finds, Update does not fetch Record again afterwards.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IAnalysisType.Insert
        ' Passing Me means this table's own Record is cloned and inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As AnalysisTypeTable) As Boolean Implements IAnalysisType.InsertFromSimilarTable
        ' DataFile takes a clone of the source table's Record, not the source's object itself. For
        ' example, A.InsertFromSimilarTable(B) inserts a clone of B.Record into A's file, then
        ' A.Record is rebound to A's DataFile record.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IAnalysisType.Zap
        ' Zap is passed straight to DataFile, and Record is left as it was.
        Zap = DataFile.Zap()
    End Function
End Class
