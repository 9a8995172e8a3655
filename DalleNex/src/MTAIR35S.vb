''' <summary>
''' Wraps Air35Table behind IMTAIR35S. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTAIR35S : Implements IMTAIR35S
    ''' <summary>
    ''' Each instance, including one made by Clone, creates its own Air35Table in the constructor,
    ''' so two instances never share this object.
    ''' </summary>
    Dim DataFile As Air35Table
    ''' <summary>
    ''' The properties read and write through this reference. Open, each Find and
    ''' InsertFromSimilarTable reassign it, so values set before those calls may not be the ones the
    ''' properties show afterwards.
    ''' </summary>
    Friend Record As Air35SummaryRecord
    ''' <summary>
    ''' Binding Record here, before Open, lets properties be set and Clone copy a buffer on an
    ''' unopened table. Any exception from construction reaches the caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New Air35Table
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property lTaxYear() As Integer Implements IMTAIR35S.lTaxYear
        Get
            lTaxYear = Record.lTaxYear
        End Get
        Set(ByVal Value As Integer)
            Record.lTaxYear = Value
        End Set
    End Property
    ''' <summary>
    ''' Five Decimal properties take an index x, which is passed unchanged to the record. Its valid
    ''' range and what happens outside it are decided by Air35SummaryRecord, not here.
    ''' </summary>
    Public Property cQualIncNet(ByVal x As Integer) As Decimal Implements IMTAIR35S.cQualIncNet
        Get
            cQualIncNet = Record.cQualIncNet(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cQualIncNet(x) = Value
        End Set
    End Property
    Public Property cQualIncPaid(ByVal x As Integer) As Decimal Implements IMTAIR35S.cQualIncPaid
        Get
            cQualIncPaid = Record.cQualIncPaid(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cQualIncPaid(x) = Value
        End Set
    End Property
    Public Property cAllowExpNet(ByVal x As Integer) As Decimal Implements IMTAIR35S.cAllowExpNet
        Get
            cAllowExpNet = Record.cAllowExpNet(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cAllowExpNet(x) = Value
        End Set
    End Property
    Public Property cAllowExpVAT(ByVal x As Integer) As Decimal Implements IMTAIR35S.cAllowExpVAT
        Get
            cAllowExpVAT = Record.cAllowExpVAT(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cAllowExpVAT(x) = Value
        End Set
    End Property
    Public Property cAllowExpPaid(ByVal x As Integer) As Decimal Implements IMTAIR35S.cAllowExpPaid
        Get
            cAllowExpPaid = Record.cAllowExpPaid(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cAllowExpPaid(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' The Single is stored as given, with no scaling or rounding here, so callers must agree on
    ''' the scale of the percentage.
    ''' </summary>
    Public Property sngAllowPerc() As Single Implements IMTAIR35S.sngAllowPerc
        Get
            sngAllowPerc = Record.sngAllowPerc
        End Get
        Set(ByVal Value As Single)
            Record.sngAllowPerc = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals Record.GetPosition. A mismatch means the field
    ''' layout read here does not cover the file's reported length exactly.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAIR35S.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' This is the only way to get an error code, since every table call here returns just a
    ''' Boolean.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAIR35S.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone's table is created but not opened here. Only the record buffer is copied across.
    ''' </summary>
    Public Function Clone() As IMTAIR35S Implements IMTAIR35S.Clone
        Dim cloned As New MTAIR35S
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Unlike MTAIR35P, which uses GetLength, this returns Record.GetRecordSize. No field values
    ''' are read.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAIR35S.CRC
        CRC = Record.GetRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAIR35S.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAIR35S.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAIR35S.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAIR35S.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Record is rebound after the open call whether or not it succeeded, so values set before Open
    ''' may not be what the properties show afterwards.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTAIR35S.Open
        Open = DataFile.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IMTAIR35S.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 has a single part. SearchByKey0 and SearchByTaxYear make the same call, so either can
    ''' be used.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lTaxYear As Integer) Implements IMTAIR35S.SearchByKey0
        DataFile.SetTaxYear(lTaxYear)
    End Sub
    Public Sub SearchByTaxYear(ByVal lTaxYear As Integer) Implements IMTAIR35S.SearchByTaxYear
        DataFile.SetTaxYear(lTaxYear)
    End Sub
    ''' <summary>
    ''' This takes no arguments, so the key value comes from the table's LoadTaxYear, not from the
    ''' caller.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAIR35S.PopulateKey0
        DataFile.LoadTaxYear()
    End Sub
    ''' <summary>
    ''' The Boolean comes from the table. Record is rebound even on False. Every Find below does the
    ''' same.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35S.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Update neither passes a record nor rebinds Record.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAIR35S.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAIR35S.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The source's Friend Record is read, so only an MTAIR35S is accepted, and Nothing fails at
    ''' Table.Record.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAIR35S) As Boolean Implements IMTAIR35S.InsertFromSimilarTable
        ' A clone is handed over, so the source's own record object is not given to the table.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinding happens even when Insert returns False.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Record is left as it was after Zap.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAIR35S.Zap
        Zap = DataFile.Zap()
    End Function
End Class
