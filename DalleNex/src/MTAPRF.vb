''' <summary>
''' Wraps UserFormPermissionTable behind IMTAPRF. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPRF : Implements IMTAPRF
    Dim DataFile As UserFormPermissionTable
    Friend Record As FormProfileRecord
    ''' <summary>
    ''' Any exception from creating the table or fetching its record is rethrown to the caller, so a
    ''' failed construction yields no wrapper at all.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New UserFormPermissionTable
            ' Binds Record before any Open, so the properties can be set on a fresh wrapper, for
            ' instance to build up a record for Insert.
            Record = DataFile.GetPermissionRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sUserCode() As String Implements IMTAPRF.sUserCode
        Get
            ' Every accessor reads and writes whatever object Record holds at call time, so after
            ' a Find, Open or Insert rebinds it, these properties show that record instead.
            sUserCode = Record.sUserCode
        End Get
        Set(ByVal Value As String)
            Record.sUserCode = Value
        End Set
    End Property
    Public Property sFormName() As String Implements IMTAPRF.sFormName
        Get
            sFormName = Record.sFormName
        End Get
        Set(ByVal Value As String)
            Record.sFormName = Value
        End Set
    End Property
    Public Property sRemember() As String Implements IMTAPRF.sRemember
        Get
            sRemember = Record.sRemember
        End Get
        Set(ByVal Value As String)
            Record.sRemember = Value
        End Set
    End Property
    ''' <summary>
    ''' x is passed straight to the record's control arrays with no range check here; what an
    ''' out-of-range index does is up to FormProfileRecord. The same holds for lControlIndex and
    ''' sControlValue.
    ''' </summary>
    Public Property lControlType(ByVal x As Integer) As Integer Implements IMTAPRF.lControlType
        Get
            lControlType = Record.lControlType(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lControlType(x) = Value
        End Set
    End Property
    Public Property lControlIndex(ByVal x As Integer) As Integer Implements IMTAPRF.lControlIndex
        Get
            lControlIndex = Record.lControlIndex(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lControlIndex(x) = Value
        End Set
    End Property
    Public Property sControlValue(ByVal x As Integer) As String Implements IMTAPRF.sControlValue
        Get
            sControlValue = Record.sControlValue(x)
        End Get
        Set(ByVal Value As String)
            Record.sControlValue(x) = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPRF.RecordLengthIsValid
        ' True only when the table's Length equals Record.GetPosition(); for example Length 120
        ' against GetPosition 118 gives False. Nothing is changed by the check.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPRF.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAPRF Implements IMTAPRF.Clone
        ' The new wrapper builds its own table and record in New; Clone never opens that table, so
        ' the clone carries field values only.
        Dim cloned As New MTAPRF
        ' Fills the clone's record buffer from this one with CopyFrom instead of sharing the
        ' Record object, so each wrapper keeps its own record.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPRF.CRC
        ' Returns Record.GetRecordSize() as is; no value is worked out from the field contents in
        ' this method.
        CRC = Record.GetRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPRF.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPRF.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPRF.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPRF.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPRF.Open
        ' All four arguments are passed through unchanged; when omitted, FileName is empty,
        ' OpenMode is Normal and TrxID is eTrxNone.
        Open = DataFile.OpenWithTrxId(DataPath, FileName, OpenMode, TrxID)
        ' Rebinds Record whatever Open returned, so from here on the properties read and write the
        ' record the opened table holds.
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPRF.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Makes the same call as SearchByUserCodeFormName, user code first, then form name. It only
    ''' hands the values to SetPermissionKey; Record is not rebound.
    ''' </summary>
    Public Sub SearchByKey0(sUserCode As String, sFormName As String) Implements IMTAPRF.SearchByKey0
        DataFile.SetPermissionKey(sUserCode, sFormName)
    End Sub
    Public Sub SearchByUserCodeFormName(sUserCode As String, sFormName As String) Implements IMTAPRF.SearchByUserCodeFormName
        DataFile.SetPermissionKey(sUserCode, sFormName)
    End Sub
    Public Sub PopulateKey0() Implements IMTAPRF.PopulateKey0
        ' Takes no arguments, unlike SearchByKey0; the key is built by RefreshKey on the table
        ' side.
        DataFile.RefreshKey()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindExact
        ' The table's result is returned as is; LockType defaults to btrLock.None.
        FindExact = DataFile.FindExact(LockType)
        ' Record is rebound even when the find fails, so after a False result the properties show
        ' whatever record the table holds then, not a match.
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindNext
        ' Same pattern as FindExact: the result comes from the table, then Record is rebound
        ' regardless of success.
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPRF.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function Update() As Boolean Implements IMTAPRF.Update
        ' Writes through the table without rebinding Record, so Record stays the object bound by
        ' the last Find, Open or Insert.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPRF.Insert
        ' Inserting this wrapper goes through InsertFromSimilarTable(Me), so the table gets a
        ' clone of Record and Record is then replaced by the table's record.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPRF) As Boolean Implements IMTAPRF.InsertFromSimilarTable
        ' The table receives Table.Record.Clone, not the source object itself. Table may be this
        ' wrapper or another MTAPRF.
        DataFile.SetPermissionRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound even when Insert fails. When Table is another wrapper, only this wrapper's
        ' Record changes; the source's Record is left as it was.
        Record = DataFile.GetPermissionRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPRF.Zap
        ' Record is not rebound here, so after Zap the properties still show the values that were
        ' loaded last.
        Zap = DataFile.Zap()
    End Function
End Class
