''' <summary>
''' Wraps one TaxTagTable and exposes its current record through typed properties. Each instance
''' creates its own table object in the constructor, so every wrapper is opened, searched and moved
''' on its own.
''' </summary>
Public Class MTATAG
    Implements IMTATAG

    Private p_StructureObject As TaxTagTable
    ''' <summary>
    ''' TagBuffer is reassigned from CurrentRecord in the constructor, after each Find and after
    ''' each insert. Friend access lets Clone and InsertFromSimilarTable reach the buffer of another
    ''' instance.
    ''' </summary>
    Friend TagBuffer As TaxTagRecord

    Public Sub New()
        MyBase.New()
        Try
            p_StructureObject = New TaxTagTable
            ' The properties dereference TagBuffer with no check, so if CurrentRecord returned
            ' Nothing here, every property would throw NullReferenceException.
            TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
        Catch ex As Exception
            ' A failure while building the table reaches the caller as the same exception type and
            ' message, and no partly built wrapper is returned.
            Throw ex
        End Try
    End Sub
    ''' <summary>Gets or sets the TagCode attribute.</summary>
    ''' <value>String</value>
    Public Property sTagCode() As String Implements IMTATAG.sTagCode
        Get
            ' Each property passes the value straight to or from TagBuffer. No trimming, padding
            ' or width check happens in this class; fitting a value to the stored field is left to
            ' the record type.
            sTagCode = TagBuffer.sTagCode
        End Get
        Set(ByVal value As String)
            TagBuffer.sTagCode = value
        End Set
    End Property
    ''' <summary>Gets or sets the Description attribute.</summary>
    ''' <value>String</value>
    Public Property sDescription() As String Implements IMTATAG.sDescription
        Get
            sDescription = TagBuffer.sDescription
        End Get
        Set(ByVal value As String)
            TagBuffer.sDescription = value
        End Set
    End Property
    ''' <summary>Gets or sets the ByteAlign attribute.</summary>
    ''' <value>String</value>
    Public Property sByteAlign() As String Implements IMTATAG.sByteAlign
        Get
            sByteAlign = TagBuffer.sByteAlign
        End Get
        Set(ByVal value As String)
            TagBuffer.sByteAlign = value
        End Set
    End Property
    ''' <summary>Gets or sets the NETIn attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cNETIn() As Decimal Implements IMTATAG.cNETIn
        Get
            ' The four amounts are Decimal, so a value such as 12.34 passes through this wrapper
            ' with no binary rounding.
            cNETIn = TagBuffer.cNETIn
        End Get
        Set(ByVal value As Decimal)
            TagBuffer.cNETIn = value
        End Set
    End Property
    ''' <summary>Gets or sets the NETOut attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cNETOut() As Decimal Implements IMTATAG.cNETOut
        Get
            cNETOut = TagBuffer.cNETOut
        End Get
        Set(ByVal value As Decimal)
            TagBuffer.cNETOut = value
        End Set
    End Property
    ''' <summary>Gets or sets the VatIn attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cVatIn() As Decimal Implements IMTATAG.cVatIn
        Get
            cVatIn = TagBuffer.cVatIn
        End Get
        Set(ByVal value As Decimal)
            TagBuffer.cVatIn = value
        End Set
    End Property
    ''' <summary>Gets or sets the VatOut attribute.</summary>
    ''' <value>Decimal</value>
    Public Property cVatOut() As Decimal Implements IMTATAG.cVatOut
        Get
            cVatOut = TagBuffer.cVatOut
        End Get
        Set(ByVal value As Decimal)
            TagBuffer.cVatOut = value
        End Set
    End Property
    ''' <summary>Gets or sets the ClosedDate attribute.</summary>
    ''' <value>Integer</value>
    Public Property dClosedDate() As Integer Implements IMTATAG.dClosedDate
        Get
            ' The closed date is held as an Integer and passed on unconverted. It also leads key1,
            ' ahead of the tag code.
            dClosedDate = TagBuffer.dClosedDate
        End Get
        Set(ByVal value As Integer)
            TagBuffer.dClosedDate = value
        End Set
    End Property
    ''' <summary>Gets or sets the Closed attribute.</summary>
    ''' <value>String</value>
    Public Property sClosed() As String Implements IMTATAG.sClosed
        Get
            sClosed = TagBuffer.sClosed
        End Get
        Set(ByVal value As String)
            TagBuffer.sClosed = value
        End Set
    End Property


    ''' <summary>Call this method to validate the length of the string value which holds the structure for this record.
    ''' </summary>
    ''' <remarks>If the lengths of both are not the same, you may need to change DRANOVAN to include or exclude fields
    ''' to make the two agree.</remarks>
    ''' <returns>Boolean</returns>
    Public Function RecordLengthIsValid() As Boolean Implements IMTATAG.RecordLengthIsValid
        ' Returns True only when the record type's field layout ends exactly at the table's
        ' declared length. For example, a declared length of 120 with fields ending at position
        ' 118 gives False.
        RecordLengthIsValid = p_StructureObject.Length = TagBuffer.GetPosition()
    End Function
    ''' <summary>Call this method to get the most recent error number returned by any method/function of this class.</summary>
    ''' <returns>Integer</returns>
    Public Function GetLastError() As Integer Implements IMTATAG.GetLastError
        ' Find, Insert, Update, ReIndex and Zap return only a Boolean. The numeric reason behind a
        ' False result is read here, before a later call replaces it.
        GetLastError = p_StructureObject.GetLastError
    End Function
    ''' <summary>Call this method to create an object and structure which has the same data as this object. The cloned instance
    ''' will need to be destroyed individually.</summary>
    ''' <remarks>This method should not be used unless you intend to destroy the object when you are done with it.</remarks>
    ''' <returns>DalleNex.IMTATAG</returns>
    Public Function Clone() As IMTATAG Implements IMTATAG.Clone
        ' The clone gets a newly constructed table that this method never opens. Open it before
        ' searching or inserting through the clone.
        Dim myClone As New MTATAG()
        ' The record is copied as one string value, so the clone's fields match this instance's
        ' without copying each property.
        myClone.TagBuffer._recordBuffer2.CopyFrom(TagBuffer._recordBuffer2)
        Clone = myClone
    End Function
    ''' <summary>Call this method retrieve the records crc value.</summary>
    ''' <returns>Integer</returns>
    Public Function CRC() As Integer Implements IMTATAG.CRC
        CRC = TagBuffer.RecordLength()
    End Function

    ''' <summary>Call this method to retrieve the table name.</summary>
    ''' <returns>String</returns>
    Public ReadOnly Property TableName() As String Implements IMTATAG.TableName
        Get
            TableName = p_StructureObject.TableName
        End Get
    End Property
    ''' <summary>Call this method to retrieve number of records in the file.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Count() As Integer Implements IMTATAG.Count
        Get
            Count = p_StructureObject.Count
        End Get
    End Property
    ''' <summary>Call this method to retrieve the Length of the data structure.</summary>
    ''' <returns>Integer</returns>
    Public ReadOnly Property Length() As Integer Implements IMTATAG.Length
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
    Public Function ReIndex() As Boolean Implements IMTATAG.ReIndex
        ReIndex = p_StructureObject.ReIndex
    End Function
    ''' <summary>Call this method to open the file.</summary>
    ''' <param name="DataPath">String: Must be the path to the directory containing the data files.</param>
    ''' <returns>Boolean</returns>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTATAG.Open
        ' All four arguments go to OpenForTransaction, so the TrxID given here (eTrxNone by
        ' default) reaches the table together with the path and mode.
        Open = p_StructureObject.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' <summary>Call this method to close the table before getting a new connection.</summary>
    ''' <remarks>All tables are automatically closed when the object is destroyed.</remarks>
    ''' <returns>Boolean</returns>
    Public Function Close() As Boolean Implements IMTATAG.Close
        Close = p_StructureObject.Close
    End Function
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByKey0(ByVal sTagCode As String) Implements IMTATAG.SearchByKey0
        ' SearchByKey0 and SearchByTagCode call the same setter and can be used interchangeably.
        ' Neither reassigns TagBuffer, so the properties keep showing the previous record until a
        ' Find runs.
        p_StructureObject.SetTagCodeKey(sTagCode)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub SearchByTagCode(ByVal sTagCode As String) Implements IMTATAG.SearchByTagCode
        p_StructureObject.SetTagCodeKey(sTagCode)
    End Sub
    '''<summary>Call this method to populate the property values for key0.</summary>
    Public Sub PopulateKey0() Implements IMTATAG.PopulateKey0
        ' Takes no key values. Like the Search methods, it leaves TagBuffer as it was.
        p_StructureObject.FindCurrentTagCode()
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByKey1(ByVal dClosedDate As Integer, ByVal sTagCode As String) Implements IMTATAG.SearchByKey1
        ' Arguments go in the order the setter's name gives: closed date first, then tag code.
        ' Both Search names for key1 call this same setter.
        p_StructureObject.SetClosedDateTagCodeKey(dClosedDate, sTagCode)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub SearchByClosedDateTagCode(ByVal dClosedDate As Integer, ByVal sTagCode As String) Implements IMTATAG.SearchByClosedDateTagCode
        p_StructureObject.SetClosedDateTagCodeKey(dClosedDate, sTagCode)
    End Sub
    '''<summary>Call this method to populate the property values for key1.</summary>
    Public Sub PopulateKey1() Implements IMTATAG.PopulateKey1
        p_StructureObject.FindCurrentClosedDateTagCode()
    End Sub

    ''' <summary>
    ''' LockType defaults to btrLock.None. Per the remarks on Update, a record that is to be updated
    ''' has to be fetched with a lock.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindLessOrEqual
        ' The result is stored first, and TagBuffer is reassigned even when the find fails. Check
        ' the returned Boolean before reading the properties, because after a failure they show
        ' whatever CurrentRecord then returns. Every Find method below follows this same pattern.
        FindLessOrEqual = p_StructureObject.FindLessOrEqual(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindLessThan
        FindLessThan = p_StructureObject.FindLessThan(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindLast
        FindLast = p_StructureObject.FindLast(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindPrevious
        FindPrevious = p_StructureObject.FindPrevious(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindExact
        FindExact = p_StructureObject.FindExact(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindNext
        FindNext = p_StructureObject.FindNext(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindFirst
        FindFirst = p_StructureObject.FindFirst(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTATAG.FindNearest
        FindNearest = p_StructureObject.FindNearest(LockType)
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    ''' <summary> This method will update a record which was retrieved with a lock
    ''' after changing some or all of the field(s) in the record. </summary>
    ''' <remarks> Call the retrieval method "WithLock", change one or more fields, then call this method to commit the 
    ''' changes to the database. You will get an error if you retrieved a record without locking it, and then
    ''' tried to update it. </remarks>
    ''' <returns> True on success; False otherwise </returns>
    Public Function Update() As Boolean Implements IMTATAG.Update
        ' Takes no record argument and does not reassign TagBuffer. It acts on the table's current
        ' record, so make property edits after the locking Find and before this call.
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
    Public Function Insert() As Boolean Implements IMTATAG.Insert
        ' Insert runs InsertFromSimilarTable on this instance, so this wrapper's own field values
        ' are what gets written.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTATAG) As Boolean Implements IMTATAG.InsertFromSimilarTable
        ' The source buffer's Clone becomes the table's current record before the insert, so the
        ' data written is what Table held at this moment.
        p_StructureObject.SetCurrentRecord(Table.TagBuffer.Clone)
        InsertFromSimilarTable = p_StructureObject.Insert()
        ' Re-points TagBuffer at the record the table now holds, so later property edits and
        ' Update act on that record and not on the one held before SetCurrentRecord.
        TagBuffer = CType(p_StructureObject.CurrentRecord, TaxTagRecord)
    End Function
    ''' <summary> This method will empty the table of all the records. </summary>
    Public Function Zap() As Boolean Implements IMTATAG.Zap
        ' Does not reassign TagBuffer, so after the table is emptied the properties still return
        ' the last loaded values.
        Zap = p_StructureObject.Zap
    End Function

End Class
