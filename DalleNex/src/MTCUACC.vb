''' <summary>
''' Exposes a user id, a client-data GUID string and an access-right string, stored in the Id, Name
''' and Flag slots of a NameRecord and backed by a NameTable object. Three keys are offered: the id
''' alone, the GUID alone, and both together. Properties touch only AccessRecord, while SearchBy and
''' PopulateKey calls go to the table object. Each Find or insert then sets AccessRecord to whatever
''' the table's GetRecord returns.
''' </summary>
Public Class MTCUACC
    
    Private d_MTCUACC As NameTable
    ''' <summary>
    ''' Current record. It is Friend so another instance's InsertFromSimilarTable can read it, and
    ''' it is reloaded from the table after each Find and insert.
    ''' </summary>
    Friend AccessRecord As NameRecord
    
    Public Sub New()
        MyBase.New()
        
        Try
            d_MTCUACC = New NameTable
            AccessRecord = d_MTCUACC.GetRecord()

        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    Public Property lUserId As Integer
        Get
            Return AccessRecord.GetId()
        End Get
        Set(value As Integer)
            AccessRecord.SetId(value)
        End Set
    End Property

    ''' <summary>
    ''' The GUID string lives in the record's Name slot. It is the search value for key 1 and the
    ''' second part of key 2.
    ''' </summary>
    Public Property sClientDataGUID As String
        Get
            Return AccessRecord.GetName()
        End Get
        Set(value As String)
            AccessRecord.SetName(value)
        End Set
    End Property

    ''' <summary>
    ''' Kept in the record's Flag slot; none of the three keys includes it.
    ''' </summary>
    Public Property sAccessRight As String
        Get
            Return AccessRecord.GetFlag()
        End Get
        Set(value As String)
            AccessRecord.SetFlag(value)
        End Set
    End Property


    ''' <summary>
    ''' True when the table's Length equals the record's position, e.g. 64 and 64; 64 against 60
    ''' gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return d_MTCUACC.Length = AccessRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer
        Return d_MTCUACC.GetLastError()
    End Function
    
    ''' <summary>
    ''' Builds a new instance, whose constructor creates a fresh table object, and gives it
    ''' AccessRecord.Copy() in place of the record its constructor fetched. Open has not been called
    ''' on the copy's table object.
    ''' </summary>
    Public Function Clone() As MTCUACC
        Dim MyRecordClone As New MTCUACC
        
        MyRecordClone.AccessRecord = AccessRecord.Copy()
        
        Return MyRecordClone
    End Function
    
    Public Function CRC() As Integer
        Return AccessRecord.GetLength()
    End Function
    
    Public ReadOnly Property TableName() As String
        Get
            Return d_MTCUACC.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return d_MTCUACC.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return d_MTCUACC.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean
        Return d_MTCUACC.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, _
                           Optional ByVal FileName As String = "", _
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                           Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean

        ' Assigning the result to the function name returns it just as Return would. The optional
        ' arguments go to OpenWithTransaction unchanged.
        Open = d_MTCUACC.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function
    
    Public Function Close() As Boolean
        Return d_MTCUACC.Close()
    End Function
    
    ''' <summary>
    ''' Key 0 is the user id alone, and SearchByUserId makes the same call. Only the table object
    ''' changes.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUserId As Integer)
    
        d_MTCUACC.SetId(lUserId)
        
    End Sub
    
    Public Sub SearchByUserId(ByVal lUserId As Integer)
    
        d_MTCUACC.SetId(lUserId)
        
    End Sub
    
    Public Sub PopulateKey0()
        d_MTCUACC.WriteId()
    End Sub
    
    ''' <summary>
    ''' Key 1 is the GUID alone, and SearchByClientDataGUID makes the same call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sClientDataGUID As String)
    
        d_MTCUACC.SetName(sClientDataGUID)
        
    End Sub
    
    Public Sub SearchByClientDataGUID(ByVal sClientDataGUID As String)
    
        d_MTCUACC.SetName(sClientDataGUID)
        
    End Sub
    
    Public Sub PopulateKey1()
        d_MTCUACC.WriteName()
    End Sub
    
    ''' <summary>
    ''' Key 2 sets both parts at once. For example, id 7 and a GUID string go together in one
    ''' SetIdName call, and SearchByUserIdClientDataGUID makes the identical call.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lUserId As Integer, _
                            ByVal sClientDataGUID As String)
    
        d_MTCUACC.SetIdName(lUserId, sClientDataGUID)
        
    End Sub
    
    Public Sub SearchByUserIdClientDataGUID(ByVal lUserId As Integer, _
                            ByVal sClientDataGUID As String)
    
        d_MTCUACC.SetIdName(lUserId, sClientDataGUID)
        
    End Sub
    
    ''' <summary>
    ''' Takes no arguments, so the composite key comes from the table object's own state.
    ''' </summary>
    Public Sub PopulateKey2()
        d_MTCUACC.WriteIdName()
    End Sub
    
    '       get the record that is <= search criteria
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        ' Each Find keeps the table's Boolean and then reloads AccessRecord even when it is False,
        ' so check the result before reading properties.
        FindLessOrEqual = d_MTCUACC.FindLessOrEqual(LockType)
        
        AccessRecord = d_MTCUACC.GetRecord()
        
    End Function
    
    '       get the record that is < search criteria
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindLessThan = d_MTCUACC.FindLessThan(LockType)

        AccessRecord = d_MTCUACC.GetRecord()

    End Function
    
    '       get the last record within the given index
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindLast = d_MTCUACC.FindLast(LockType)
        
        AccessRecord = d_MTCUACC.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, minus 1
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindPrevious = d_MTCUACC.FindPrevious(LockType)
        
        AccessRecord = d_MTCUACC.GetRecord()
        
    End Function
    
    '       get the record that is = search criteria
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindExact = d_MTCUACC.FindExact(LockType)
        
        AccessRecord = d_MTCUACC.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, plus 1
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindNext = d_MTCUACC.FindNext(LockType)

        AccessRecord = d_MTCUACC.GetRecord()

    End Function
    
    '       get the first record within the given index
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindFirst = d_MTCUACC.FindFirst(LockType)
        
        AccessRecord = d_MTCUACC.GetRecord()
        
    End Function
    
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindNearest = d_MTCUACC.FindNearest(LockType)
        
        AccessRecord = d_MTCUACC.GetRecord()
        
    End Function

    Public Function Update() As Boolean
        Return d_MTCUACC.Update()
    End Function

    Public Function Insert() As Boolean
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Passes a Copy() of the source record to the table, inserts it, then refreshes this
    ''' instance's AccessRecord. The source instance keeps its own buffer.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCUACC) As Boolean

        d_MTCUACC.SetRecord(Table.AccessRecord.Copy())

        InsertFromSimilarTable = d_MTCUACC.Insert()

        AccessRecord = d_MTCUACC.GetRecord()

    End Function

    Public Function Zap() As Boolean
        Return d_MTCUACC.Zap()
    End Function

End Class
