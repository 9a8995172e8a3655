''' <summary>
''' Wraps PlayTableFile and exposes one record at a time through Record. Every property reads or
''' writes Record only, so nothing reaches the file until Insert or Update runs.
''' </summary>
Public Class PlayTable
    Implements IParameterTable

    'Constructor
    Sub New()
        Try
            mClass = New PlayTableFile
            ' Taking CurrentRecord right after the table object is built lets the properties work
            ' before Open. The catch only rethrows, so a failure here still reaches the caller.
            Record = mClass.CurrentRecord()
        Catch e As System.Exception
            Throw e
        End Try
    End Sub

    'Members
    Private mClass As PlayTableFile
''' <summary>
''' Every property below reads and writes this record. Open, each Find method and
''' InsertFromSimilarTable replace it with the table's current record, so a reference held across
''' those calls may no longer be the one in use.
''' </summary>
Friend Record As PlayRecord


    'Properties
    Public Property iInstance() As Short Implements IParameterTable.iInstance
        Get
            ' iInstance and iItemNum are the two values SearchByKey0 sends as key 0. Changing them
            ' here does not move the table's position.
            iInstance = Record.iInstance
        End Get
        Set(ByVal value As Short)
            Record.iInstance = value
        End Set
    End Property

    Public Property iItemNum() As Short Implements IParameterTable.iItemNum
        Get
            iItemNum = Record.iItemNum
        End Get
        Set(ByVal value As Short)
            Record.iItemNum = value
        End Set
    End Property

    Public Property sItemCode() As String Implements IParameterTable.sItemCode
        Get
            sItemCode = Record.sItemCode
        End Get
        Set(ByVal value As String)
            Record.sItemCode = value
        End Set
    End Property

    ''' <summary>
    ''' sData and lData1 through lData4 are plain values on Record with no key role in this class.
    ''' </summary>
    Public Property sData() As String Implements IParameterTable.sData
        Get
            sData = Record.sData
        End Get
        Set(ByVal value As String)
            Record.sData = value
        End Set
    End Property

    Public Property lData1() As Integer Implements IParameterTable.lData1
        Get
            lData1 = Record.lData1
        End Get
        Set(ByVal value As Integer)
            Record.lData1 = value
        End Set
    End Property

    Public Property lData2() As Integer Implements IParameterTable.lData2
        Get
            lData2 = Record.lData2
        End Get
        Set(ByVal value As Integer)
            Record.lData2 = value
        End Set
    End Property

    Public Property lData3() As Integer Implements IParameterTable.lData3
        Get
            lData3 = Record.lData3
        End Get
        Set(ByVal value As Integer)
            Record.lData3 = value
        End Set
    End Property

    Public Property lData4() As Integer Implements IParameterTable.lData4
        Get
            lData4 = Record.lData4
        End Get
        Set(ByVal value As Integer)
            Record.lData4 = value
        End Set
    End Property

    'Methods
    Public Function RecordLengthIsValid() As Boolean Implements IParameterTable.RecordLengthIsValid
        ' Compares the table's Length with the position Record.GetPosition reports. For example,
        ' 30 against 30 is True and 30 against 28 is False.
        RecordLengthIsValid = mClass.Length = Record.GetPosition()
    End Function

    Public Function GetLastError() As Integer Implements IParameterTable.GetLastError
        ' Passes through PlayTableFile's own error code; nothing in this class resets it.
        GetLastError = mClass.GetLastError()
    End Function

    Public Function Clone() As IParameterTable Implements IParameterTable.Clone
        ' The copy gets its own new PlayTableFile, which is never opened here. Only the record
        ' fields carry over, not the open file or the current position.
        Dim X As New PlayTable

        X.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = X
    End Function

    Public Function CRC() As Integer Implements IParameterTable.CRC
        ' Returns the record's buffer checksum, which Record.RecordLength computes.
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IParameterTable.TableName
        Get
            TableName = mClass.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IParameterTable.Count
        Get
            ' Count and Length come straight from PlayTableFile. Length is also the value
            ' RecordLengthIsValid compares against.
            Count = mClass.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IParameterTable.Length
        Get
            Length = mClass.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IParameterTable.ReIndex
        ReIndex = mClass.ReIndex
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IParameterTable.Open
        ' Record is reloaded right after OpenTransactional, whatever it returned, so from here the
        ' properties follow the table's current record instead of the one taken in the
        ' constructor.
        Open = mClass.OpenTransactional(DataPath, FileName, OpenMode, TrxID)
        Record = mClass.CurrentRecord()

    End Function

    Public Function Close() As Boolean Implements IParameterTable.Close
        Close = mClass.Close
    End Function

    Public Sub SearchByKey0(ByVal iInstance As Short,ByVal iItemNum As Short) Implements IParameterTable.SearchByKey0
        ' Writes the instance and item numbers into the table as the search key. The Find methods
        ' take only a lock type, so the key they use is set through this method or PopulateKey0.
        mClass.WriteInstanceAndItem(iInstance, iItemNum)
    End Sub

    Public Sub SearchByInstanceItemNum(ByVal iInstance As Short,ByVal iItemNum As Short) Implements IParameterTable.SearchByInstanceItemNum
        ' Identical to SearchByKey0.
        mClass.WriteInstanceAndItem(iInstance, iItemNum)
    End Sub

    Public Sub PopulateKey0() Implements IParameterTable.PopulateKey0
        ' Takes no parameters, so the key comes from whatever the table holds as current, not from
        ' the caller.
        mClass.WriteCurrentInstanceAndItem()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindLessOrEqual
        ' Each Find method stores its result first and then reloads Record even on failure, so
        ' check the returned Boolean before reading the properties.
        FindLessOrEqual = mClass.FindLessOrEqual(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindLessThan
        FindLessThan = mClass.FindLessThan(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindLast
        FindLast = mClass.FindLast(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindPrevious
        FindPrevious = mClass.FindPrevious(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindExact
        FindExact = mClass.FindExact(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindNext
        FindNext = mClass.FindNext(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindFirst
        FindFirst = mClass.FindFirst(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IParameterTable.FindNearest
        FindNearest = mClass.FindNearest(LockType)
        Record = mClass.CurrentRecord()
    End Function

    Public Function Update() As Boolean Implements IParameterTable.Update
        ' Record is neither passed nor reloaded here.
        Update = mClass.Update
    End Function

    Public Function Insert() As Boolean Implements IParameterTable.Insert
        ' Reuses InsertFromSimilarTable with this instance as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As PlayTable) As Boolean Implements IParameterTable.InsertFromSimilarTable
        ' Accepts any PlayTable because it reads the source's Friend Record field. The table gets
        ' a clone of that record, inserts it, and then Record is reloaded. A different source
        ' instance therefore keeps its own Record object.
        mClass.SetRecord(Table.Record.Clone())
        InsertFromSimilarTable = mClass.Insert()
        Record = mClass.CurrentRecord()
    End Function

    Public Function Zap() As Boolean Implements IParameterTable.Zap
        ' Passes straight to PlayTableFile.Zap; Record is not reloaded.
        Zap = mClass.Zap
    End Function

End Class
