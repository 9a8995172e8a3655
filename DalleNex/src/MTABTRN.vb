''' <summary>
''' Wraps BankTransactionTable behind IMTABTRN. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTABTRN : Implements IMTABTRN
    ''' <summary>
    ''' Private to each instance; every other member forwards to this table object, and Clone gives
    ''' its copy a separate one.
    ''' </summary>
    Dim DataFile As BankTransactionTable
    ''' <summary>
    ''' The property getters and setters read and write this object directly, so whichever object it
    ''' points at decides where a change lands.
    ''' </summary>
    Friend Record As BankTransactionRecord
    Public Sub New()
        Try
            ' The table is created before Record is taken, because Record comes from the table. An
            ' exception from either step is rethrown to the caller, so no half-built wrapper is
            ' returned.
            DataFile = New BankTransactionTable
            Record = DataFile.CurrentTransactionRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each field property forwards straight to the same-named field of the bound Record, with no
    ''' conversion or range check. A value set here lives only in that record object until Update or
    ''' Insert passes it to the table.
    ''' </summary>
    Public Property iBankAcctNo() As Short Implements IMTABTRN.iBankAcctNo
        Get
            iBankAcctNo = Record.iBankAcctNo
        End Get
        Set(ByVal Value As Short)
            Record.iBankAcctNo = Value
        End Set
    End Property
    Public Property iBatchLine() As Short Implements IMTABTRN.iBatchLine
        Get
            iBatchLine = Record.iBatchLine
        End Get
        Set(ByVal Value As Short)
            Record.iBatchLine = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTABTRN.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property dStmtDate() As Integer Implements IMTABTRN.dStmtDate
        Get
            dStmtDate = Record.dStmtDate
        End Get
        Set(ByVal Value As Integer)
            Record.dStmtDate = Value
        End Set
    End Property
    Public Property lBankID() As Integer Implements IMTABTRN.lBankID
        Get
            lBankID = Record.lBankID
        End Get
        Set(ByVal Value As Integer)
            Record.lBankID = Value
        End Set
    End Property
    Public Property iSequence() As Short Implements IMTABTRN.iSequence
        Get
            iSequence = Record.iSequence
        End Get
        Set(ByVal Value As Short)
            Record.iSequence = Value
        End Set
    End Property
    ''' <summary>
    ''' Forwarded like the other fields, so Clone and Insert carry its content across with the rest
    ''' of the record.
    ''' </summary>
    Public Property sUnused() As String Implements IMTABTRN.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTABTRN.RecordLengthIsValid
        ' True only when the position the record reports equals the table's Length. For example,
        ' Length 96 with GetPosition 96 gives True, while GetPosition 94 gives False. A mismatch
        ' comes back as False and is not thrown.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTABTRN.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTABTRN Implements IMTABTRN.Clone
        ' The copy gets its own new table object and record, and only the bytes of _recordBuffer2
        ' are copied in. Later edits to either record therefore do not reach the other. This
        ' method does not call Open on the copy's table.
        Dim cloned As New MTABTRN
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTABTRN.CRC
        ' Returns what GetLength reports for the record currently bound; nothing else is read or
        ' combined.
        CRC = Record.GetLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTABTRN.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTABTRN.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTABTRN.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTABTRN.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean Implements IMTABTRN.Open
        ' All arguments, defaults included, pass through unchanged. Record is not rebound here, so
        ' it stays the object taken in the constructor or by the last Find or Insert.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTABTRN.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short) Implements IMTABTRN.SearchByKey0
        ' Makes the same call as SearchByBankAcctNoStmtDateSequence, so the two interface names
        ' act as aliases and a change to one belongs in the other. It returns no status and does
        ' not rebind Record.
        DataFile.FindByAccountDateSequence(iBankAcctNo, dStmtDate, iSequence)
    End Sub
    Public Sub SearchByBankAcctNoStmtDateSequence(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short) Implements IMTABTRN.SearchByBankAcctNoStmtDateSequence
        DataFile.FindByAccountDateSequence(iBankAcctNo, dStmtDate, iSequence)
    End Sub
    Public Sub PopulateKey0() Implements IMTABTRN.PopulateKey0
        ' Takes no arguments, so any key it seeks with comes from the table's own current state
        ' rather than from this call.
        DataFile.SeekCurrentAccountDateSequence()
    End Sub
    Public Sub SearchByKey1(ByVal iBankAcctNo As Short, ByVal lBankID As Integer) Implements IMTABTRN.SearchByKey1
        ' Alias of SearchByBankAcctNoBankID; both forward to FindByAccountAndBankId with the same
        ' two values.
        DataFile.FindByAccountAndBankId(iBankAcctNo, lBankID)
    End Sub
    Public Sub SearchByBankAcctNoBankID(ByVal iBankAcctNo As Short, ByVal lBankID As Integer) Implements IMTABTRN.SearchByBankAcctNoBankID
        DataFile.FindByAccountAndBankId(iBankAcctNo, lBankID)
    End Sub
    Public Sub PopulateKey1() Implements IMTABTRN.PopulateKey1
        DataFile.SeekCurrentAccountAndBankId()
    End Sub
    Public Sub SearchByKey2(ByVal lBatch As Integer) Implements IMTABTRN.SearchByKey2
        ' Alias of SearchByBatch; neither returns a status or touches Record.
        DataFile.FindByBatch(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTABTRN.SearchByBatch
        DataFile.FindByBatch(lBatch)
    End Sub
    Public Sub PopulateKey2() Implements IMTABTRN.PopulateKey2
        DataFile.SeekCurrentBatch()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindExact
        ' The result is captured before Record is rebound, and the rebind runs whether or not the
        ' find succeeded. After a False result the properties show whatever record the table then
        ' holds. Every Find below follows the same two steps.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTABTRN.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function Update() As Boolean Implements IMTABTRN.Update
        ' Writes whatever the table holds as current; takes no record argument and does not rebind
        ' Record.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTABTRN.Insert
        ' Routed through InsertFromSimilarTable with this instance as the source, so even a
        ' self-insert stores a clone rather than Record itself.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTABTRN) As Boolean Implements IMTABTRN.InsertFromSimilarTable
        ' The source record is cloned before the table gets it, so the inserted record and
        ' Table.Record are separate objects. A Nothing Table fails here, before anything is
        ' inserted. SetCurrentRecord has to run before Insert because Insert takes no record
        ' argument.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After this rebind the properties point at the table's current record, not at the
        ' source's Record. Later edits made through the source instance no longer show up here.
        Record = DataFile.CurrentTransactionRecord
    End Function
    Public Function Zap() As Boolean Implements IMTABTRN.Zap
        Zap = DataFile.Zap()
    End Function
End Class
