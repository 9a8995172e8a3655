''' <summary>
''' Wraps a PrintTable so callers work with one print record at a time through the IMTWPRINT
''' interface. Each property reads or writes a field of Record, the record taken from the table's
''' CurrentRecord. Every Find method and each insert reloads Record after the table call, so the
''' properties show the row just reached. The Find methods take only a lock type, so the key values
''' are set first through SearchByKey0, SearchByInstancePageNumItemNum or PopulateKey0. Open, Close,
''' Update, Zap, ReIndex and the read-only counts pass straight to the PrintTable.
''' </summary>
Public Class MTWPRINT
    Implements IMTWPRINT

    'Constructor
    Sub New()
        Try
            ' Loading the current record here gives the properties something to read and write
            ' before Open is ever called.
            mClass = New PrintTable
            Record = mClass.CurrentRecord()
        Catch e As System.Exception
            Throw e
        End Try
    End Sub

    'Members
    Private mClass As PrintTable
''' <summary>
''' Friend so that Clone and InsertFromSimilarTable can reach the record of another MTWPRINT
''' instance. It is replaced, not edited, by each Find and insert, so a reference kept across those
''' calls may no longer be the one the properties use.
''' </summary>
Friend Record As PrintRecord


    'Properties
    Public Property iInstance() As Short Implements IMTWPRINT.iInstance
        Get
            ' iInstance, iPageNum and iItemNum are the three values SearchByKey0 takes as key 0.
            ' Setting them here changes only Record and does not move the table's position.
            iInstance = Record.iInstance
        End Get
        Set(ByVal value As Short)
            Record.iInstance = value
        End Set
    End Property

    Public Property iPageNum() As Short Implements IMTWPRINT.iPageNum
        Get
            iPageNum = Record.iPageNum
        End Get
        Set(ByVal value As Short)
            Record.iPageNum = value
        End Set
    End Property

    Public Property iItemNum() As Short Implements IMTWPRINT.iItemNum
        Get
            iItemNum = Record.iItemNum
        End Get
        Set(ByVal value As Short)
            Record.iItemNum = value
        End Set
    End Property

    Public Property sItemCode() As String Implements IMTWPRINT.sItemCode
        Get
            sItemCode = Record.sItemCode
        End Get
        Set(ByVal value As String)
            Record.sItemCode = value
        End Set
    End Property

    Public Property sText() As String Implements IMTWPRINT.sText
        Get
            sText = Record.sText
        End Get
        Set(ByVal value As String)
            Record.sText = value
        End Set
    End Property

    Public Property lData() As Integer Implements IMTWPRINT.lData
        Get
            lData = Record.lData
        End Get
        Set(ByVal value As Integer)
            Record.lData = value
        End Set
    End Property

    'Methods
    Public Function RecordLengthIsValid() As Boolean Implements IMTWPRINT.RecordLengthIsValid
        ' True only when the table's Length equals the position Record.GetPosition reports. For
        ' example, 40 against 40 gives True and 40 against 38 gives False.
        RecordLengthIsValid = mClass.Length = Record.GetPosition()
    End Function

    Public Function GetLastError() As Integer Implements IMTWPRINT.GetLastError
        GetLastError = mClass.GetLastError()
    End Function

    Public Function Clone() As IMTWPRINT Implements IMTWPRINT.Clone
        ' X is built by the constructor, so it gets a fresh PrintTable of its own that is not
        ' opened here. Only the record buffer contents are carried into it.
        Dim X As New MTWPRINT

        X.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = X
    End Function

    Public Function CRC() As Integer Implements IMTWPRINT.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTWPRINT.TableName
        Get
            TableName = mClass.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTWPRINT.Count
        Get
            Count = mClass.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTWPRINT.Length
        Get
            Length = mClass.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTWPRINT.ReIndex
        ReIndex = mClass.ReIndex
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTWPRINT.Open
        ' Record is not reloaded after the open, so it keeps what the constructor or the last Find
        ' or insert left until the next such call.
        Return mClass.OpenTransactional(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTWPRINT.Close
        Close = mClass.Close
    End Function

    Public Sub SearchByKey0(ByVal iInstance As Short,ByVal iPageNum As Short,ByVal iItemNum As Short) Implements IMTWPRINT.SearchByKey0
        ' Hands the three key values to the table. Nothing is read, and Record is unchanged until
        ' a Find runs.
        mClass.WriteInstancePageItem(iInstance, iPageNum, iItemNum)
    End Sub

    Public Sub SearchByInstancePageNumItemNum(ByVal iInstance As Short,ByVal iPageNum As Short,ByVal iItemNum As Short) Implements IMTWPRINT.SearchByInstancePageNumItemNum
        ' Makes the same call as SearchByKey0, under the descriptive name for the same key.
        mClass.WriteInstancePageItem(iInstance, iPageNum, iItemNum)
    End Sub

    Public Sub PopulateKey0() Implements IMTWPRINT.PopulateKey0
        ' Takes no arguments, so the key values come from the table's own state rather than from
        ' the caller.
        mClass.WriteCurrentInstancePageItem()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindLessOrEqual
        ' The result is stored before Record is reloaded. The reload also runs when the find
        ' fails, so check the returned Boolean before trusting the properties. Every Find method
        ' below follows this order.
        FindLessOrEqual = mClass.FindLessOrEqual(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindLessThan
        FindLessThan = mClass.FindLessThan(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindLast
        FindLast = mClass.FindLast(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindPrevious
        FindPrevious = mClass.FindPrevious(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindExact
        FindExact = mClass.FindExact(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindNext
        FindNext = mClass.FindNext(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindFirst
        FindFirst = mClass.FindFirst(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTWPRINT.FindNearest
        FindNearest = mClass.FindNearest(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function Update() As Boolean Implements IMTWPRINT.Update
        ' Record is neither passed nor reloaded here; only the table's own state is handed on.
        Update = mClass.Update
    End Function

    Public Function Insert() As Boolean Implements IMTWPRINT.Insert
        ' Passes this instance as the source, so one clone-then-insert path serves both kinds of
        ' insert.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTWPRINT) As Boolean Implements IMTWPRINT.InsertFromSimilarTable
        ' The table is given the source's record through Clone rather than the source's Record
        ' object itself. After the insert, Record is reloaded from the table.
        mClass.SetRecord(Table.Record.Clone())
        InsertFromSimilarTable = mClass.Insert()
        Record = mClass.CurrentRecord()
    End Function

    Public Function Zap() As Boolean Implements IMTWPRINT.Zap
        ' Passes straight to PrintTable.Zap; Record is left as it was.
        Zap = mClass.Zap
    End Function

End Class
