''' <summary>
''' Wraps FixedAssetTable behind IMTAFART. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAFART : Implements IMTAFART
    ''' <summary>
    ''' Created once in the constructor and never replaced; every open, search, write and count goes
    ''' through this file object.
    ''' </summary>
    Dim DataFile As FixedAssetTable
    Friend Record As AssetJournalRecord
    Public Sub New()
        Try
            DataFile = New FixedAssetTable
            ' Record starts as the new file object's current record, so field properties can be
            ' set before Open or any Find.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' Any failure while creating the file object reaches the caller, so no wrapper is
            ' returned without a DataFile.
            Throw ex
        End Try
    End Sub
    Public Property lUniqueID() As Integer Implements IMTAFART.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property lAssetID() As Integer Implements IMTAFART.lAssetID
        Get
            lAssetID = Record.lAssetID
        End Get
        Set(ByVal Value As Integer)
            Record.lAssetID = Value
        End Set
    End Property
    Public Property sJnlDesc() As String Implements IMTAFART.sJnlDesc
        Get
            sJnlDesc = Record.sJnlDesc
        End Get
        Set(ByVal Value As String)
            Record.sJnlDesc = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAFART.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property cJnlAMT() As Decimal Implements IMTAFART.cJnlAMT
        Get
            ' The interface name cJnlAMT maps to the record's JournalAmount field, and the Decimal
            ' passes through with no rounding here.
            cJnlAMT = Record.JournalAmount
        End Get
        Set(ByVal Value As Decimal)
            Record.JournalAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' The batch date is carried as an Integer, not a Date, and passes through unchanged in both
    ''' directions.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTAFART.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Record.dBatchDate = Value
        End Set
    End Property
    Public Property lJnlType() As Integer Implements IMTAFART.lJnlType
        Get
            lJnlType = Record.lJnlType
        End Get
        Set(ByVal Value As Integer)
            Record.lJnlType = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFART.RecordLengthIsValid
        ' This is an equality test only: True when the file's Length matches what
        ' Record.GetPosition reports. Nothing is adjusted when they differ.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAFART.GetLastError
        ' Read this after a Find, Insert, Update or Open returns False to get the file's own
        ' status code.
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTAFART Implements IMTAFART.Clone
        Dim cloned As New MTAFART
        ' Only the record buffer is copied into a new wrapper. The clone's DataFile is newly
        ' created and never opened, so the clone must be opened before it can find or write.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAFART.CRC
        ' The value is what AssetJournalRecordSize reports for the record Record is bound to at
        ' the time.
        CRC = Record.AssetJournalRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAFART.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAFART.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAFART.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFART.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAFART.Open
        ' Record is not rebound after opening, so it keeps the binding it had from the constructor
        ' or the last Find or Insert.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAFART.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAFART.SearchByKey0
        ' Key 0 is the unique ID, and this is the same call as SearchByUniqueID. Find takes no key
        ' values, so whatever is written here is what it searches on.
        DataFile.WriteKeyUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFART.SearchByUniqueID
        DataFile.WriteKeyUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFART.PopulateKey0
        ' This takes no argument and builds key 0 from the current record, so set lUniqueID before
        ' calling it.
        DataFile.WriteCurrentUniqueId()
    End Sub
    Public Sub SearchByKey1(ByVal lAssetID As Integer) Implements IMTAFART.SearchByKey1
        ' Key 1 is the asset ID, and this matches SearchByAssetID. Call one of them before a Find
        ' on that key.
        DataFile.WriteKeyAssetId(lAssetID)
    End Sub
    Public Sub SearchByAssetID(ByVal lAssetID As Integer) Implements IMTAFART.SearchByAssetID
        DataFile.WriteKeyAssetId(lAssetID)
    End Sub
    Public Sub PopulateKey1() Implements IMTAFART.PopulateKey1
        ' This builds key 1 from the current record, so set lAssetID first.
        DataFile.WriteCurrentAssetId()
    End Sub
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindExact
        ' Record is rebound whether or not the search succeeded, so test the returned Boolean
        ' before reading fields. Every Find below follows the same pattern.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTAFART.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTAFART.Update
        ' No record is passed. The write goes to the file's current record, which is the one
        ' Record was bound to by the last Find or Insert.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFART.Insert
        ' Passing Me sends this wrapper's own record down the same path used for another wrapper's
        ' record.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFART) As Boolean Implements IMTAFART.InsertFromSimilarTable
        ' Only Table.Record is read, so the source wrapper need not be opened. Its record goes
        ' through Clone before it is set on this file.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' This rebinding happens even when the insert fails, so check the result before trusting
        ' the fields.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAFART.Zap
        ' Unlike Find and Insert, this leaves Record bound as it was before the call.
        Zap = DataFile.Zap()
    End Function
End Class
