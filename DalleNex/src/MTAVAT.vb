''' <summary>
''' Wraps VatTable3 behind IMTAVAT. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTAVAT : Implements IMTAVAT
    Dim DataFile As VatTable3
    Friend Record As VatRecord3
    ''' <summary>
    ''' Builds the VatTable3 before any file is opened and takes its record at once, so the
    ''' properties can be read and set on a fresh object; Open, Find and Insert later replace that
    ''' record reference.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New VatTable3
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property reads or writes a field of whichever record Record refers to at that moment,
    ''' so a value set before a Find is not carried over once the Find rebinds Record.
    ''' </summary>
    Public Property sCurrent() As String Implements IMTAVAT.sCurrent
        Get
            sCurrent = Record.sCurrent
        End Get
        Set(ByVal Value As String)
            Record.sCurrent = Value
        End Set
    End Property
    Public Property sIndicator() As String Implements IMTAVAT.sIndicator
        Get
            sIndicator = Record.sIndicator
        End Get
        Set(ByVal Value As String)
            Record.sIndicator = Value
        End Set
    End Property
    Public Property bSysCalced() As Short Implements IMTAVAT.bSysCalced
        Get
            bSysCalced = Record.bSysCalced
        End Get
        Set(ByVal Value As Short)
            Record.bSysCalced = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTAVAT.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property sRetDate() As String Implements IMTAVAT.sRetDate
        Get
            sRetDate = Record.sRetDate
        End Get
        Set(ByVal Value As String)
            Record.sRetDate = Value
        End Set
    End Property
    Public Property sECSLDate() As String Implements IMTAVAT.sECSLDate
        Get
            sECSLDate = Record.sECSLDate
        End Get
        Set(ByVal Value As String)
            Record.sECSLDate = Value
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements IMTAVAT.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Record.dBatchDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Io is stored in the record field InOutFlag; only the public name differs.
    ''' </summary>
    Public Property Io() As String Implements IMTAVAT.Io
        Get
            Io = Record.InOutFlag
        End Get
        Set(ByVal Value As String)
            Record.InOutFlag = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAVAT.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sRef() As String Implements IMTAVAT.sRef
        Get
            sRef = Record.sRef
        End Get
        Set(ByVal Value As String)
            Record.sRef = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTAVAT.sSource
        Get
            sSource = Record.sSource
        End Get
        Set(ByVal Value As String)
            Record.sSource = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAVAT.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property cCost() As Decimal Implements IMTAVAT.cCost
        Get
            cCost = Record.cCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cCost = Value
        End Set
    End Property
    ''' <summary>
    ''' Yen is stored in the record field YenFlag, and the key 2 and key 5 searches take it as their
    ''' first value.
    ''' </summary>
    Public Property Yen() As String Implements IMTAVAT.Yen
        Get
            Yen = Record.YenFlag
        End Get
        Set(ByVal Value As String)
            Record.YenFlag = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTAVAT.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    Public Property sVATNum() As String Implements IMTAVAT.sVATNum
        Get
            sVATNum = Record.sVATNum
        End Get
        Set(ByVal Value As String)
            Record.sVATNum = Value
        End Set
    End Property
    Public Property GoodsOrServices() As String Implements IMTAVAT.GoodsOrServices
        Get
            GoodsOrServices = Record.GoodsOrServices
        End Get
        Set(ByVal Value As String)
            Record.GoodsOrServices = Value
        End Set
    End Property
    Public Property ChangedBy() As String Implements IMTAVAT.ChangedBy
        Get
            ChangedBy = Record.ChangedBy
        End Get
        Set(ByVal Value As String)
            Record.ChangedBy = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTAVAT.dChgDate
        Get
            dChgDate = Record.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Record.dChgDate = Value
        End Set
    End Property
    Public Property cServiceAmt() As Decimal Implements IMTAVAT.cServiceAmt
        Get
            cServiceAmt = Record.cServiceAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cServiceAmt = Value
        End Set
    End Property
    ''' <summary>
    ''' The index x goes straight to the record's cVATAmt indexer, so any range rule for x belongs
    ''' to VatRecord3; this class adds no bounds check.
    ''' </summary>
    Public Property cVATAmt(ByVal x As Integer) As Decimal Implements IMTAVAT.cVATAmt
        Get
            cVATAmt = Record.cVATAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cVATAmt(x) = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed the same way as cVATAmt, with x passed through unchanged to Record.sngVatRate.
    ''' </summary>
    Public Property sngVatRate(ByVal x As Integer) As Single Implements IMTAVAT.sngVatRate
        Get
            sngVatRate = Record.sngVatRate(x)
        End Get
        Set(ByVal Value As Single)
            Record.sngVatRate(x) = Value
        End Set
    End Property
    Public Property sCVATPart() As String Implements IMTAVAT.sCVATPart
        Get
            sCVATPart = Record.sCVATPart
        End Get
        Set(ByVal Value As String)
            Record.sCVATPart = Value
        End Set
    End Property
    Public Property sHasRCSL() As String Implements IMTAVAT.sHasRCSL
        Get
            sHasRCSL = Record.sHasRCSL
        End Get
        Set(ByVal Value As String)
            Record.sHasRCSL = Value
        End Set
    End Property
    Public Property sIsCISTransaction() As String Implements IMTAVAT.sIsCISTransaction
        Get
            sIsCISTransaction = Record.sIsCISTransaction
        End Get
        Set(ByVal Value As String)
            Record.sIsCISTransaction = Value
        End Set
    End Property
    Public Property cCISLabourAmt() As Decimal Implements IMTAVAT.cCISLabourAmt
        Get
            cCISLabourAmt = Record.cCISLabourAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISLabourAmt = Value
        End Set
    End Property
    Public Property cCISMaterialAmt() As Decimal Implements IMTAVAT.cCISMaterialAmt
        Get
            cCISMaterialAmt = Record.cCISMaterialAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISMaterialAmt = Value
        End Set
    End Property
    Public Property cCISOtherTaxableAmt() As Decimal Implements IMTAVAT.cCISOtherTaxableAmt
        Get
            cCISOtherTaxableAmt = Record.cCISOtherTaxableAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISOtherTaxableAmt = Value
        End Set
    End Property
    Public Property RcslAmount() As Decimal Implements IMTAVAT.RcslAmount
        Get
            RcslAmount = Record.RcslAmount
        End Get
        Set(ByVal Value As Decimal)
            Record.RcslAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' Compares the table's Length with the value Record.GetPosition returns and is True only when
    ''' the two are equal; for example, 412 against 412 gives True and 412 against 400 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAVAT.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' The Find, Open, Update and Insert methods return only a Boolean, so this is where a caller
    ''' gets the numeric status that DataFile kept from its last call.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAVAT.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone gets its own new, unopened VatTable3 and a copy of this object's record buffer, so
    ''' it holds field values only; after this object changes, the two no longer share data.
    ''' </summary>
    Public Function Clone() As IMTAVAT Implements IMTAVAT.Clone
        Dim cloned As New MTAVAT
        ' This copy works because Record is Friend; it copies into the buffer of the record that
        ' the new object's constructor obtained.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' The result is whatever VatRecordSize computes from the record; no further arithmetic is done
    ''' here.
    ''' </summary>
    Public Function ComputeCrc() As Integer Implements IMTAVAT.ComputeCrc
        ComputeCrc = Record.VatRecordSize()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAVAT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    ''' <summary>
    ''' Count and Length both come from DataFile and are separate values; Length is the one
    ''' RecordLengthIsValid checks.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTAVAT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAVAT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVAT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' With only DataPath given, the file opens in Normal mode with no transaction id; FileName,
    ''' OpenMode and TrxID go to OpenWithTransaction unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTAVAT.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is rebound whether or not the open succeeded, so fields set on this object before
        ' Open may not be on the record held afterwards.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Close leaves Record as it is, so the last values read can still be used after closing.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAVAT.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 holds the batch number alone. This and SearchByBatch make the same call, and neither
    ''' moves the file position, so a Find must follow before Record changes.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lBatch As Integer) Implements IMTAVAT.SearchByKey0
        DataFile.WriteLBatch(lBatch)
    End Sub
    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTAVAT.SearchByBatch
        DataFile.WriteLBatch(lBatch)
    End Sub
    ''' <summary>
    ''' Builds key 0 from the lBatch already in the record instead of from an argument, for use
    ''' after the fields have been set or a record has been found.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAVAT.PopulateKey0
        DataFile.WriteLBatchFromRecord()
    End Sub
    ''' <summary>
    ''' Key 1 holds the batch date alone; SearchByBatchDate below makes the identical call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal dBatchDate As Integer) Implements IMTAVAT.SearchByKey1
        DataFile.WriteDBatchDate(dBatchDate)
    End Sub
    Public Sub SearchByBatchDate(ByVal dBatchDate As Integer) Implements IMTAVAT.SearchByBatchDate
        DataFile.WriteDBatchDate(dBatchDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTAVAT.PopulateKey1
        DataFile.WriteDBatchDateFromRecord()
    End Sub
    ''' <summary>
    ''' Key 2 is made of YEN, then country, then VAT number, in that order; SearchByYENCountryVATNum
    ''' is the same call under another name.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String) Implements IMTAVAT.SearchByKey2
        DataFile.WriteYenCountryVat(sYEN, sCountry, sVATNum)
    End Sub
    Public Sub SearchByYENCountryVATNum(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String) Implements IMTAVAT.SearchByYENCountryVATNum
        DataFile.WriteYenCountryVat(sYEN, sCountry, sVATNum)
    End Sub
    Public Sub PopulateKey2() Implements IMTAVAT.PopulateKey2
        DataFile.WriteYenCountryVatFromRecord()
    End Sub
    ''' <summary>
    ''' Key 3 is made of the return date string followed by the batch date; both this and
    ''' SearchByRetDateBatchDate pass the two values through unchanged.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sRetDate As String, ByVal dBatchDate As Integer) Implements IMTAVAT.SearchByKey3
        DataFile.WriteCodeAndNumber(sRetDate, dBatchDate)
    End Sub
    Public Sub SearchByRetDateBatchDate(ByVal sRetDate As String, ByVal dBatchDate As Integer) Implements IMTAVAT.SearchByRetDateBatchDate
        DataFile.WriteCodeAndNumber(sRetDate, dBatchDate)
    End Sub
    ''' <summary>
    ''' Takes the key 3 values from the record through WriteRetDateAndBatchDate rather than the call
    ''' the two search methods use.
    ''' </summary>
    Public Sub PopulateKey3() Implements IMTAVAT.PopulateKey3
        DataFile.WriteRetDateAndBatchDate()
    End Sub
    ''' <summary>
    ''' Key 4 is made of sCurrent followed by the batch number, so with a fixed sCurrent the batches
    ''' are ordered by number.
    ''' </summary>
    Public Sub SearchByKey4(ByVal sCurrent As String, ByVal lBatch As Integer) Implements IMTAVAT.SearchByKey4
        DataFile.WriteCurrentAndBatch(sCurrent, lBatch)
    End Sub
    Public Sub SearchByCurrentBatch(ByVal sCurrent As String, ByVal lBatch As Integer) Implements IMTAVAT.SearchByCurrentBatch
        DataFile.WriteCurrentAndBatch(sCurrent, lBatch)
    End Sub
    Public Sub PopulateKey4() Implements IMTAVAT.PopulateKey4
        DataFile.WriteCurrentAndBatchFromRecord()
    End Sub
    ''' <summary>
    ''' Key 5 is made of YEN, then ECSL date, then source; SearchByYENECSLDateSource makes the same
    ''' call.
    ''' </summary>
    Public Sub SearchByKey5(ByVal sYEN As String, ByVal sECSLDate As String, ByVal sSource As String) Implements IMTAVAT.SearchByKey5
        DataFile.WriteYenEcsSource(sYEN, sECSLDate, sSource)
    End Sub
    Public Sub SearchByYENECSLDateSource(ByVal sYEN As String, ByVal sECSLDate As String, ByVal sSource As String) Implements IMTAVAT.SearchByYENECSLDateSource
        DataFile.WriteYenEcsSource(sYEN, sECSLDate, sSource)
    End Sub
    Public Sub PopulateKey5() Implements IMTAVAT.PopulateKey5
        DataFile.WriteYenEcsSourceFromRecord()
    End Sub
    ''' <summary>
    ''' Uses the key last written by a SearchBy or PopulateKey call. LockType defaults to no lock.
    ''' Record is rebound even when the find fails, so check the Boolean result before reading any
    ''' property.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Like FindExact, this returns DataFile's result and then rebinds Record, so on failure the
    ''' properties show whatever GetRecord returns, not a matching row.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Every Find method below follows the same two steps: take DataFile's result, then rebind
    ''' Record; only the DataFile call differs.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean Implements IMTAVAT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Writes through DataFile without rebinding Record, so the object still refers to the record
    ''' it held before the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAVAT.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Passes itself as the source, so its own record is cloned and inserted by the same path used
    ''' for another table.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAVAT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAVAT) As Boolean Implements IMTAVAT.InsertFromSimilarTable
        ' The source's Record is dereferenced here, so Table must not be Nothing; a clone is
        ' handed to the file so that the source object keeps its own record.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinding after the insert makes Record the file's record, even when the source was
        ' another MTAVAT, so later property writes do not reach the source object.
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' ClearTable calls DataFile.Zap and returns its result; Record is not rebound here.
    ''' </summary>
    Public Function ClearTable() As Boolean Implements IMTAVAT.ClearTable
        ClearTable = DataFile.Zap()
    End Function
End Class
