''' <summary>
''' Wraps ProfileTable behind IMTAPROF. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAPROF : Implements IMTAPROF
    ''' <summary>
    ''' Every key write, Find and write operation goes to this table, and Record is rebound to its
    ''' CurrentRecord after the constructor, Open, Find and Insert.
    ''' </summary>
    Dim DataFile As ProfileTable
    ''' <summary>
    ''' All properties read and write this object directly, so edits stay in memory until Update or
    ''' Insert is called.
    ''' </summary>
    Friend Record As ProfileRecord
    ''' <summary>
    ''' Creates a table that has not been opened and binds Record, so fields can be filled in before
    ''' Open. Any construction failure propagates to the caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New ProfileTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Scalar properties pass straight through to ProfileRecord with no checks or conversion here.
    ''' </summary>
    Public Property sUser() As String Implements IMTAPROF.sUser
        Get
            sUser = Record.sUser
        End Get
        Set(ByVal Value As String)
            Record.sUser = Value
        End Set
    End Property
    Public Property sProg() As String Implements IMTAPROF.sProg
        Get
            sProg = Record.sProg
        End Get
        Set(ByVal Value As String)
            Record.sProg = Value
        End Set
    End Property
    Public Property iTop() As Integer Implements IMTAPROF.iTop
        Get
            iTop = Record.iTop
        End Get
        Set(ByVal Value As Integer)
            Record.iTop = Value
        End Set
    End Property
    Public Property iLeft() As Integer Implements IMTAPROF.iLeft
        Get
            iLeft = Record.iLeft
        End Get
        Set(ByVal Value As Integer)
            Record.iLeft = Value
        End Set
    End Property
    Public Property iWidth() As Short Implements IMTAPROF.iWidth
        Get
            iWidth = Record.iWidth
        End Get
        Set(ByVal Value As Short)
            Record.iWidth = Value
        End Set
    End Property
    Public Property iHeight() As Short Implements IMTAPROF.iHeight
        Get
            iHeight = Record.iHeight
        End Get
        Set(ByVal Value As Short)
            Record.iHeight = Value
        End Set
    End Property
    Public Property iWindowState() As Short Implements IMTAPROF.iWindowState
        Get
            iWindowState = Record.iWindowState
        End Get
        Set(ByVal Value As Short)
            Record.iWindowState = Value
        End Set
    End Property
    Public Property sParmset() As String Implements IMTAPROF.sParmset
        Get
            sParmset = Record.sParmset
        End Get
        Set(ByVal Value As String)
            Record.sParmset = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPROF.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' Both indexed parameter lists pass x unchanged; the valid range is whatever ProfileRecord
    ''' allows.
    ''' </summary>
    Public Property lLngParm(ByVal x As Integer) As Integer Implements IMTAPROF.lLngParm
        Get
            lLngParm = Record.lLngParm(x)
        End Get
        Set(ByVal Value As Integer)
            Record.lLngParm(x) = Value
        End Set
    End Property
    Public Property sStrParm(ByVal x As Integer) As String Implements IMTAPROF.sStrParm
        Get
            sStrParm = Record.sStrParm(x)
        End Get
        Set(ByVal Value As String)
            Record.sStrParm(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 300 against
    ''' 300 is True, and 300 against 298 is False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPROF.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPROF.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone gets its own unopened ProfileTable. Only the buffer contents move, by CopyFrom,
    ''' into the Record its constructor bound.
    ''' </summary>
    Public Function Clone() As IMTAPROF Implements IMTAPROF.Clone
        Dim cloned As New MTAPROF
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the record length reported by Record; no checksum is computed here.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPROF.CRC
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPROF.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPROF.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPROF.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPROF.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Forwards the arguments unchanged to OpenWithTransaction, then rebinds Record even if the
    ''' open failed.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPROF.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPROF.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' This table has a single key, user plus program. SearchByKey0 and SearchByUserProg are
    ''' interchangeable, and neither moves in the file nor rebinds Record.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String) Implements IMTAPROF.SearchByKey0
        DataFile.WriteUserAndProgram(sUser, sProg)
    End Sub
    Public Sub SearchByUserProg(ByVal sUser As String, ByVal sProg As String) Implements IMTAPROF.SearchByUserProg
        DataFile.WriteUserAndProgram(sUser, sProg)
    End Sub
    ''' <summary>
    ''' Builds the same user-and-program key from the values already in the record rather than from
    ''' arguments.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPROF.PopulateKey0
        DataFile.WriteUserAndProgramFromRecord()
    End Sub
    ''' <summary>
    ''' The table's result is kept before Record is rebound. After a False return, the properties
    ''' show whatever record the table now holds.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROF.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes no record and does not rebind Record, so it writes whatever the table holds as its
    ''' current record.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPROF.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPROF.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Takes the concrete MTAPROF type because Record is Friend. SetRecord must come before the
    ''' argument-less Insert so that Table's values are the ones written, and Record is rebound
    ''' afterwards whatever the result.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPROF) As Boolean Implements IMTAPROF.InsertFromSimilarTable
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPROF.Zap
        Zap = DataFile.Zap()
    End Function
End Class
