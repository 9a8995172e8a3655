Public Class MTATODO
    Implements IMTATODO

    Private p_StructureObject As ToDoTable
    Friend TodoBuffer As ToDoRecord

    Public Sub New()
        MyBase.New()
        Try
            p_StructureObject = New ToDoTable
            TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
        Catch ex As Exception
            ' A constructor failure reaches the caller with the same exception type and message,
            ' and no wrapper is returned.
            Throw ex
        End Try
    End Sub
    ''' <summary>Gets or sets the UniqueID attribute.</summary>
    ''' <value>Integer</value>
    Public Property lUniqueID() As Integer Implements IMTATODO.lUniqueID
        Get
            ' lUniqueID is the whole of key0. Setting it here does not search; it only changes the
            ' buffer.
            lUniqueID = TodoBuffer.lUniqueID
        End Get
        Set(ByVal value As Integer)
            TodoBuffer.lUniqueID = value
        End Set
    End Property
    ''' <summary>Gets or sets the DueDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dDueDate() As Integer Implements IMTATODO.dDueDate
        Get
            ' The due date is an Integer passed through unconverted. It is key1 on its own and the
            ' last segment of key2.
            dDueDate = TodoBuffer.dDueDate
        End Get
        Set(ByVal value As Integer)
            TodoBuffer.dDueDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Batch attribute.</summary>
    ''' <value>Integer</value>
    Public Property lBatch() As Integer Implements IMTATODO.lBatch
        Get
            lBatch = TodoBuffer.lBatch
        End Get
        Set(ByVal value As Integer)
            TodoBuffer.lBatch = value
        End Set
    End Property
    ''' <summary>Gets or sets the Complete attribute.</summary>
    ''' <value>String</value>
    Public Property sComplete() As String Implements IMTATODO.sComplete
        Get
            ' sComplete and sOnHold are plain strings with no value check in this class. Together
            ' with the due date they form key2.
            sComplete = TodoBuffer.sComplete
        End Get
        Set(ByVal value As String)
            TodoBuffer.sComplete = value
        End Set
    End Property
    ''' <summary>Gets or sets the OnHold attribute.</summary>
    ''' <value>String</value>
    Public Property sOnHold() As String Implements IMTATODO.sOnHold
        Get
            sOnHold = TodoBuffer.sOnHold
        End Get
        Set(ByVal value As String)
            TodoBuffer.sOnHold = value
        End Set
    End Property
    ''' <summary>Gets or sets the Notes attribute.</summary>
    ''' <value>String</value>
    Public Property sNotes() As String Implements IMTATODO.sNotes
        Get
            ' No length check is made here, so fitting long notes to the stored field is left to
            ' the record type.
            sNotes = TodoBuffer.sNotes
        End Get
        Set(ByVal value As String)
            TodoBuffer.sNotes = value
        End Set
    End Property


    ''' <summary>Call this method to validate the length of the string value which holds the structure for this record.
    ''' </summary>
    ''' <remarks>If the lengths of both are not the same, you may need to change DRANOVAN to include or exclude fields
    ''' to make the two agree.</remarks>
    ''' <returns>Boolean</returns>
    Public Function RecordLengthIsValid() As Boolean Implements IMTATODO.RecordLengthIsValid
        ' Returns True only when the field layout ends exactly at the table's declared length. For
        ' example, a length of 80 with fields ending at 76 gives False.
        RecordLengthIsValid = p_StructureObject.Length = TodoBuffer.GetPosition()
    End Function
    ''' <summary>Call this method to get the most recent error number returned by any method/function of this class.</summary>
    ''' <returns>Integer</returns>
    Public Function GetLastError() As Integer Implements IMTATODO.GetLastError
        ' The Boolean results of Find, Insert, Update, ReIndex and Zap carry no code. Read the
        ' numeric reason here straight after a False, before another call replaces it.
        GetLastError = p_StructureObject.GetLastError
    End Function
    ''' <summary>Call this method to create an object and structure which has the same data as this object. The cloned instance
    ''' will need to be destroyed individually.</summary>
    ''' <remarks>This method should not be used unless you intend to destroy the object when you are done with it.</remarks>
    ''' <returns>DalleNex.IMTATODO</returns>
    Public Function Clone() As IMTATODO Implements IMTATODO.Clone
        ' The clone's table is newly constructed and never opened by this method, so only the
        ' record contents come across.
        Dim myClone As New MTATODO()
        ' Copies the record as one string value rather than property by property.
        myClone.TodoBuffer._recordBuffer2.CopyFrom(TodoBuffer._recordBuffer2)
        Clone = myClone
    End Function
    ''' <summary>Call this method retrieve the records crc value.</summary>
    ''' <returns>Integer</returns>
    Public Function CRC() As Integer Implements IMTATODO.CRC
        CRC = TodoBuffer.RecordLength()
    End Function

    ''' <summary>Call this method to retrieve the table name.</summary>
    ''' <returns>String</returns>
    Public ReadOnly Property TableName() As String Implements IMTATODO.TableName
        Get
            TableName = p_StructureObject.TableName
        End Get
    End Property
    ''' <summary>Call this method to retrieve number of records in the file.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Count() As Integer Implements IMTATODO.Count
        Get
            Count = p_StructureObject.Count
        End Get
    End Property
    ''' <summary>Call this method to retrieve the Length of the data structure.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Length() As Integer Implements IMTATODO.Length
        Get
            Length = p_StructureObject.Length
        End Get
    End Property
    ''' <summary>Call this method to reindex all of the keys on the file.</summary>
    ''' <remarks>You may need to reindex a file if you have tried to add a record
    ''' and an error occured with errorcode 5. Closing and reopening the file will
    ''' also force DRANOVAN to re-index all invalid indexes.   Before calling this method
    ''' it is critical that you ensure that no other user is using this file.</remarks>
    ''' <returns>Boolean</returns>
    Public Function ReIndex() As Boolean Implements IMTATODO.ReIndex
        ReIndex = p_StructureObject.ReIndex
    End Function
    ''' <summary>Call this method to open the file.</summary>
    ''' <param name="DataPath">String: Must be the path to the directory containing the data files.</param>
    ''' <returns>Boolean</returns>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTATODO.Open
        ' Forwards the path, file name, open mode and TrxID unchanged to OpenForTransaction, with
        ' eTrxNone as the default transaction.
        Open = p_StructureObject.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>Call this method to close the table before getting a new connection.</summary>
    ''' <remarks>All tables are automatically closed when the object is destroyed.</remarks>
    ''' <returns>Boolean</returns>
    Public Function Close() As Boolean Implements IMTATODO.Close
        Close = p_StructureObject.Close
    End Function
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTATODO.SearchByKey0
        p_StructureObject.SetUniqueIdKey(lUniqueID)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTATODO.SearchByUniqueID
        p_StructureObject.SetUniqueIdKey(lUniqueID)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub PopulateKey0() Implements IMTATODO.PopulateKey0
        p_StructureObject.FindCurrentUniqueId()
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByKey1(ByVal dDueDate As Integer) Implements IMTATODO.SearchByKey1
        ' SearchByKey1 and SearchByDueDate set the same single-segment key on the due date.
        p_StructureObject.SetDueDateKey(dDueDate)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByDueDate(ByVal dDueDate As Integer) Implements IMTATODO.SearchByDueDate
        p_StructureObject.SetDueDateKey(dDueDate)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub PopulateKey1() Implements IMTATODO.PopulateKey1
        p_StructureObject.FindCurrentDueDate()
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub SearchByKey2(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer) Implements IMTATODO.SearchByKey2
        ' Arguments go in the order the setter's name gives: on-hold flag, completion flag, then
        ' due date. Both key2 names call this setter.
        p_StructureObject.SetOnHoldCompleteDueDateKey(sOnHold, sComplete, dDueDate)
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub SearchByOnHoldCompleteDueDate(ByVal sOnHold As String, ByVal sComplete As String, ByVal dDueDate As Integer) Implements IMTATODO.SearchByOnHoldCompleteDueDate
        p_StructureObject.SetOnHoldCompleteDueDateKey(sOnHold, sComplete, dDueDate)
    End Sub
    '''<summary>Call this method to populate the property values for key2.</summary>
    Public Sub PopulateKey2() Implements IMTATODO.PopulateKey2
        p_StructureObject.FindCurrentOnHoldCompleteDueDate()
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub SearchByKey3(ByVal lBatch As Integer) Implements IMTATODO.SearchByKey3
        ' SearchByKey3 and SearchByBatch set the same batch key.
        p_StructureObject.SetBatchKey(lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTATODO.SearchByBatch
        p_StructureObject.SetBatchKey(lBatch)
    End Sub
    '''<summary>Call this method to populate the property values for key3.</summary>
    Public Sub PopulateKey3() Implements IMTATODO.PopulateKey3
        p_StructureObject.FindCurrentBatch()
    End Sub

    ''' <summary>
    ''' LockType defaults to btrLock.None. Update needs a record fetched with a lock, per its own
    ''' remarks.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindLessOrEqual
        FindLessOrEqual = p_StructureObject.FindLessOrEqual(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindLessThan
        FindLessThan = p_StructureObject.FindLessThan(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindLast
        FindLast = p_StructureObject.FindLast(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindPrevious
        FindPrevious = p_StructureObject.FindPrevious(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindExact
        FindExact = p_StructureObject.FindExact(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindNext
        FindNext = p_StructureObject.FindNext(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindFirst
        FindFirst = p_StructureObject.FindFirst(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATODO.FindNearest
        FindNearest = p_StructureObject.FindNearest(LockType)
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    ''' <summary> This method will update a record which was retrieved with a lock
    ''' after changing some or all of the field(s) in the record. </summary>
    ''' <remarks> Call the retrieval method "WithLock", change one or more fields, then call this method to commit the 
    ''' changes to the database. You will get an error if you retrieved a record without locking it, and then
    ''' tried to update it. </remarks>
    ''' <returns> True on success; False otherwise </returns>
    Public Function Update() As Boolean Implements IMTATODO.Update
        Update = p_StructureObject.Update
    End Function
    ''' <summary> Call this method to insert a new record using the data contained in the current record. </summary>
    ''' <remarks> Call this method as follows:
    ''' <code>
    ''' myTable.sCurrentField = &quot;New Data Value 1&quot;
    ''' myTable.sNextField = &quot;Data Value 2&quot;
    ''' myTable.cCurrencyField = 12.34
    ''' myTable.Insert
    ''' </code>
    ''' </remarks>
    ''' <returns> True on success; False otherwise </returns>
    Public Function Insert() As Boolean Implements IMTATODO.Insert
        ' Insert runs InsertFromSimilarTable on this instance, so this wrapper's own field values
        ' are what gets written.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTATODO) As Boolean Implements IMTATODO.InsertFromSimilarTable
        ' The source buffer's Clone becomes the table's current record before the insert, so the
        ' data written is the state of Table at this moment.
        p_StructureObject.SetCurrentRecord(Table.TodoBuffer.Clone)
        InsertFromSimilarTable = p_StructureObject.Insert()
        TodoBuffer = CType(p_StructureObject.CurrentRecord, ToDoRecord)
    End Function
    ''' <summary> This method will empty the table of all the records. </summary>
    Public Function Zap() As Boolean Implements IMTATODO.Zap
        Zap = p_StructureObject.Zap
    End Function

End Class
