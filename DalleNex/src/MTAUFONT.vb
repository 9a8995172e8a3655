''' <summary>
''' Wraps FontTable behind IMTAUFONT. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTAUFONT : Implements IMTAUFONT
    ''' <summary>
    ''' Open, Close, the key search and every Find act on this one table object, which the
    ''' constructor creates.
    ''' </summary>
    Dim DataFile As FontTable
    Friend Record As FontRecord
    Public Sub New()
        Try
            DataFile = New FontTable
            ' Gives the field properties a record to act on before Open or any Find is called.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' sUser, sProg, iRepNo, sType and iElement are, in that order, the five parts of the only
    ''' search key offered here.
    ''' </summary>
    Public Property sUser() As String Implements IMTAUFONT.sUser
        Get
            sUser = Record.sUser
        End Get
        Set(ByVal Value As String)
            Record.sUser = Value
        End Set
    End Property
    Public Property sProg() As String Implements IMTAUFONT.sProg
        Get
            sProg = Record.sProg
        End Get
        Set(ByVal Value As String)
            Record.sProg = Value
        End Set
    End Property
    ''' <summary>
    ''' The interface name iRepNo maps to the record's ReportNumber member. Both the getter and the
    ''' setter go through that member.
    ''' </summary>
    Public Property iRepNo() As Short Implements IMTAUFONT.iRepNo
        Get
            iRepNo = Record.ReportNumber
        End Get
        Set(ByVal Value As Short)
            Record.ReportNumber = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAUFONT.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property iElement() As Short Implements IMTAUFONT.iElement
        Get
            iElement = Record.iElement
        End Get
        Set(ByVal Value As Short)
            Record.iElement = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTAUFONT.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sngSize() As Single Implements IMTAUFONT.sngSize
        Get
            sngSize = Record.sngSize
        End Get
        Set(ByVal Value As Single)
            Record.sngSize = Value
        End Set
    End Property
    Public Property lColour() As Integer Implements IMTAUFONT.lColour
        Get
            lColour = Record.lColour
        End Get
        Set(ByVal Value As Integer)
            Record.lColour = Value
        End Set
    End Property
    Public Property iStyle() As Short Implements IMTAUFONT.iStyle
        Get
            iStyle = Record.iStyle
        End Get
        Set(ByVal Value As Short)
            Record.iStyle = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAUFONT.RecordLengthIsValid
        ' True only when the table's Length equals Record.GetPosition(). Any mismatch gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAUFONT.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAUFONT Implements IMTAUFONT.Clone
        ' The new instance gets its own FontTable from the constructor and is not opened here, so
        ' only its record data matches this one.
        Dim cloned As New MTAUFONT
        ' The buffer is copied into the clone's existing record object. cloned.Record is never
        ' pointed at this instance's record.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAUFONT.CRC
        ' Returns RecordLength() unchanged; the field values play no part here.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAUFONT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAUFONT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAUFONT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAUFONT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAUFONT.Open
        ' This file opens through OpenTable. The four arguments, with defaults of empty FileName,
        ' btrOpen.Normal and eTrxNone, are passed as given.
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
        ' Rebound even when Open returns False.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTAUFONT.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Each of the five key parts is passed in the same order as the record fields.
    ''' SearchByUserProgRepNoTypeElement is a second name for this same SetUserReportKey call.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short) Implements IMTAUFONT.SearchByKey0
        DataFile.SetUserReportKey(sUser, sProg, iRepNo, sType, iElement)
    End Sub
    Public Sub SearchByUserProgRepNoTypeElement(ByVal sUser As String, ByVal sProg As String, ByVal iRepNo As Short, ByVal sType As String, ByVal iElement As Short) Implements IMTAUFONT.SearchByUserProgRepNoTypeElement
        DataFile.SetUserReportKey(sUser, sProg, iRepNo, sType, iElement)
    End Sub
    ''' <summary>
    ''' Calls SeekByUserReport without rebinding Record, so the field properties keep pointing at
    ''' the previous record object.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAUFONT.PopulateKey0
        DataFile.SeekByUserReport()
    End Sub
    ''' <summary>
    ''' LockType defaults to btrLock.None and goes straight to the table.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' Record follows the table's current record after every Find, whether the find succeeds or
        ' fails. Check the returned Boolean before reading fields.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAUFONT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTAUFONT.Update
        ' No record is passed. Update depends on Record still being the object last taken from
        ' DataFile.CurrentRecord, which the Find methods, Open and the insert path keep true.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAUFONT.Insert
        ' Inserting from Me reuses the path for copying from another MTAUFONT instance.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAUFONT) As Boolean Implements IMTAUFONT.InsertFromSimilarTable
        ' BindRecord receives Table.Record.Clone rather than the source's own Record reference.
        ' When Table is Me, this instance's Record is then replaced on the line after the insert.
        DataFile.BindRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound after the insert whatever Insert returns.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAUFONT.Zap
        ' Record is not rebound here.
        Zap = DataFile.Zap()
    End Function
End Class
