''' <summary>
''' Exposes three fields of a ControlTable3 table, a numeric id, a code string and a description,
''' through a CodeRecord buffer that the properties access with getter and setter methods. SearchBy
''' and PopulateKey calls pass key values to the table object. Each Find or insert then replaces
''' StatusRecord with the table's record. Open, Close, Count, Length, ReIndex, Update and Zap
''' forward to the table object unchanged.
''' </summary>
Public Class MTCSTAT
    
    ''' <summary>
    ''' Table object created in the constructor and used by every search, find and housekeeping
    ''' call.
    ''' </summary>
    Private d_MTCSTAT As ControlTable3
    ''' <summary>
    ''' Current record. It is reloaded from the table after each Find and insert, and replaced
    ''' outright on the copy made by Clone.
    ''' </summary>
    Friend StatusRecord As CodeRecord
    
    Public Sub New()
        MyBase.New()
        
        Try
            d_MTCSTAT = New ControlTable3
            StatusRecord = d_MTCSTAT.GetRecord()

        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    ''' <summary>
    ''' Reads and writes the record's RecordId slot, which holds the value key 0 searches on.
    ''' </summary>
    Public Property lStatusID As Integer
        Get
            Return StatusRecord.GetRecordId()
        End Get
        Set(value As Integer)
            StatusRecord.SetRecordId(value)
        End Set
    End Property

    ''' <summary>
    ''' Stored in the record's Code slot and searched by key 1.
    ''' </summary>
    Public Property sStatus As String
        Get
            Return StatusRecord.GetCode()
        End Get
        Set(value As String)
            StatusRecord.SetCode(value)
        End Set
    End Property

    Public Property sDescription As String
        Get
            Return StatusRecord.GetDescription()
        End Get
        Set(value As String)
            StatusRecord.SetDescription(value)
        End Set
    End Property


    ''' <summary>
    ''' True only when the table's Length matches the record's position, e.g. 96 and 96; 96 against
    ''' 90 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return d_MTCSTAT.Length = StatusRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer
        Return d_MTCSTAT.GetLastError()
    End Function
    
    ''' <summary>
    ''' Unlike MTCSLOG.Clone, this swaps the copy's record for StatusRecord.Clone() instead of
    ''' copying into the buffer the copy's constructor fetched. The copy's table object has not been
    ''' opened.
    ''' </summary>
    Public Function Clone() As MTCSTAT
        Dim MyRecordClone As New MTCSTAT
        
        MyRecordClone.StatusRecord = StatusRecord.Clone()
        
        Return MyRecordClone
    End Function
    
    ''' <summary>
    ''' Returns the record's length from GetLength; nothing is computed.
    ''' </summary>
    Public Function CRC() As Integer
        Return StatusRecord.GetLength()
    End Function
    
    Public ReadOnly Property TableName() As String
        Get
            Return d_MTCSTAT.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return d_MTCSTAT.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return d_MTCSTAT.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean
        Return d_MTCSTAT.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                           Optional ByVal FileName As String = "", _
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                           Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean

        ' Uses OpenWithTransaction and passes the optional arguments through as given.
        Return d_MTCSTAT.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function
    
    Public Function Close() As Boolean
        Return d_MTCSTAT.Close()
    End Function
    
    ''' <summary>
    ''' Key 0 is the status id alone, and SearchByStatusID makes the identical call. Only the table
    ''' object is touched.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lStatusID As Integer)
    
        d_MTCSTAT.SetNumber(lStatusID)
        
    End Sub
    
    Public Sub SearchByStatusID(ByVal lStatusID As Integer)
    
        d_MTCSTAT.SetNumber(lStatusID)
        
    End Sub
    
    ''' <summary>
    ''' Takes no arguments, so the key value comes from the table object's own state.
    ''' </summary>
    Public Sub PopulateKey0()
        d_MTCSTAT.WriteNumber()
    End Sub
    
    Public Sub SearchByKey1(ByVal sStatus As String)
    
        d_MTCSTAT.SetText(sStatus)
        
    End Sub
    
    Public Sub SearchByStatus(ByVal sStatus As String)
    
        d_MTCSTAT.SetText(sStatus)
        
    End Sub
    
    Public Sub PopulateKey1()
        d_MTCSTAT.WriteText()
    End Sub
    
    '       get the record that is <= search criteria
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        ' Keeps the Boolean, then reloads StatusRecord even on failure. Each Find below does the
        ' same, so test the result before reading properties.
        FindLessOrEqual = d_MTCSTAT.FindLessOrEqual(LockType)
        
        StatusRecord = d_MTCSTAT.GetRecord()
        
    End Function
    
    '       get the record that is < search criteria
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindLessThan = d_MTCSTAT.FindLessThan(LockType)

        StatusRecord = d_MTCSTAT.GetRecord()

    End Function
    
    '       get the last record within the given index
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindLast = d_MTCSTAT.FindLast(LockType)
        
        StatusRecord = d_MTCSTAT.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, minus 1
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindPrevious = d_MTCSTAT.FindPrevious(LockType)
        
        StatusRecord = d_MTCSTAT.GetRecord()
        
    End Function
    
    '       get the record that is = search criteria
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindExact = d_MTCSTAT.FindExact(LockType)
        
        StatusRecord = d_MTCSTAT.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, plus 1
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindNext = d_MTCSTAT.FindNext(LockType)

        StatusRecord = d_MTCSTAT.GetRecord()

    End Function
    
    '       get the first record within the given index
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindFirst = d_MTCSTAT.FindFirst(LockType)
        
        StatusRecord = d_MTCSTAT.GetRecord()
        
    End Function
    
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindNearest = d_MTCSTAT.FindNearest(LockType)
        
        StatusRecord = d_MTCSTAT.GetRecord()
        
    End Function

    Public Function Update() As Boolean
        Return d_MTCSTAT.Update()
    End Function

    Public Function Insert() As Boolean
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Gives the table a clone of the source record, inserts it, then refreshes this instance's
    ''' StatusRecord. Insert calls this with Me as the source.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCSTAT) As Boolean

        d_MTCSTAT.SetRecord(Table.StatusRecord.Clone())

        InsertFromSimilarTable = d_MTCSTAT.Insert()

        StatusRecord = d_MTCSTAT.GetRecord()

    End Function

    Public Function Zap() As Boolean
        Return d_MTCSTAT.Zap()
    End Function

End Class
