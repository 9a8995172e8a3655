''' <summary>
''' Keeps rows in a ControlTable table through a ControlRecord2 buffer. Each row carries a table
''' name, an event time, a field name, old and new values, a changed flag and an event type. Unlike
''' the other classes here, each property calls one record method both ways: with no argument to
''' read and with the value to write. Key 0 combines table name, event time and the changed flag,
''' and key 1 is the event time alone. SearchBy and PopulateKey calls go to the table object, and
''' each Find or insert reloads DbLogRecord from the table.
''' </summary>
Public Class MTDBLOG
    
    ''' <summary>
    ''' Created in the constructor and used for every search, find, insert and housekeeping call.
    ''' </summary>
    Private d_MTDBLOG As ControlTable
    ''' <summary>
    ''' Current row, reloaded from the table after every Find and insert.
    ''' </summary>
    Friend DbLogRecord As ControlRecord2
    
    Public Sub New()
        MyBase.New()
        
        Try
            d_MTDBLOG = New ControlTable
            DbLogRecord = d_MTDBLOG.GetRecord()

        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    ''' <summary>
    ''' Code() with no argument reads the slot and Code(value) writes it. Each property below
    ''' follows that pattern with a different slot.
    ''' </summary>
    Public Property sTableName As String
        Get
            Return DbLogRecord.Code()
        End Get
        Set(value As String)
            DbLogRecord.Code(value)
        End Set
    End Property

    ''' <summary>
    ''' The event time is a Double in the Amount slot and appears in both keys: second in key 0, and
    ''' alone in key 1.
    ''' </summary>
    Public Property dtEventDateTime As Double
        Get
            Return DbLogRecord.Amount()
        End Get
        Set(value As Double)
            DbLogRecord.Amount(value)
        End Set
    End Property

    Public Property sFieldName As String
        Get
            Return DbLogRecord.Title()
        End Get
        Set(value As String)
            DbLogRecord.Title(value)
        End Set
    End Property

    ''' <summary>
    ''' The old value goes to Notes and the new value to Remarks. Swapping them in either accessor
    ''' would swap them in rows written afterwards.
    ''' </summary>
    Public Property sOldValue As String
        Get
            Return DbLogRecord.Notes()
        End Get
        Set(value As String)
            DbLogRecord.Notes(value)
        End Set
    End Property

    Public Property sNewValue As String
        Get
            Return DbLogRecord.Remarks()
        End Get
        Set(value As String)
            DbLogRecord.Remarks(value)
        End Set
    End Property

    ''' <summary>
    ''' The changed flag is a string in the Flag slot and the third part of key 0.
    ''' </summary>
    Public Property sValueChangedYN As String
        Get
            Return DbLogRecord.Flag()
        End Get
        Set(value As String)
            DbLogRecord.Flag(value)
        End Set
    End Property

    Public Property sEventType As String
        Get
            Return DbLogRecord.Marker()
        End Get
        Set(value As String)
            DbLogRecord.Marker(value)
        End Set
    End Property


    ''' <summary>
    ''' True when the table's Length equals the record's position, e.g. 256 and 256; 256 against 250
    ''' gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return d_MTDBLOG.Length = DbLogRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer
        Return d_MTDBLOG.GetLastError()
    End Function
    
    ''' <summary>
    ''' The copy gets DbLogRecord.Copy() instead of the record its constructor fetched. Its table
    ''' object is new, and Open has not been called on it.
    ''' </summary>
    Public Function Clone() As MTDBLOG
        Dim MyRecordClone As New MTDBLOG
        
        MyRecordClone.DbLogRecord = DbLogRecord.Copy()
        
        Return MyRecordClone
    End Function
    
    ''' <summary>
    ''' Returns GetRecordSize rather than the GetLength the other classes use; no checksum is
    ''' computed.
    ''' </summary>
    Public Function CRC() As Integer
        Return DbLogRecord.GetRecordSize()
    End Function
    
    Public ReadOnly Property TableName() As String
        Get
            Return d_MTDBLOG.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return d_MTDBLOG.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return d_MTDBLOG.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean
        Return d_MTDBLOG.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                           Optional ByVal FileName As String = "", _
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                           Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean

        ' Opens through OpenTransaction with the arguments unchanged.
        Return d_MTDBLOG.OpenTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function
    
    Public Function Close() As Boolean
        Return d_MTDBLOG.Close()
    End Function
    
    ''' <summary>
    ''' Key 0 takes all three parts in one SetEntry call, e.g. a table name, an event time of
    ''' 45000.5 and a changed flag. SearchByTableNametEventDateTimeValueChangedYN makes the
    ''' identical call.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sTableName As String, _
                            ByVal dtEventDateTime As Double, _
                            ByVal sValueChangedYN As String)
    
        d_MTDBLOG.SetEntry(sTableName, dtEventDateTime, sValueChangedYN)
        
    End Sub
    
    Public Sub SearchByTableNametEventDateTimeValueChangedYN(ByVal sTableName As String, _
                            ByVal dtEventDateTime As Double, _
                            ByVal sValueChangedYN As String)
    
        d_MTDBLOG.SetEntry(sTableName, dtEventDateTime, sValueChangedYN)
        
    End Sub
    
    ''' <summary>
    ''' LoadEntry takes no arguments, so the key comes from the table object's own state.
    ''' </summary>
    Public Sub PopulateKey0()
        d_MTDBLOG.LoadEntry()
    End Sub
    
    ''' <summary>
    ''' Key 1 is the event time alone, and SearchBytEventDateTime makes the same SetAmount call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal dtEventDateTime As Double)
    
        d_MTDBLOG.SetAmount(dtEventDateTime)
        
    End Sub
    
    Public Sub SearchBytEventDateTime(ByVal dtEventDateTime As Double)
    
        d_MTDBLOG.SetAmount(dtEventDateTime)
        
    End Sub
    
    Public Sub PopulateKey1()
        d_MTDBLOG.LoadAmount()
    End Sub
    
    '       get the record that is <= search criteria
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        ' Each Find keeps the table's Boolean and then reloads DbLogRecord even when it is False,
        ' so test the result before reading properties.
        FindLessOrEqual = d_MTDBLOG.FindLessOrEqual(LockType)
        
        DbLogRecord = d_MTDBLOG.GetRecord()
        
    End Function
    
    '       get the record that is < search criteria
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindLessThan = d_MTDBLOG.FindLessThan(LockType)

        DbLogRecord = d_MTDBLOG.GetRecord()

    End Function
    
    '       get the last record within the given index
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindLast = d_MTDBLOG.FindLast(LockType)
        
        DbLogRecord = d_MTDBLOG.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, minus 1
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindPrevious = d_MTDBLOG.FindPrevious(LockType)
        
        DbLogRecord = d_MTDBLOG.GetRecord()
        
    End Function
    
    '       get the record that is = search criteria
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindExact = d_MTDBLOG.FindExact(LockType)
        
        DbLogRecord = d_MTDBLOG.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, plus 1
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindNext = d_MTDBLOG.FindNext(LockType)

        DbLogRecord = d_MTDBLOG.GetRecord()

    End Function
    
    '       get the first record within the given index
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindFirst = d_MTDBLOG.FindFirst(LockType)
        
        DbLogRecord = d_MTDBLOG.GetRecord()
        
    End Function
    
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindNearest = d_MTDBLOG.FindNearest(LockType)
        
        DbLogRecord = d_MTDBLOG.GetRecord()
        
    End Function

    Public Function Update() As Boolean
        Return d_MTDBLOG.Update()
    End Function

    Public Function Insert() As Boolean
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Hands a Copy() of the source row to the table, inserts it, and refreshes DbLogRecord. Insert
    ''' passes Me as the source.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTDBLOG) As Boolean

        d_MTDBLOG.SetRecord(Table.DbLogRecord.Copy())

        InsertFromSimilarTable = d_MTDBLOG.Insert()

        DbLogRecord = d_MTDBLOG.GetRecord()

    End Function

    Public Function Zap() As Boolean
        Return d_MTDBLOG.Zap()
    End Function

End Class
