''' <summary>
''' Wraps BudgetTable behind IMTABUD. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTABUD : Implements IMTABUD
    ''' <summary>
    ''' One table object per wrapper; Clone creates another for its copy rather than sharing this
    ''' one.
    ''' </summary>
    Dim DataFile As BudgetTable
    ''' <summary>
    ''' Replaced after Open, after each Find and after InsertFromSimilarTable, so references to the
    ''' old object held elsewhere stop reflecting this wrapper.
    ''' </summary>
    Friend Record As BudgetRecord
    Public Sub New()
        Try
            ' Record is taken from the new table straight away, so the properties have an object
            ' to read and write before Open. Any exception in either step is rethrown unchanged in
            ' kind.
            DataFile = New BudgetTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Like every field property here, it is a plain pass-through to the bound Record with no
    ''' trimming, padding or validation at this level.
    ''' </summary>
    Public Property sType() As String Implements IMTABUD.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTABUD.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sProdCode() As String Implements IMTABUD.sProdCode
        Get
            sProdCode = Record.sProdCode
        End Get
        Set(ByVal Value As String)
            Record.sProdCode = Value
        End Set
    End Property
    ''' <summary>
    ''' The only numeric field in this record; Integer values pass through as given.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTABUD.lNLAcct
        Get
            lNLAcct = Record.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTABUD.sNLDept
        Get
            sNLDept = Record.sNLDept
        End Get
        Set(ByVal Value As String)
            Record.sNLDept = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTABUD.RecordLengthIsValid
        ' Compares the table's Length with the position the bound record reports. For example, 64
        ' and 64 give True, while 64 and 60 give False. No exception is raised on a mismatch.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTABUD.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTABUD Implements IMTABUD.Clone
        ' A new wrapper brings its own table and record, and then only _recordBuffer2's contents
        ' are copied across. The two wrappers share no record object afterwards.
        Dim cloned As New MTABUD
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTABUD.CRC
        ' Uses GetRecordLength on the currently bound record, so the value follows whichever
        ' record Record points at.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTABUD.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTABUD.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTABUD.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTABUD.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTABUD.Open
        ' Record is rebound after opening, so the properties refer to whatever record the table
        ' holds once open. The result is captured first and returned even if it is False.
        Open = DataFile.OpenInTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTABUD.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sType As String, ByVal sCode As String) Implements IMTABUD.SearchByKey0
        ' Same call as SearchByTypeCode; these names are aliases over GetByTypeCode and should
        ' stay in step.
        DataFile.GetByTypeCode(sType, sCode)
    End Sub
    Public Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String) Implements IMTABUD.SearchByTypeCode
        DataFile.GetByTypeCode(sType, sCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTABUD.PopulateKey0
        ' No arguments: the lookup relies on what the table already holds as current, not on
        ' values passed here.
        DataFile.GetByCurrentCode()
    End Sub
    Public Sub SearchByKey1(ByVal sType As String, ByVal sProdCode As String) Implements IMTABUD.SearchByKey1
        ' Alias of SearchByTypeProdCode; both hand the same type and product code to
        ' GetByTypeProduct.
        DataFile.GetByTypeProduct(sType, sProdCode)
    End Sub
    Public Sub SearchByTypeProdCode(ByVal sType As String, ByVal sProdCode As String) Implements IMTABUD.SearchByTypeProdCode
        DataFile.GetByTypeProduct(sType, sProdCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTABUD.PopulateKey1
        DataFile.GetByCurrentProduct()
    End Sub
    Public Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTABUD.SearchByKey2
        ' Alias of SearchByNLAcctNLDept. None of the search subs return a status or rebind Record.
        DataFile.GetByNlAccount(lNLAcct, sNLDept)
    End Sub
    Public Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements IMTABUD.SearchByNLAcctNLDept
        DataFile.GetByNlAccount(lNLAcct, sNLDept)
    End Sub
    Public Sub PopulateKey2() Implements IMTABUD.PopulateKey2
        DataFile.GetByCurrentNlAccount()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindExact
        ' The status is stored before the rebind, and Record is rebound even after a failed find.
        ' The same order is used by every Find method in this class.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABUD.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTABUD.Update
        ' Acts on the table's current record as it stands; Record is left bound to the same
        ' object.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTABUD.Insert
        ' Uses the same path as inserting from another instance, with Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTABUD) As Boolean Implements IMTABUD.InsertFromSimilarTable
        ' Cloning first means the table receives its own copy, not the source's Record. The
        ' current record must be set before Insert runs, since Insert takes no argument. A Nothing
        ' Table raises an exception before any insert.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' From here the properties read the table's current record rather than the source
        ' instance's record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTABUD.Zap
        ' Passes straight to the table with no check or prompt at this level.
        Zap = DataFile.Zap()
    End Function
End Class
