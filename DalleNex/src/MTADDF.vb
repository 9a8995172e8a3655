''' <summary>
''' Wraps DiscountTable behind IMTADDF. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTADDF : Implements IMTADDF
    ''' <summary>
    ''' The discount table this class wraps. Every call below goes either to it or to its current
    ''' record.
    ''' </summary>
    Dim DataFile As DiscountTable
    Friend Record As DiscountRecord
    Public Sub New()
        Try
            DataFile = New DiscountTable
            ' Binding the record here means sSLCode, sPCode and sngDiscPer can be set before Open
            ' and then inserted.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sSLCode() As String Implements IMTADDF.sSLCode
        Get
            ' The accessors only change the in-memory record. The file changes only on Update or
            ' Insert.
            sSLCode = Record.sSLCode
        End Get
        Set(ByVal Value As String)
            Record.sSLCode = Value
        End Set
    End Property
    Public Property sPCode() As String Implements IMTADDF.sPCode
        Get
            sPCode = Record.sPCode
        End Get
        Set(ByVal Value As String)
            Record.sPCode = Value
        End Set
    End Property
    Public Property sngDiscPer() As Single Implements IMTADDF.sngDiscPer
        Get
            sngDiscPer = Record.sngDiscPer
        End Get
        Set(ByVal Value As Single)
            Record.sngDiscPer = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTADDF.RecordLengthIsValid
        ' Returns True when the table's Length equals the record's GetPosition. For example, 40
        ' against 40 gives True and 40 against 36 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTADDF.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTADDF Implements IMTADDF.Clone
        Dim cloned As New MTADDF
        ' Copies the whole record buffer into the new instance's record. That record was bound by
        ' its constructor to its own DiscountTable, which is not opened.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTADDF.CRC
        ' Returns what RecordLength reports for the record; no checksum is computed over the field
        ' contents here.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTADDF.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTADDF.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTADDF.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADDF.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTADDF.Open
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinds whether or not the open succeeded, so the properties never write into a record
        ' the table no longer holds.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTADDF.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(sSLCode As String, sPCode As String) Implements IMTADDF.SearchByKey0
        ' Loads the SL code and then the product code into the key; a Find must follow before
        ' anything is read. SearchBySLCodePCode makes the same call.
        DataFile.SetProductKey(sSLCode, sPCode)
    End Sub
    Public Sub SearchBySLCodePCode(sSLCode As String, sPCode As String) Implements IMTADDF.SearchBySLCodePCode
        DataFile.SetProductKey(sSLCode, sPCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTADDF.PopulateKey0
        ' Builds the same two-part key from the current record's sSLCode and sPCode, so set both
        ' before this call.
        DataFile.SetProductKeyFromCurrent()
    End Sub
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindExact
        ' The search result is captured before rebinding, and Record is refreshed even when the
        ' search fails.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADDF.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTADDF.Update
        ' Nothing is rebound here, so the properties read after Update still show the record that
        ' was current before it.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADDF.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTADDF) As Boolean Implements IMTADDF.InsertFromSimilarTable
        ' A clone of Table's record goes to the table, which keeps the caller's record object
        ' separate from the one inserted.
        DataFile.UseRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After the insert, property writes on this instance go to the table's current record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTADDF.Zap
        Zap = DataFile.Zap()
    End Function
End Class
