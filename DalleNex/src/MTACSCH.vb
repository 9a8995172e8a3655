''' <summary>
''' Wraps SchemeTable behind IMTACSCH. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTACSCH : Implements IMTACSCH
    ''' <summary>
    ''' The scheme table object behind this wrapper. It is created in New and never replaced, so
    ''' every call goes to this one instance.
    ''' </summary>
    Dim DataFile As SchemeTable
    ''' <summary>
    ''' The properties read and write through this reference to DataFile.CurrentRecord. It is
    ''' rebound after Open, each Find and InsertFromSimilarTable.
    ''' </summary>
    Friend Record As SchemeRecord
    Public Sub New()
        Try
            DataFile = New SchemeTable
            ' Bound before any Open, so Clone can copy data into a new instance whose table has
            ' not been opened.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property lSchemeID() As Integer Implements IMTACSCH.lSchemeID
        Get
            lSchemeID = Record.lSchemeID
        End Get
        Set(ByVal Value As Integer)
            ' Setters change the in-memory record only. Update or Insert must follow to store the
            ' change.
            Record.lSchemeID = Value
        End Set
    End Property
    Public Property sSchemeName() As String Implements IMTACSCH.sSchemeName
        Get
            sSchemeName = Record.sSchemeName
        End Get
        Set(ByVal Value As String)
            Record.sSchemeName = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed by two integers, x and y, that are passed straight to Record.lEvenColour. This
    ''' property checks neither index.
    ''' </summary>
    Public Property lEvenColour(ByVal x As Integer, ByVal y As Integer) As Integer Implements IMTACSCH.lEvenColour
        Get
            lEvenColour = Record.lEvenColour(x, y)
        End Get
        Set(ByVal Value As Integer)
            Record.lEvenColour(x, y) = Value
        End Set
    End Property
    Public Property sSystemScheme() As String Implements IMTACSCH.sSystemScheme
        Get
            sSystemScheme = Record.sSystemScheme
        End Get
        Set(ByVal Value As String)
            Record.sSystemScheme = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTACSCH.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACSCH.RecordLengthIsValid
        ' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 80
        ' against 80 gives True.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTACSCH.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTACSCH Implements IMTACSCH.Clone
        ' The clone builds its own SchemeTable, which is not opened, so it holds no reference to
        ' this instance's table.
        Dim cloned As New MTACSCH
        ' Carries over the contents of _recordBuffer2 only.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTACSCH.CRC
        ' Here the value comes from Record.RecordLength(), while the other wrappers call
        ' GetRecordLength() on their records.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACSCH.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACSCH.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACSCH.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACSCH.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTACSCH.Open
        ' Opens through OpenTransactional, passing on the optional FileName, OpenMode and TrxID,
        ' which default to "", Normal and eTrxNone.
        Open = DataFile.OpenTransactional(DataPath, FileName, OpenMode, TrxID)
        ' Rebinds Record so the properties reach the record the opened table holds.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTACSCH.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 is the scheme ID. SearchByKey0 and SearchBySchemeID both call WriteSchemeIdField, so
    ''' they are interchangeable. The value is written to the table for the next Find, since the
    ''' Find methods take no key argument.
    ''' </summary>
    Public Sub SearchByKey0(lSchemeID As Integer) Implements IMTACSCH.SearchByKey0
        DataFile.WriteSchemeIdField(lSchemeID)
    End Sub
    Public Sub SearchBySchemeID(lSchemeID As Integer) Implements IMTACSCH.SearchBySchemeID
        DataFile.WriteSchemeIdField(lSchemeID)
    End Sub
    ''' <summary>
    ''' Writes key 0 from the lSchemeID already in the current record. Set lSchemeID, call this,
    ''' then call a Find method.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTACSCH.PopulateKey0
        DataFile.WriteCurrentSchemeId()
    End Sub
    ''' <summary>
    ''' Key 1 is the scheme name. This does the same as SearchBySchemeName.
    ''' </summary>
    Public Sub SearchByKey1(sSchemeName As String) Implements IMTACSCH.SearchByKey1
        DataFile.WriteSchemeName(sSchemeName)
    End Sub
    Public Sub SearchBySchemeName(sSchemeName As String) Implements IMTACSCH.SearchBySchemeName
        DataFile.WriteSchemeName(sSchemeName)
    End Sub
    ''' <summary>
    ''' Writes key 1 from the record's current sSchemeName.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTACSCH.PopulateKey1
        DataFile.WriteCurrentSchemeName()
    End Sub
    ''' <summary>
    ''' LockType defaults to btrLock.None. Record is rebound whatever the result, so after a False
    ''' result the properties show the table's current record.
    ''' </summary>
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Returns the table's result unchanged and rebinds Record afterwards, like every Find method
    ''' in this class.
    ''' </summary>
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACSCH.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTACSCH.Update
        ' Record is not rebound. The table writes its current record, which is the same object the
        ' setters changed.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACSCH.Insert
        ' Reuses InsertFromSimilarTable with Me as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTACSCH) As Boolean Implements IMTACSCH.InsertFromSimilarTable
        ' Uses another instance's Record, which is why Record is Friend. The table receives
        ' Table.Record.Clone rather than the source record itself.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds Record so later edits reach the table's current record, not the object it held
        ' before SetRecord.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTACSCH.Zap
        ' Zap does not rebind Record.
        Zap = DataFile.Zap()
    End Function
End Class
