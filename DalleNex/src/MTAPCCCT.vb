''' <summary>
''' Wraps CostCentreTable behind IMTAPCCCT. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPCCCT : Implements IMTAPCCCT
    ''' <summary>
    ''' DataFile owns the cost-centre table; Record is rebound to its CurrentRecord whenever the
    ''' table may have changed it.
    ''' </summary>
    Dim DataFile As CostCentreTable
    Friend Record As CostCentreRecord
    ''' <summary>
    ''' Binds Record at construction so that lUniqueID and sDescription can be set before Open.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New CostCentreTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Both properties act on the record in memory only; Update or Insert writes them to the file.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAPCCCT.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPCCCT.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals Record.GetPosition().
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCCCT.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCCCT.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' Copies only the buffer into a fresh instance with its own table. The two instances then
    ''' change independently, and the copy is not opened here.
    ''' </summary>
    Public Function Clone() As IMTAPCCCT Implements IMTAPCCCT.Clone
        Dim cloned As New MTAPCCCT
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the record length, not a computed checksum.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCCCT.CRC
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCCCT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCCCT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCCCT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCCCT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Rebinding after OpenTransactional keeps the properties on the opened file's record.
    ''' </summary>
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCCCT.Open
        Open = DataFile.OpenTransactional(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPCCCT.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID write the same value with WriteUniqueId; this table has a
    ''' single key. Call one of them before a Find.
    ''' </summary>
    Public Sub SearchByKey0(lUniqueID As Integer) Implements IMTAPCCCT.SearchByKey0
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPCCCT.SearchByUniqueID
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    ''' <summary>
    ''' Takes the key from the loaded record's lUniqueID, so set that property first and then call
    ''' FindExact.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPCCCT.PopulateKey0
        DataFile.WriteCurrentUniqueId()
    End Sub
    ''' <summary>
    ''' Each Find returns the table's result and rebinds Record even on failure, so test the Boolean
    ''' before trusting the properties.
    ''' </summary>
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCCCT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Writes the table's current record as edited through the properties; Record is not rebound.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPCCCT.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Inserts a clone of this instance's own record, using the path below.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPCCCT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The clone keeps the source record separate from this file. The rebinding afterwards makes
    ''' this instance show the row just inserted, while the source instance stays unchanged.
    ''' </summary>
    Public Function InsertFromSimilarTable(Table As MTAPCCCT) As Boolean Implements IMTAPCCCT.InsertFromSimilarTable
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes straight to the table's Zap, with no rebinding of Record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPCCCT.Zap
        Zap = DataFile.Zap()
    End Function
End Class
