''' <summary>
''' Wraps VatTable2 behind IMTACVAT. Record is Friend so that Clone and InsertFromSimilarTable can
''' reach another instance's record; each Find and Insert rebinds it to the file's current record.
''' </summary>
Public Class MTACVAT : Implements IMTACVAT
    ''' <summary>
    ''' The table this class wraps. Every property, key and navigation call below goes either to it
    ''' or to its current record, and the class holds no other state.
    ''' </summary>
    Dim DataFile As VatTable2
    ''' <summary>
    ''' Properties read and write this object directly. Their values are those of whichever record
    ''' was last bound by the constructor, Open, a Find or an insert. After a failed Find they show
    ''' whatever VatTable2.CurrentRecord returns at that moment.
    ''' </summary>
    Friend Record As VatRecord2
    Public Sub New()
        Try
            DataFile = New VatTable2
            ' Binding the record here lets callers set fields on a new instance before Open. That
            ' is how Insert and InsertFromSimilarTable get a filled record to copy.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' Any failure while building the table reaches the caller as an exception, so a failed
            ' New produces no instance.
            Throw ex
        End Try
    End Sub
    Public Property sCurrent() As String Implements IMTACVAT.sCurrent
        Get
            ' Getters and setters only touch the in-memory record. A changed value reaches the
            ' file only through a later Update or Insert.
            sCurrent = Record.sCurrent
        End Get
        Set(ByVal Value As String)
            Record.sCurrent = Value
        End Set
    End Property
    Public Property sIndicator() As String Implements IMTACVAT.sIndicator
        Get
            sIndicator = Record.sIndicator
        End Get
        Set(ByVal Value As String)
            Record.sIndicator = Value
        End Set
    End Property
    Public Property bSysCalced() As Short Implements IMTACVAT.bSysCalced
        Get
            bSysCalced = Record.bSysCalced
        End Get
        Set(ByVal Value As Short)
            Record.bSysCalced = Value
        End Set
    End Property
    Public Property lBatch() As Integer Implements IMTACVAT.lBatch
        Get
            lBatch = Record.lBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lBatch = Value
        End Set
    End Property
    Public Property sRetDate() As String Implements IMTACVAT.sRetDate
        Get
            sRetDate = Record.sRetDate
        End Get
        Set(ByVal Value As String)
            Record.sRetDate = Value
        End Set
    End Property
    Public Property sECSLDate() As String Implements IMTACVAT.sECSLDate
        Get
            sECSLDate = Record.sECSLDate
        End Get
        Set(ByVal Value As String)
            Record.sECSLDate = Value
        End Set
    End Property
    Public Property dBatchDate() As Integer Implements IMTACVAT.dBatchDate
        Get
            dBatchDate = Record.dBatchDate
        End Get
        Set(ByVal Value As Integer)
            Record.dBatchDate = Value
        End Set
    End Property
    Public Property sIO() As String Implements IMTACVAT.sIO
        Get
            ' The interface name sIO maps to the record's InOutFlag field. Code that uses
            ' VatRecord2 directly must use that name.
            sIO = Record.InOutFlag
        End Get
        Set(ByVal Value As String)
            Record.InOutFlag = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTACVAT.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sRef() As String Implements IMTACVAT.sRef
        Get
            sRef = Record.sRef
        End Get
        Set(ByVal Value As String)
            Record.sRef = Value
        End Set
    End Property
    Public Property sSource() As String Implements IMTACVAT.sSource
        Get
            sSource = Record.sSource
        End Get
        Set(ByVal Value As String)
            Record.sSource = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTACVAT.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property cCost() As Decimal Implements IMTACVAT.cCost
        Get
            cCost = Record.cCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cCost = Value
        End Set
    End Property
    Public Property sYEN() As String Implements IMTACVAT.sYEN
        Get
            ' sYEN is stored in the record's CurrencyFlag field. The same kind of value is the
            ' first argument of SearchByKey2 and SearchByKey6.
            sYEN = Record.CurrencyFlag
        End Get
        Set(ByVal Value As String)
            Record.CurrencyFlag = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTACVAT.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    Public Property sVATNum() As String Implements IMTACVAT.sVATNum
        Get
            sVATNum = Record.sVATNum
        End Get
        Set(ByVal Value As String)
            Record.sVATNum = Value
        End Set
    End Property
    Public Property sGS() As String Implements IMTACVAT.sGS
        Get
            ' sGS maps to the record's GoodsServicesFlag field.
            sGS = Record.GoodsServicesFlag
        End Get
        Set(ByVal Value As String)
            Record.GoodsServicesFlag = Value
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTACVAT.sChgWho
        Get
            ' sChgWho maps to the record's ChangedBy field, while dChgDate below keeps the same
            ' name on both sides.
            sChgWho = Record.ChangedBy
        End Get
        Set(ByVal Value As String)
            Record.ChangedBy = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTACVAT.dChgDate
        Get
            dChgDate = Record.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Record.dChgDate = Value
        End Set
    End Property
    Public Property cServiceAmt() As Decimal Implements IMTACVAT.cServiceAmt
        Get
            cServiceAmt = Record.cServiceAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cServiceAmt = Value
        End Set
    End Property
    Public Property cVATAmt(ByVal x As Integer) As Decimal Implements IMTACVAT.cVATAmt
        Get
            ' x is passed straight to the record's indexed cVATAmt with no range check here. The
            ' valid indexes, and what happens outside them, are those of VatRecord2.
            cVATAmt = Record.cVATAmt(x)
        End Get
        Set(ByVal Value As Decimal)
            Record.cVATAmt(x) = Value
        End Set
    End Property
    Public Property sngVatRate(ByVal x As Integer) As Single Implements IMTACVAT.sngVatRate
        Get
            ' Uses the same kind of index as cVATAmt, and it also goes unchecked to VatRecord2.
            sngVatRate = Record.sngVatRate(x)
        End Get
        Set(ByVal Value As Single)
            Record.sngVatRate(x) = Value
        End Set
    End Property
    Public Property lBankAcc() As Integer Implements IMTACVAT.lBankAcc
        Get
            lBankAcc = Record.lBankAcc
        End Get
        Set(ByVal Value As Integer)
            Record.lBankAcc = Value
        End Set
    End Property
    Public Property sBankDep() As String Implements IMTACVAT.sBankDep
        Get
            sBankDep = Record.sBankDep
        End Get
        Set(ByVal Value As String)
            Record.sBankDep = Value
        End Set
    End Property
    Public Property iUnAllocRate() As Short Implements IMTACVAT.iUnAllocRate
        Get
            iUnAllocRate = Record.iUnAllocRate
        End Get
        Set(ByVal Value As Short)
            Record.iUnAllocRate = Value
        End Set
    End Property
    Public Property sIsCISTransaction() As String Implements IMTACVAT.sIsCISTransaction
        Get
            sIsCISTransaction = Record.sIsCISTransaction
        End Get
        Set(ByVal Value As String)
            Record.sIsCISTransaction = Value
        End Set
    End Property
    Public Property cCISLabourAmt() As Decimal Implements IMTACVAT.cCISLabourAmt
        Get
            cCISLabourAmt = Record.cCISLabourAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISLabourAmt = Value
        End Set
    End Property
    Public Property cCISMaterialAmt() As Decimal Implements IMTACVAT.cCISMaterialAmt
        Get
            cCISMaterialAmt = Record.cCISMaterialAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISMaterialAmt = Value
        End Set
    End Property
    Public Property cCISOtherTaxableAmt() As Decimal Implements IMTACVAT.cCISOtherTaxableAmt
        Get
            cCISOtherTaxableAmt = Record.cCISOtherTaxableAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISOtherTaxableAmt = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACVAT.RecordLengthIsValid
        ' Returns True only when the table's Length equals the position the record reports from
        ' GetPosition. For example, a table length of 100 against a record position of 96 gives
        ' False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTACVAT.GetLastError
        ' Find, Insert, Update and the other operations return only a Boolean. This code is how a
        ' caller learns why one of them returned False.
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTACVAT Implements IMTACVAT.Clone
        ' The new instance gets its own VatTable2, which is not opened. Its constructor has
        ' already bound its Record to that table's current record, and that record receives the
        ' copied buffer.
        Dim cloned As New MTACVAT
        ' Copies the raw record buffer in one step rather than field by field. The source record
        ' stays bound to this instance and is not changed.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        ' The clone shares no table with this instance. Its Find and Insert calls act on its own
        ' table, which must be opened on its own.
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTACVAT.CRC
        ' The value is whatever RecordLength reports for the record. No checksum is computed over
        ' the field contents here.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACVAT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACVAT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACVAT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACVAT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTACVAT.Open
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinds after every Open, whether it succeeded or not. Opening can give the table a
        ' different current record, and the properties must not keep writing into the old one.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTACVAT.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Only loads the batch key into the table; nothing is read until a Find follows. For example,
    ''' SearchByKey0(42) followed by FindExact looks for batch 42.
    ''' </summary>
    Public Sub SearchByKey0(lBatch As Integer) Implements IMTACVAT.SearchByKey0
        DataFile.SetBatchNumberKey(lBatch)
    End Sub
    ''' <summary>
    ''' Makes the same call as SearchByKey0; the numbered and named forms can be used
    ''' interchangeably.
    ''' </summary>
    Public Sub SearchByBatch(lBatch As Integer) Implements IMTACVAT.SearchByBatch
        DataFile.SetBatchNumberKey(lBatch)
    End Sub
    Public Sub PopulateKey0() Implements IMTACVAT.PopulateKey0
        ' Fills the batch key from the current record's fields instead of from arguments. Set
        ' lBatch through the property first, then call a Find.
        DataFile.SetBatchNumberKeyFromCurrent()
    End Sub
    ''' <summary>
    ''' dBatchDate is an Integer here, the same type as the dBatchDate property, so a value read
    ''' from a record can be passed back unchanged.
    ''' </summary>
    Public Sub SearchByKey1(dBatchDate As Integer) Implements IMTACVAT.SearchByKey1
        DataFile.SetBatchDateKey(dBatchDate)
    End Sub
    Public Sub SearchByBatchDate(dBatchDate As Integer) Implements IMTACVAT.SearchByBatchDate
        DataFile.SetBatchDateKey(dBatchDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTACVAT.PopulateKey1
        DataFile.SetBatchDateKeyFromCurrent()
    End Sub
    ''' <summary>
    ''' Arguments must be given in key order: sYEN, then country, then VAT number.
    ''' SearchByYENCountryVATNum makes the same call.
    ''' </summary>
    Public Sub SearchByKey2(sYEN As String, sCountry As String, sVATNum As String) Implements IMTACVAT.SearchByKey2
        DataFile.SetVatKey(sYEN, sCountry, sVATNum)
    End Sub
    Public Sub SearchByYENCountryVATNum(sYEN As String, sCountry As String, sVATNum As String) Implements IMTACVAT.SearchByYENCountryVATNum
        DataFile.SetVatKey(sYEN, sCountry, sVATNum)
    End Sub
    Public Sub PopulateKey2() Implements IMTACVAT.PopulateKey2
        ' Takes the three key parts from the current record, so sYEN, sCountry and sVATNum must be
        ' set before this and before the Find that follows.
        DataFile.SetVatKeyFromCurrent()
    End Sub
    ''' <summary>
    ''' Key 3 combines the return date string with the batch date integer, in that order.
    ''' </summary>
    Public Sub SearchByKey3(sRetDate As String, dBatchDate As Integer) Implements IMTACVAT.SearchByKey3
        DataFile.SetRetDateBatchKey(sRetDate, dBatchDate)
    End Sub
    Public Sub SearchByRetDateBatchDate(sRetDate As String, dBatchDate As Integer) Implements IMTACVAT.SearchByRetDateBatchDate
        DataFile.SetRetDateBatchKey(sRetDate, dBatchDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTACVAT.PopulateKey3
        DataFile.SetRetDateBatchKeyFromCurrent()
    End Sub
    ''' <summary>
    ''' Key 4 takes sCurrent first and lBatch second; SearchByCurrentBatch is the same call.
    ''' </summary>
    Public Sub SearchByKey4(sCurrent As String, lBatch As Integer) Implements IMTACVAT.SearchByKey4
        DataFile.SetCurrentBatchKey(sCurrent, lBatch)
    End Sub
    Public Sub SearchByCurrentBatch(sCurrent As String, lBatch As Integer) Implements IMTACVAT.SearchByCurrentBatch
        DataFile.SetCurrentBatchKey(sCurrent, lBatch)
    End Sub
    Public Sub PopulateKey4() Implements IMTACVAT.PopulateKey4
        DataFile.SetCurrentBatchKeyFromCurrent()
    End Sub
    ''' <summary>
    ''' Key 5 has a single part, the ECSL date string.
    ''' </summary>
    Public Sub SearchByKey5(sECSLDate As String) Implements IMTACVAT.SearchByKey5
        DataFile.SetEcslDateKey(sECSLDate)
    End Sub
    Public Sub SearchByECSLDate(sECSLDate As String) Implements IMTACVAT.SearchByECSLDate
        DataFile.SetEcslDateKey(sECSLDate)
    End Sub
    Public Sub PopulateKey5() Implements IMTACVAT.PopulateKey5
        DataFile.SetEcslDateKeyFromCurrent()
    End Sub
    ''' <summary>
    ''' Key 6 pairs sYEN with sRetDate, in that order.
    ''' </summary>
    Public Sub SearchByKey6(sYEN As String, sRetDate As String) Implements IMTACVAT.SearchByKey6
        DataFile.SetYenRetDateKey(sYEN, sRetDate)
    End Sub
    Public Sub SearchByYENRetDate(sYEN As String, sRetDate As String) Implements IMTACVAT.SearchByYENRetDate
        DataFile.SetYenRetDateKey(sYEN, sRetDate)
    End Sub
    Public Sub PopulateKey6() Implements IMTACVAT.PopulateKey6
        DataFile.SetYenRetDateKeyFromCurrent()
    End Sub
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindExact
        ' The result is captured before rebinding, so the Boolean reflects the search itself.
        ' Record is refreshed even when the search fails.
        FindExact = DataFile.FindExact(LockType)
        ' Without this rebinding, the properties would keep reading the record bound earlier, not
        ' the one the search landed on.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindPrevious
        ' FindPrevious and FindNext step from the table's current position, so they follow a
        ' search that has set one.
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACVAT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTACVAT.Update
        ' Update takes no record, so it acts on what the table holds. Record is not rebound
        ' afterwards, so the properties keep showing the same object.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACVAT.Insert
        ' Passing Me sends a plain insert through the same clone-and-bind path used for copying
        ' from another instance.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTACVAT) As Boolean Implements IMTACVAT.InsertFromSimilarTable
        ' The source record is cloned before the table gets it. The table therefore never holds
        ' Table's own Record object, and later writes through Table's properties do not touch the
        ' record handed over here.
        DataFile.UseRecord(Table.Record.Clone)
        ' The insert acts on the clone now held by the table.
        InsertFromSimilarTable = DataFile.Insert()
        ' After the insert, further property writes on this instance go to the table's current
        ' record, not to the record whose fields were copied.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTACVAT.Zap
        ' The call goes straight through to the table, and Record is not rebound, so the
        ' properties still show the record held before Zap.
        Zap = DataFile.Zap()
    End Function
End Class
