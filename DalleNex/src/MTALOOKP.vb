''' <summary>
''' Wraps a LookupTable data file and exposes one lookup row through IMTALOOKP. The row holds an
''' index, a key, a user code and two indexed Short arrays. New creates the data file and takes
''' Record from CurrentRecord, the properties edit that Record, and every Find and Insert reloads it
''' from CurrentRecord. Only one key is offered, built from index, key and user code, either from
''' passed values or from the data file's own record.
''' </summary>
Public Class MTALOOKP : Implements IMTALOOKP
    Dim DataFile As LookupTable
    ''' <summary>
    ''' Friend lets Clone and InsertFromSimilarTable reach another MTALOOKP's row. The reference is
    ''' replaced after each Find and after Insert.
    ''' </summary>
    Friend Record As LookupRecord
    Public Sub New()
        Try
            DataFile = New LookupTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The properties pass straight through to Record, so ranges are whatever LookupRecord
    ''' enforces.
    ''' </summary>
    Public Property iIndex() As Short Implements IMTALOOKP.iIndex
        Get
            iIndex = Record.iIndex
        End Get
        Set(ByVal Value As Short)
            Record.iIndex = Value
        End Set
    End Property
    Public Property iKey() As Short Implements IMTALOOKP.iKey
        Get
            iKey = Record.iKey
        End Get
        Set(ByVal Value As Short)
            Record.iKey = Value
        End Set
    End Property
    ''' <summary>
    ''' iField has no Implements clause, so it is reachable only through an MTALOOKP reference,
    ''' while iWidth below is on the interface. The index x is passed unchecked in both.
    ''' </summary>
    Public Property iField(ByVal x As Integer) As Short
        Get
            iField = Record.iField(x)
        End Get
        Set(ByVal Value As Short)
            Record.iField(x) = Value
        End Set
    End Property
    Public Property sUserCode() As String Implements IMTALOOKP.sUserCode
        Get
            sUserCode = Record.sUserCode
        End Get
        Set(ByVal Value As String)
            Record.sUserCode = Value
        End Set
    End Property
    Public Property iWidth(ByVal x As Integer) As Short Implements IMTALOOKP.iWidth
        Get
            iWidth = Record.iWidth(x)
        End Get
        Set(ByVal Value As Short)
            Record.iWidth(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 200 against
    ''' 200 gives True.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTALOOKP.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Overloads Function GetLastError() As Integer Implements IMTALOOKP.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy runs New, so it has its own unopened LookupTable, and only the record buffer is
    ''' then copied into it.
    ''' </summary>
    Public Function Clone() As IMTALOOKP Implements IMTALOOKP.Clone
        Dim cloned As New MTALOOKP
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTALOOKP.CRC
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTALOOKP.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTALOOKP.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTALOOKP.Length
        Get
            Length = DataFile.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTALOOKP.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function

    ''' <summary>
    ''' Delegates to OpenTable with all four arguments as given.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTALOOKP.Open
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTALOOKP.Close
        Close = DataFile.Close
    End Function

    ''' <summary>
    ''' The order is index, key, user code, as WriteKeyAndUserCode takes them.
    ''' SearchByIndexKeyUserCode makes the identical call, and neither one touches Record.
    ''' </summary>
    Public Sub SearchByKey0(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String) Implements IMTALOOKP.SearchByKey0
        DataFile.WriteKeyAndUserCode(iIndex, iKey, sUserCode)
    End Sub
    Public Sub SearchByIndexKeyUserCode(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String) Implements IMTALOOKP.SearchByIndexKeyUserCode
        DataFile.WriteKeyAndUserCode(iIndex, iKey, sUserCode)
    End Sub
    ''' <summary>
    ''' PopulateKey0 passes no values, so WriteKeyAndUserCodeFromRecord builds the key inside the
    ''' data file.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTALOOKP.PopulateKey0
        DataFile.WriteKeyAndUserCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Each Find returns the data file's Boolean and then reloads Record from CurrentRecord, even
    ''' when the find fails.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTALOOKP.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function Update() As Boolean Implements IMTALOOKP.Update
        Update = DataFile.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTALOOKP.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' BindRecord receives Table.Record.Clone, the data file then inserts it, and Record is
    ''' reloaded whatever the outcome. Insert calls this with Me.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTALOOKP) As Boolean Implements IMTALOOKP.InsertFromSimilarTable
        DataFile.BindRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.CurrentRecord
    End Function

    ''' <summary>
    ''' Zap delegates to the data file and does not reload Record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTALOOKP.Zap
        Zap = DataFile.Zap()
    End Function

End Class
