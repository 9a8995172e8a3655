''' <summary>
''' Wraps a TrnTable data file and exposes one interest-transaction row through IMTAITRN. New builds
''' the data file and takes Record from its CurrentRecord. The field properties read and write that
''' Record, while sTrxRef is held only in this wrapper. Three keys are offered, each as a
''' SearchByKey call, a named alias making the same call, and a PopulateKey call. Every Find and
''' Insert reloads Record from CurrentRecord, while Update, Zap and ReIndex act on the data file
''' alone.
''' </summary>
Public Class MTAITRN : Implements IMTAITRN
    ''' <summary>
    ''' Each MTAITRN has its own TrnTable, built in New, and that includes copies made by Clone.
    ''' </summary>
    Dim DataFile As TrnTable
    ''' <summary>
    ''' Friend lets Clone and InsertFromSimilarTable read another MTAITRN's row. This reference is
    ''' swapped for DataFile.CurrentRecord after every Find and after Insert.
    ''' </summary>
    Friend Record As InterestTransactionRecord
    Private _trxRef As String = String.Empty
    Public Sub New()
        Try
            DataFile = New TrnTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The field properties pass straight through to Record with no validation. Ranges and widths
    ''' are whatever InterestTransactionRecord enforces.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTAITRN.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property dCalcDate() As Integer Implements IMTAITRN.dCalcDate
        Get
            dCalcDate = Record.dCalcDate
        End Get
        Set(ByVal Value As Integer)
            Record.dCalcDate = Value
        End Set
    End Property
    ''' <summary>
    ''' The class property is named sInvNum, but it implements the interface member XXXsInvNum. Code
    ''' holding an IMTAITRN must use that name to reach the same field.
    ''' </summary>
    Public Property sInvNum() As String Implements IMTAITRN.XXXsInvNum
        Get
            sInvNum = Record.sInvNum
        End Get
        Set(ByVal Value As String)
            Record.sInvNum = Value
        End Set
    End Property
    Public Property dInvDate() As Integer Implements IMTAITRN.dInvDate
        Get
            dInvDate = Record.dInvDate
        End Get
        Set(ByVal Value As Integer)
            Record.dInvDate = Value
        End Set
    End Property
    Public Property lInvBatch() As Integer Implements IMTAITRN.lInvBatch
        Get
            lInvBatch = Record.lInvBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lInvBatch = Value
        End Set
    End Property
    Public Property cInvOSBal() As Decimal Implements IMTAITRN.cInvOSBal
        Get
            cInvOSBal = Record.cInvOSBal
        End Get
        Set(ByVal Value As Decimal)
            Record.cInvOSBal = Value
        End Set
    End Property
    ''' <summary>
    ''' The rate is a Single, while the balance and interest amount beside it are Decimal. Nothing
    ''' here computes cInterestAmt from cInvOSBal, this rate or iNoDays, so each of these is set by
    ''' the caller.
    ''' </summary>
    Public Property sngInterestRate() As Single Implements IMTAITRN.sngInterestRate
        Get
            sngInterestRate = Record.sngInterestRate
        End Get
        Set(ByVal Value As Single)
            Record.sngInterestRate = Value
        End Set
    End Property
    Public Property cInterestAmt() As Decimal Implements IMTAITRN.cInterestAmt
        Get
            cInterestAmt = Record.cInterestAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cInterestAmt = Value
        End Set
    End Property
    Public Property dDateFrom() As Integer Implements IMTAITRN.dDateFrom
        Get
            dDateFrom = Record.dDateFrom
        End Get
        Set(ByVal Value As Integer)
            Record.dDateFrom = Value
        End Set
    End Property
    Public Property dDateTo() As Integer Implements IMTAITRN.dDateTo
        Get
            dDateTo = Record.dDateTo
        End Get
        Set(ByVal Value As Integer)
            Record.dDateTo = Value
        End Set
    End Property
    ''' <summary>
    ''' iNoDays is stored as a Short and is not derived here from dDateFrom and dDateTo. It holds
    ''' whatever was last assigned, even if that no longer matches the date range.
    ''' </summary>
    Public Property iNoDays() As Short Implements IMTAITRN.iNoDays
        Get
            iNoDays = Record.iNoDays
        End Get
        Set(ByVal Value As Short)
            Record.iNoDays = Value
        End Set
    End Property
    Public Property iLinum() As Short Implements IMTAITRN.iLinum
        Get
            iLinum = Record.iLinum
        End Get
        Set(ByVal Value As Short)
            Record.iLinum = Value
        End Set
    End Property
    ''' <summary>
    ''' The interest record has no place for a transaction reference, so the wrapper holds it: it
    ''' is not written to the file, and a Find or Clone does not carry it.
    ''' </summary>
    Public Property sTrxRef() As String Implements IMTAITRN.sTrxRef
        Get
            sTrxRef = _trxRef
        End Get
        Set(ByVal Value As String)
            _trxRef = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 120 against
    ''' 120 gives True, and any difference gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAITRN.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Overloads Function GetLastError() As Integer Implements IMTAITRN.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new wrapper runs New, so it gets its own TrnTable on which Open has not been called.
    ''' Only the record buffer is copied into it, and its sTrxRef starts at String.Empty from the
    ''' field initializer.
    ''' </summary>
    Public Function Clone() As IMTAITRN Implements IMTAITRN.Clone
        Dim cloned As New MTAITRN
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAITRN.CRC
        CRC = Record.RecordLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAITRN.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAITRN.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAITRN.Length
        Get
            Length = DataFile.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTAITRN.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function

    ''' <summary>
    ''' Delegates to OpenForTransaction with all four arguments as given and returns its Boolean
    ''' unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAITRN.Open
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IMTAITRN.Close
        Close = DataFile.Close
    End Function

    ''' <summary>
    ''' SearchByKey0 and SearchByBatchLinum make the identical call, with the batch before the line
    ''' number. Record is left untouched until a Find runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByKey0
        DataFile.WriteBatchLinumRecord(lBatch, iLinum)
    End Sub
    Public Sub SearchByBatchLinum(ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByBatchLinum
        DataFile.WriteBatchLinumRecord(lBatch, iLinum)
    End Sub
    Public Sub PopulateKey0() Implements IMTAITRN.PopulateKey0
        DataFile.WriteCurrentRecord()
    End Sub
    ''' <summary>
    ''' Key 1 is built from the invoice batch alone, so one value is passed here. Keys 0 and 2 take
    ''' two and three values.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lInvBatch As Integer) Implements IMTAITRN.SearchByKey1
        DataFile.WriteBatchRecord(lInvBatch)
    End Sub
    Public Sub SearchByInvBatch(ByVal lInvBatch As Integer) Implements IMTAITRN.SearchByInvBatch
        DataFile.WriteBatchRecord(lInvBatch)
    End Sub
    ''' <summary>
    ''' PopulateKey1 takes no arguments, so PutInvBatchRecord supplies the key inside the data file
    ''' rather than from a passed batch.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTAITRN.PopulateKey1
        DataFile.PutInvBatchRecord()
    End Sub
    ''' <summary>
    ''' Arguments go in the order calculation date, batch, line number, as WriteCalcRecord takes
    ''' them, and SearchByCalcDateBatchLinum makes the same call.
    ''' </summary>
    Public Sub SearchByKey2(ByVal dCalcDate As Integer, ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByKey2
        DataFile.WriteCalcRecord(dCalcDate, lBatch, iLinum)
    End Sub
    Public Sub SearchByCalcDateBatchLinum(ByVal dCalcDate As Integer, ByVal lBatch As Integer, ByVal iLinum As Short) Implements IMTAITRN.SearchByCalcDateBatchLinum
        DataFile.WriteCalcRecord(dCalcDate, lBatch, iLinum)
    End Sub
    Public Sub PopulateKey2() Implements IMTAITRN.PopulateKey2
        DataFile.WriteCalcDateRecord()
    End Sub

    ''' <summary>
    ''' Each Find returns the data file's Boolean and then replaces Record from CurrentRecord even
    ''' when the find fails. Check the result before reading fields.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAITRN.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function

    ''' <summary>
    ''' Update passes no record to the data file and does not reload Record afterward.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAITRN.Update
        Update = DataFile.Update()
    End Function

    Public Function Insert() As Boolean Implements IMTAITRN.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The data file receives Table.Record.Clone, inserts it, and Record is then reloaded from
    ''' CurrentRecord whether or not the insert succeeded. Insert calls this with Me, so another
    ''' MTAITRN's row can be written through this file the same way.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAITRN) As Boolean Implements IMTAITRN.InsertFromSimilarTable
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.CurrentRecord
    End Function

    ''' <summary>
    ''' Zap delegates to the data file and does not reload Record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAITRN.Zap
        Zap = DataFile.Zap()
    End Function

End Class
