''' <summary>
''' Wraps FreeTextTable behind IMTAFFT. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAFFT : Implements IMTAFFT
    ''' <summary>
    ''' Created once in the constructor. Every open, search and write goes through this file object.
    ''' </summary>
    Dim DataFile As FreeTextTable
    Friend Record As FreeTextRecord
    Public Sub New()
        Try
            DataFile = New FreeTextTable
            ' Record is bound to the new file's record at once, so sCode, sDesc and sText can be
            ' set before Open.
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sCode() As String Implements IMTAFFT.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAFFT.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property sText() As String Implements IMTAFFT.sText
        Get
            sText = Record.sText
        End Get
        Set(ByVal Value As String)
            Record.sText = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFFT.RecordLengthIsValid
        ' True only when the file's Length equals Record.GetPosition(). A mismatch is reported,
        ' never corrected.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAFFT.GetLastError
        ' Read this after a Find, Insert or Update returns False to get the file's status code.
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAFFT Implements IMTAFFT.Clone
        Dim cloned As New MTAFFT
        ' Only the record buffer is copied. The clone's own DataFile is new and unopened, so open
        ' it before any Find or write.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAFFT.CRC
        ' The value comes from the record's GetSize, so it follows whatever record Record is bound
        ' to at the time.
        CRC = Record.GetSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAFFT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAFFT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAFFT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFFT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAFFT.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is rebound after opening whether or not the open succeeded, so property reads
        ' after Open come from the file's record.
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IMTAFFT.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAFFT.SearchByKey0
        ' Key 0 is the code, and this is the same call as SearchByCode. Find takes no key, so set
        ' it here before searching.
        DataFile.SetCode(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAFFT.SearchByCode
        DataFile.SetCode(sCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFFT.PopulateKey0
        ' This builds key 0 from the current record rather than from an argument, so set sCode
        ' first.
        DataFile.RefreshCode()
    End Sub
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindExact
        ' Record is rebound whatever the search returns, so check the Boolean before reading
        ' sCode, sDesc or sText. Every Find here does the same.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFFT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements IMTAFFT.Update
        ' The write goes to the file's current record, which is the one Record was bound to by the
        ' last Find, Insert or Open.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFFT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFFT) As Boolean Implements IMTAFFT.InsertFromSimilarTable
        ' Only Table.Record is read, so the source need not be open. Its record passes through
        ' Clone before SetRecord.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Record is rebound even when the insert fails.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAFFT.Zap
        ' Record is left as it was before the call.
        Zap = DataFile.Zap()
    End Function
End Class
