''' <summary>
''' Wraps TransactionTable3 behind IMTAPCTRN. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAPCTRN : Implements IMTAPCTRN
    ''' <summary>
    ''' The transaction table that every key, find, update, insert and zap call in this class goes
    ''' through. Each instance creates its own in New.
    ''' </summary>
    Dim DataFile As TransactionTable3
    ''' <summary>
    ''' The properties read and write this object. Only New, the Find calls and
    ''' InsertFromSimilarTable assign it; Open does not.
    ''' </summary>
    Friend Record As TransactionRecord2
    ''' <summary>
    ''' Record is bound as soon as the table exists, so the properties work on a new instance before
    ''' any Open. An exception from either step reaches the caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New TransactionTable3
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property forwards to a field of Record with no validation or conversion. Dates such as
    ''' dTrxDate are plain Integers here, passed through as stored.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAPCTRN.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property lProjectID() As Integer Implements IMTAPCTRN.lProjectID
        Get
            lProjectID = Record.lProjectID
        End Get
        Set(ByVal Value As Integer)
            Record.lProjectID = Value
        End Set
    End Property
    Public Property lCostCodeID() As Integer Implements IMTAPCTRN.lCostCodeID
        Get
            lCostCodeID = Record.lCostCodeID
        End Get
        Set(ByVal Value As Integer)
            Record.lCostCodeID = Value
        End Set
    End Property
    Public Property lBatchNo() As Integer Implements IMTAPCTRN.lBatchNo
        Get
            lBatchNo = Record.lBatchNo
        End Get
        Set(ByVal Value As Integer)
            Record.lBatchNo = Value
        End Set
    End Property
    Public Property dTrxDate() As Integer Implements IMTAPCTRN.dTrxDate
        Get
            dTrxDate = Record.dTrxDate
        End Get
        Set(ByVal Value As Integer)
            Record.dTrxDate = Value
        End Set
    End Property
    Public Property sTrxSource() As String Implements IMTAPCTRN.sTrxSource
        Get
            sTrxSource = Record.sTrxSource
        End Get
        Set(ByVal Value As String)
            Record.sTrxSource = Value
        End Set
    End Property
    Public Property sTrxType() As String Implements IMTAPCTRN.sTrxType
        Get
            sTrxType = Record.sTrxType
        End Get
        Set(ByVal Value As String)
            Record.sTrxType = Value
        End Set
    End Property
    Public Property sTrxSubType() As String Implements IMTAPCTRN.sTrxSubType
        Get
            sTrxSubType = Record.sTrxSubType
        End Get
        Set(ByVal Value As String)
            Record.sTrxSubType = Value
        End Set
    End Property
    Public Property sReference() As String Implements IMTAPCTRN.sReference
        Get
            sReference = Record.sReference
        End Get
        Set(ByVal Value As String)
            Record.sReference = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPCTRN.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    Public Property lResourceID() As Integer Implements IMTAPCTRN.lResourceID
        Get
            lResourceID = Record.lResourceID
        End Get
        Set(ByVal Value As Integer)
            Record.lResourceID = Value
        End Set
    End Property
    Public Property sngQuantity() As Single Implements IMTAPCTRN.sngQuantity
        Get
            sngQuantity = Record.sngQuantity
        End Get
        Set(ByVal Value As Single)
            Record.sngQuantity = Value
        End Set
    End Property
    ''' <summary>
    ''' cRate, cNetAmt and cVATAmt are Decimals, and sngQuantity is a Single. This class passes them
    ''' through as given and never derives one from another, so keeping them consistent is the
    ''' caller's job.
    ''' </summary>
    Public Property cRate() As Decimal Implements IMTAPCTRN.cRate
        Get
            cRate = Record.cRate
        End Get
        Set(ByVal Value As Decimal)
            Record.cRate = Value
        End Set
    End Property
    Public Property cNetAmt() As Decimal Implements IMTAPCTRN.cNetAmt
        Get
            cNetAmt = Record.cNetAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cNetAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' The public name cVATAmt maps to Record.VatAmount. This is the one property here whose Record
    ''' field has a different name.
    ''' </summary>
    Public Property cVATAmt() As Decimal Implements IMTAPCTRN.cVATAmt
        Get
            cVATAmt = Record.VatAmount
        End Get
        Set(ByVal Value As Decimal)
            Record.VatAmount = Value
        End Set
    End Property
    Public Property lRevCodeID() As Integer Implements IMTAPCTRN.lRevCodeID
        Get
            lRevCodeID = Record.lRevCodeID
        End Get
        Set(ByVal Value As Integer)
            Record.lRevCodeID = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPCTRN.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the table's Length matches Record.GetPosition() exactly. Any
    ''' difference gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCTRN.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCTRN.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new instance has its own table that has not been opened. Only the record buffer is
    ''' copied over with CopyFrom, so the clone holds field values but cannot find or update until
    ''' Open is called on it.
    ''' </summary>
    Public Function Clone() As IMTAPCTRN Implements IMTAPCTRN.Clone
        Dim cloned As New MTAPCTRN
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns Record.RecordSize(), a size taken from the record, not a sum over its field values.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCTRN.CRC
        CRC = Record.RecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCTRN.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCTRN.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCTRN.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCTRN.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Unlike the Find calls, Open leaves Record as bound in New. The opened table's record is
    ''' first picked up at the next Find or Insert.
    ''' </summary>
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCTRN.Open
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPCTRN.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Each key has two entry points that make the same table call, SearchByKeyN and a name listing
    ''' its fields, so they can be used interchangeably.
    ''' </summary>
    Public Sub SearchByKey0(lUniqueID As Integer) Implements IMTAPCTRN.SearchByKey0
        DataFile.PutUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTAPCTRN.SearchByUniqueID
        DataFile.PutUniqueId(lUniqueID)
    End Sub
    ''' <summary>
    ''' PopulateKey calls pass no value. The table's Write method for that key supplies the key
    ''' value itself.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPCTRN.PopulateKey0
        DataFile.WriteUniqueId()
    End Sub
    ''' <summary>
    ''' Key 1 combines project and date, passed as project first, then date. SearchByKey3,
    ''' SearchByKey4 and SearchByKey5 follow the same pattern, each putting its ID before dTrxDate.
    ''' </summary>
    Public Sub SearchByKey1(lProjectID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey1
        DataFile.PutProjectAndDate(lProjectID, dTrxDate)
    End Sub
    Public Sub SearchByProjectIDTrxDate(lProjectID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByProjectIDTrxDate
        DataFile.PutProjectAndDate(lProjectID, dTrxDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPCTRN.PopulateKey1
        DataFile.WriteProjectAndDate()
    End Sub
    ''' <summary>
    ''' Key 2 is the only single-field key apart from the unique ID. It takes the batch number
    ''' alone.
    ''' </summary>
    Public Sub SearchByKey2(lBatchNo As Integer) Implements IMTAPCTRN.SearchByKey2
        DataFile.PutBatchNo(lBatchNo)
    End Sub
    Public Sub SearchByBatchNo(lBatchNo As Integer) Implements IMTAPCTRN.SearchByBatchNo
        DataFile.PutBatchNo(lBatchNo)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPCTRN.PopulateKey2
        DataFile.WriteBatchNo()
    End Sub
    ''' <summary>
    ''' Key 3 pairs a cost code with a date, in the order cost code, then date.
    ''' </summary>
    Public Sub SearchByKey3(lCostCodeID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey3
        DataFile.PutCostCodeAndDate(lCostCodeID, dTrxDate)
    End Sub
    Public Sub SearchByCostCodeIDTrxDate(lCostCodeID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByCostCodeIDTrxDate
        DataFile.PutCostCodeAndDate(lCostCodeID, dTrxDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPCTRN.PopulateKey3
        DataFile.WriteCostCodeAndDate()
    End Sub
    ''' <summary>
    ''' Key 4 pairs a resource with a date, in the order resource, then date.
    ''' </summary>
    Public Sub SearchByKey4(lResourceID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey4
        DataFile.PutResourceAndDate(lResourceID, dTrxDate)
    End Sub
    Public Sub SearchByResourceIDTrxDate(lResourceID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByResourceIDTrxDate
        DataFile.PutResourceAndDate(lResourceID, dTrxDate)
    End Sub
    Public Sub PopulateKey4() Implements IMTAPCTRN.PopulateKey4
        DataFile.WriteResourceAndDate()
    End Sub
    ''' <summary>
    ''' Key 5 pairs a revenue code with a date, in the order revenue code, then date.
    ''' </summary>
    Public Sub SearchByKey5(lRevCodeID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByKey5
        DataFile.PutRevCodeAndDate(lRevCodeID, dTrxDate)
    End Sub
    Public Sub SearchByRevCodeIDTrxDate(lRevCodeID As Integer, dTrxDate As Integer) Implements IMTAPCTRN.SearchByRevCodeIDTrxDate
        DataFile.PutRevCodeAndDate(lRevCodeID, dTrxDate)
    End Sub
    Public Sub PopulateKey5() Implements IMTAPCTRN.PopulateKey5
        DataFile.WriteRevCodeAndDate()
    End Sub
    ''' <summary>
    ''' Find calls take only a lock type, so they search on whichever key value was last put into
    ''' the table by a SearchBy or PopulateKey call. Record is rebound whether or not the find
    ''' succeeds.
    ''' </summary>
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' FindLast, FindPrevious, FindNext and FindFirst also take no key. Their position comes from
    ''' the table, so the order of calls on the same instance matters.
    ''' </summary>
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCTRN.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Update takes no arguments and writes from the table's current state. Record is not rebound
    ''' afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPCTRN.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPCTRN.Insert
        ' Goes through InsertFromSimilarTable with this instance as the source, so both paths
        ' insert the same way.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPCTRN) As Boolean Implements IMTAPCTRN.InsertFromSimilarTable
        ' Only Table.Record is read, so the source may be another instance with its own table. The
        ' table here is given Table.Record.Clone rather than the source's own object. A Nothing
        ' Table raises a NullReferenceException.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After the insert, Record is taken from this table, so further edits through the
        ' properties apply here rather than to the source instance.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPCTRN.Zap
        ' Returns the table's Zap result as is. Record is left unchanged.
        Zap = DataFile.Zap()
    End Function
End Class
