''' <summary>
''' Puts one table, reached through AuditLogTable, behind the ICslLog interface by pairing a table
''' object, d_MTCSLOG, with a current record buffer, LogRecord. The field properties read and write
''' only LogRecord. SearchBy and PopulateKey calls hand key values to the table object. Each Find,
''' and InsertFromSimilarTable, then reassigns LogRecord from the table, so property reads show the
''' table's record once the call returns. Open, Close, Count, Length, ReIndex, Update and Zap
''' forward straight to the table object.
''' </summary>
Public Class MTCSLOG
    Implements ICslLog
    
    ''' <summary>
    ''' Table object behind every search, find, insert, update and housekeeping call. It is created
    ''' in the constructor and is the source LogRecord is reloaded from.
    ''' </summary>
    Private d_MTCSLOG As AuditLogTable
    ''' <summary>
    ''' Current record that all field properties work on. It is Friend so Clone and
    ''' InsertFromSimilarTable can reach another instance's buffer, and Finds and inserts replace it
    ''' with the table's record.
    ''' </summary>
    Friend LogRecord As AuditLogRecord
    
    ''' <summary>
    ''' The table object must exist before the first record can be fetched from it. An exception in
    ''' either step is rethrown, so the caller gets no instance at all rather than one without a
    ''' table or record.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        
        Try
            d_MTCSLOG = New AuditLogTable
            LogRecord = d_MTCSLOG.GetAuditRecord()

        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    ''' <summary>
    ''' Like each field property here, the getter and setter touch only LogRecord. The table object
    ''' is not called, so setting a value neither searches nor writes anything.
    ''' </summary>
    Public Property sGUID As String Implements ICslLog.sGUID
        Get
            Return LogRecord.sGUID
        End Get
        Set(value As String)
            LogRecord.sGUID = value
        End Set
    End Property

    Public Property dtEventDateTime As Double Implements ICslLog.dtEventDateTime
        Get
            Return LogRecord.dtEventDateTime
        End Get
        Set(value As Double)
            LogRecord.dtEventDateTime = value
        End Set
    End Property

    Public Property iEvent As Short Implements ICslLog.iEvent
        Get
            Return LogRecord.iEvent
        End Get
        Set(value As Short)
            LogRecord.iEvent = value
        End Set
    End Property

    Public Property iResult As Short Implements ICslLog.iResult
        Get
            Return LogRecord.iResult
        End Get
        Set(value As Short)
            LogRecord.iResult = value
        End Set
    End Property

    Public Property sWorkstationID As String Implements ICslLog.sWorkstationID
        Get
            Return LogRecord.sWorkstationID
        End Get
        Set(value As String)
            LogRecord.sWorkstationID = value
        End Set
    End Property

    Public Property sUserName As String Implements ICslLog.sUserName
        Get
            Return LogRecord.sUserName
        End Get
        Set(value As String)
            LogRecord.sUserName = value
        End Set
    End Property

    Public Property sCoName As String Implements ICslLog.sCoName
        Get
            Return LogRecord.sCoName
        End Get
        Set(value As String)
            LogRecord.sCoName = value
        End Set
    End Property

    Public Property sResult As String Implements ICslLog.sResult
        Get
            Return LogRecord.sResult
        End Get
        Set(value As String)
            LogRecord.sResult = value
        End Set
    End Property


    ''' <summary>
    ''' Compares the table's Length with the position the record reports. A Length of 120 and a
    ''' position of 120 give True, while 120 and 118 give False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements ICslLog.RecordLengthIsValid
        Return d_MTCSLOG.Length = LogRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements ICslLog.GetLastError
        Return d_MTCSLOG.GetLastError()
    End Function
    
    ''' <summary>
    ''' The new instance's constructor builds its own table object and fetches its own buffer. This
    ''' buffer's contents are then copied into that buffer with CopyFrom, instead of sharing the
    ''' reference. Open has not been called on the copy's table object.
    ''' </summary>
    Public Function Clone() As ICslLog Implements ICslLog.Clone
        Dim MyRecordClone As New MTCSLOG
        
        MyRecordClone.LogRecord._recordBuffer2.CopyFrom(Me.LogRecord._recordBuffer2)
        
        Return MyRecordClone
    End Function
    
    ''' <summary>
    ''' Returns the length LogRecord reports from GetLength; no checksum is calculated in this
    ''' class.
    ''' </summary>
    Public Function CRC() As Integer Implements ICslLog.CRC
        Return LogRecord.GetLength()
    End Function
    
    Public ReadOnly Property TableName() As String Implements ICslLog.TableName
        Get
            Return d_MTCSLOG.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements ICslLog.Count
        Get
            Return d_MTCSLOG.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements ICslLog.Length
        Get
            Return d_MTCSLOG.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements ICslLog.ReIndex
        Return d_MTCSLOG.ReIndex()
    End Function

    ''' <summary>
    ''' All four arguments pass through unchanged, so an omitted FileName, OpenMode or TrxID is
    ''' interpreted by OpenForTransaction, not here.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
                           Optional ByVal FileName As String = "", _
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                           Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements ICslLog.Open

        Return d_MTCSLOG.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function
    
    Public Function Close() As Boolean Implements ICslLog.Close
        Return d_MTCSLOG.Close()
    End Function
    
    ''' <summary>
    ''' Key 0 is GUID plus event time. SearchByGUIDtEventDateTime makes the identical call, so the
    ''' two names are interchangeable. LogRecord stays as it is until a Find runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sGUID As String, _
                            ByVal dtEventDateTime As Double) Implements ICslLog.SearchByKey0
    
        d_MTCSLOG.WriteGuidKey(sGUID, dtEventDateTime)
        
    End Sub
    
    Public Sub SearchByGUIDtEventDateTime(ByVal sGUID As String, _
                            ByVal dtEventDateTime As Double) Implements ICslLog.SearchByGUIDtEventDateTime
    
        d_MTCSLOG.WriteGuidKey(sGUID, dtEventDateTime)
        
    End Sub
    
    ''' <summary>
    ''' Takes no arguments, so the key it writes comes from state held inside the table object.
    ''' </summary>
    Public Sub PopulateKey0() Implements ICslLog.PopulateKey0
        d_MTCSLOG.WriteCurrentGuidKey()
    End Sub
    
    ''' <summary>
    ''' Key 1 is user name plus event time, and SearchByUserNametEventDateTime makes the identical
    ''' call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sUserName As String, _
                            ByVal dtEventDateTime As Double) Implements ICslLog.SearchByKey1
    
        d_MTCSLOG.WriteUserNameKey(sUserName, dtEventDateTime)
        
    End Sub
    
    Public Sub SearchByUserNametEventDateTime(ByVal sUserName As String, _
                            ByVal dtEventDateTime As Double) Implements ICslLog.SearchByUserNametEventDateTime
    
        d_MTCSLOG.WriteUserNameKey(sUserName, dtEventDateTime)
        
    End Sub
    
    Public Sub PopulateKey1() Implements ICslLog.PopulateKey1
        d_MTCSLOG.WriteCurrentUserNameKey()
    End Sub
    
    '       get the record that is <= search criteria
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindLessOrEqual
    
        ' Every Find below follows this order: keep the table's Boolean, then reload LogRecord
        ' from the table even when the result is False. Check the return value before relying on
        ' property values.
        FindLessOrEqual = d_MTCSLOG.FindLessOrEqual(LockType)
        
        LogRecord = d_MTCSLOG.GetAuditRecord()
        
    End Function
    
    '       get the record that is < search criteria
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindLessThan

        FindLessThan = d_MTCSLOG.FindLessThan(LockType)

        LogRecord = d_MTCSLOG.GetAuditRecord()

    End Function
    
    '       get the last record within the given index
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindLast
    
        FindLast = d_MTCSLOG.FindLast(LockType)
        
        LogRecord = d_MTCSLOG.GetAuditRecord()
        
    End Function
    
    '       get the current index-ordered record, minus 1
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindPrevious
    
        FindPrevious = d_MTCSLOG.FindPrevious(LockType)
        
        LogRecord = d_MTCSLOG.GetAuditRecord()
        
    End Function
    
    '       get the record that is = search criteria
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindExact
    
        FindExact = d_MTCSLOG.FindExact(LockType)
        
        LogRecord = d_MTCSLOG.GetAuditRecord()
        
    End Function
    
    '       get the current index-ordered record, plus 1
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindNext

        FindNext = d_MTCSLOG.FindNext(LockType)

        LogRecord = d_MTCSLOG.GetAuditRecord()

    End Function
    
    '       get the first record within the given index
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindFirst
    
        FindFirst = d_MTCSLOG.FindFirst(LockType)
        
        LogRecord = d_MTCSLOG.GetAuditRecord()
        
    End Function
    
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements ICslLog.FindNearest
    
        FindNearest = d_MTCSLOG.FindNearest(LockType)
        
        LogRecord = d_MTCSLOG.GetAuditRecord()
        
    End Function

    Public Function Update() As Boolean Implements ICslLog.Update
        Return d_MTCSLOG.Update()
    End Function

    Public Function Insert() As Boolean Implements ICslLog.Insert
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Hands the table a clone of the source's record, inserts it, and reloads LogRecord from the
    ''' table. When Table is another instance, that instance's buffer is left alone and only this
    ''' one is refreshed.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCSLOG) As Boolean Implements ICslLog.InsertFromSimilarTable

        d_MTCSLOG.SetAuditRecord(Table.LogRecord.Clone())

        InsertFromSimilarTable = d_MTCSLOG.Insert()

        LogRecord = d_MTCSLOG.GetAuditRecord()

    End Function

    Public Function Zap() As Boolean Implements ICslLog.Zap
        Return d_MTCSLOG.Zap()
    End Function

End Class
