''' <summary>
''' Wraps Ir35PaymentTable behind IMTAIR35P. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTAIR35P : Implements IMTAIR35P
    Dim DataFile As Ir35PaymentTable
    ''' <summary>
    ''' Every property below reads and writes whatever object this field refers to at that moment.
    ''' Each Find and InsertFromSimilarTable reassigns it, so a value set through a property before
    ''' one of those calls may no longer be visible afterwards.
    ''' </summary>
    Friend Record As Ir35PaymentRecord
    ''' <summary>
    ''' Record is bound before any Open, so properties can be set and Clone can copy a buffer on a
    ''' table that has not been opened yet. An exception from building the table goes back to the
    ''' caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New Ir35PaymentTable
            Record = DataFile.GetIr35PaymentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Every property here is a bare pass-through to Record and does no checking of its own; any
    ''' length or range limit on the String, Short, Integer or Decimal fields lies in
    ''' Ir35PaymentRecord.
    ''' </summary>
    Public Property sCurrent() As String Implements IMTAIR35P.sCurrent
        Get
            sCurrent = Record.sCurrent
        End Get
        Set(ByVal Value As String)
            Record.sCurrent = Value
        End Set
    End Property
    Public Property lTaxYear() As Integer Implements IMTAIR35P.lTaxYear
        Get
            lTaxYear = Record.lTaxYear
        End Get
        Set(ByVal Value As Integer)
            Record.lTaxYear = Value
        End Set
    End Property
    Public Property iPeriod() As Short Implements IMTAIR35P.iPeriod
        Get
            iPeriod = Record.iPeriod
        End Get
        Set(ByVal Value As Short)
            Record.iPeriod = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAIR35P.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    ''' <summary>
    ''' dDate is an Integer rather than a Date, so callers pass the date in whatever integer form
    ''' the record stores, and the same form in the key 1 and key 2 searches.
    ''' </summary>
    Public Property dDate() As Integer Implements IMTAIR35P.dDate
        Get
            dDate = Record.dDate
        End Get
        Set(ByVal Value As Integer)
            Record.dDate = Value
        End Set
    End Property
    Public Property lPmtBatch() As Integer Implements IMTAIR35P.lPmtBatch
        Get
            lPmtBatch = Record.lPmtBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lPmtBatch = Value
        End Set
    End Property
    Public Property iPmtAllocLine() As Short Implements IMTAIR35P.iPmtAllocLine
        Get
            iPmtAllocLine = Record.iPmtAllocLine
        End Get
        Set(ByVal Value As Short)
            Record.iPmtAllocLine = Value
        End Set
    End Property
    Public Property lTrxBatch() As Integer Implements IMTAIR35P.lTrxBatch
        Get
            lTrxBatch = Record.lTrxBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lTrxBatch = Value
        End Set
    End Property
    Public Property lSubmitYear() As Integer Implements IMTAIR35P.lSubmitYear
        Get
            lSubmitYear = Record.lSubmitYear
        End Get
        Set(ByVal Value As Integer)
            Record.lSubmitYear = Value
        End Set
    End Property
    Public Property cPmtAmt() As Decimal Implements IMTAIR35P.cPmtAmt
        Get
            cPmtAmt = Record.cPmtAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cPmtAmt = Value
        End Set
    End Property
    Public Property cDiscAmt() As Decimal Implements IMTAIR35P.cDiscAmt
        Get
            cDiscAmt = Record.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cDiscAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals the value Record.GetPosition returns. For example,
    ''' a Length of 64 against a position of 60 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAIR35P.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' Open, Close, the Finds, Update, Insert and Zap return only a Boolean, so this is how a
    ''' caller gets the code behind a False. It must be read before the next table call.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAIR35P.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new instance builds its own table in its constructor, and that table is not opened here.
    ''' Only the raw buffer of this record is copied into the clone's record, so the copy holds the
    ''' same field values.
    ''' </summary>
    Public Function Clone() As IMTAIR35P Implements IMTAIR35P.Clone
        Dim cloned As New MTAIR35P
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' The value is the record's length from Record.GetLength. Nothing in this method reads or
    ''' hashes the field values.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAIR35P.CRC
        CRC = Record.GetLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAIR35P.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAIR35P.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAIR35P.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAIR35P.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Unlike Find and Insert, Open does not reassign Record, so values set through the properties
    ''' before Open stay on the object taken in the constructor.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTAIR35P.Open
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAIR35P.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByCurrentPmtBatchPmtAllocLine make the identical call, so either name
    ''' can be used. The three key parts go through in the order sCurrent, lPmtBatch, iPmtAllocLine.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCurrent As String,  ByVal lPmtBatch As Integer,  ByVal iPmtAllocLine As Short) Implements IMTAIR35P.SearchByKey0
        DataFile.WriteCurrencyPaymentBatch(sCurrent, lPmtBatch, iPmtAllocLine)
    End Sub
    Public Sub SearchByCurrentPmtBatchPmtAllocLine(ByVal sCurrent As String,  ByVal lPmtBatch As Integer,  ByVal iPmtAllocLine As Short) Implements IMTAIR35P.SearchByCurrentPmtBatchPmtAllocLine
        DataFile.WriteCurrencyPaymentBatch(sCurrent, lPmtBatch, iPmtAllocLine)
    End Sub
    ''' <summary>
    ''' This takes no arguments, so the key 0 values come from wherever
    ''' WriteCurrentCurrencyPaymentBatch reads them, not from the caller.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAIR35P.PopulateKey0
        DataFile.WriteCurrentCurrencyPaymentBatch()
    End Sub
    ''' <summary>
    ''' Key 1 has three parts, passed in the order submit year, transaction batch, date.
    ''' SearchBySubmitYearTrxBatchDate is an exact alias.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lSubmitYear As Integer,  ByVal lTrxBatch As Integer,  ByVal dDate As Integer) Implements IMTAIR35P.SearchByKey1
        DataFile.WriteSubmitYearTrxBatchDate(lSubmitYear, lTrxBatch, dDate)
    End Sub
    Public Sub SearchBySubmitYearTrxBatchDate(ByVal lSubmitYear As Integer,  ByVal lTrxBatch As Integer,  ByVal dDate As Integer) Implements IMTAIR35P.SearchBySubmitYearTrxBatchDate
        DataFile.WriteSubmitYearTrxBatchDate(lSubmitYear, lTrxBatch, dDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAIR35P.PopulateKey1
        DataFile.WriteCurrentSubmitYearTrxBatchDate()
    End Sub
    ''' <summary>
    ''' Key 2 is the only key here with four parts and the only one with a String part, sType.
    ''' SearchByTaxYearPeriodTypeDate makes the same call.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer) Implements IMTAIR35P.SearchByKey2
        DataFile.WriteTaxYearPeriodTypeDate(lTaxYear, iPeriod, sType, dDate)
    End Sub
    Public Sub SearchByTaxYearPeriodTypeDate(ByVal lTaxYear As Integer,  ByVal iPeriod As Short,  ByVal sType As String,  ByVal dDate As Integer) Implements IMTAIR35P.SearchByTaxYearPeriodTypeDate
        DataFile.WriteTaxYearPeriodTypeDate(lTaxYear, iPeriod, sType, dDate)
    End Sub
    Public Sub PopulateKey2() Implements IMTAIR35P.PopulateKey2
        DataFile.WriteCurrentTaxYearPeriodTypeDate()
    End Sub
    ''' <summary>
    ''' Key 3 has two parts, and both also appear in key 1. SearchByTrxBatchDate is an exact alias.
    ''' </summary>
    Public Sub SearchByKey3(ByVal lTrxBatch As Integer,  ByVal dDate As Integer) Implements IMTAIR35P.SearchByKey3
        DataFile.WriteTrxBatchDate(lTrxBatch, dDate)
    End Sub
    Public Sub SearchByTrxBatchDate(ByVal lTrxBatch As Integer,  ByVal dDate As Integer) Implements IMTAIR35P.SearchByTrxBatchDate
        DataFile.WriteTrxBatchDate(lTrxBatch, dDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTAIR35P.PopulateKey3
        DataFile.WriteCurrentTrxBatchDate()
    End Sub
    ''' <summary>
    ''' The Boolean comes straight from the table. Record is rebound whether the call succeeded or
    ''' not, so after a False the properties show whatever GetIr35PaymentRecord then returns. All
    ''' eight Finds follow this pattern, with LockType defaulting to None.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAIR35P.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetIr35PaymentRecord
    End Function
    ''' <summary>
    ''' Update hands no record to the table and does not rebind Record, unlike Insert.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAIR35P.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Insert routes through InsertFromSimilarTable with itself as the source, so both paths share
    ''' the same clone, insert and rebind steps.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAIR35P.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The parameter is the concrete MTAIR35P because the Friend Record of the source is read.
    ''' Passing Nothing fails on Table.Record before the table is touched.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAIR35P) As Boolean Implements IMTAIR35P.InsertFromSimilarTable
        ' The table receives a clone of the source record rather than the source object. Later
        ' changes on the source therefore do not reach what was handed over.
        DataFile.SetIr35PaymentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Record is rebound even when Insert returns False, so after this call the properties
        ' reflect the table's record, not the source's.
        Record = DataFile.GetIr35PaymentRecord
    End Function
    ''' <summary>
    ''' The result passes straight through, and Record is not rebound, so the properties keep the
    ''' last values held.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAIR35P.Zap
        Zap = DataFile.Zap()
    End Function
End Class
