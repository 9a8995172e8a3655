''' <summary>
''' Wraps CISTransactionFile behind IMTACISTX. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTACISTX : Implements IMTACISTX
    ''' <summary>
    ''' The file object for this instance, created once in New and never replaced. Every instance,
    ''' including one built by Clone, works against its own CISTransactionFile rather than sharing
    ''' one.
    ''' </summary>
    Dim DataFile As CISTransactionFile
    ''' <summary>
    ''' Every property below reads and writes through this reference, so a property value always
    ''' comes from whichever record Record is bound to at that moment.
    ''' </summary>
    Friend Record As CisPaymentRecord
    Public Sub New()
        Try
            ' The file object is created before Record is bound, because the next line reads its
            ' CurrentRecord.
            DataFile = New CISTransactionFile
            ' Record is bound right after construction, before any Open. Clone relies on this: it
            ' builds a fresh instance and copies into that instance's Record without opening its
            ' file.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            ' Any failure while creating the file or reading its current record propagates to the
            ' caller, so no partially built instance is returned.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property from here to sPayMethod passes straight through to the same-named field of
    ''' Record, with no conversion or validation. Dates such as dRetDate, dPmtDate and dChgDate are
    ''' held as Integer values, not Date.
    ''' </summary>
    Public Property dRetDate() As Integer Implements IMTACISTX.dRetDate
        Get
            dRetDate = Record.dRetDate
        End Get
        Set(ByVal Value As Integer)
            Record.dRetDate = Value
        End Set
    End Property
    Public Property lNamID() As Integer Implements IMTACISTX.lNamID
        Get
            lNamID = Record.lNamID
        End Get
        Set(ByVal Value As Integer)
            Record.lNamID = Value
        End Set
    End Property
    Public Property sChqPrinted() As String Implements IMTACISTX.sChqPrinted
        Get
            sChqPrinted = Record.sChqPrinted
        End Get
        Set(ByVal Value As String)
            Record.sChqPrinted = Value
        End Set
    End Property
    Public Property dPmtDate() As Integer Implements IMTACISTX.dPmtDate
        Get
            dPmtDate = Record.dPmtDate
        End Get
        Set(ByVal Value As Integer)
            Record.dPmtDate = Value
        End Set
    End Property
    Public Property lPmtBatch() As Integer Implements IMTACISTX.lPmtBatch
        Get
            lPmtBatch = Record.lPmtBatch
        End Get
        Set(ByVal Value As Integer)
            Record.lPmtBatch = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTACISTX.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sVerificationStatus() As String Implements IMTACISTX.sVerificationStatus
        Get
            sVerificationStatus = Record.sVerificationStatus
        End Get
        Set(ByVal Value As String)
            Record.sVerificationStatus = Value
        End Set
    End Property
    Public Property sVerificationRef() As String Implements IMTACISTX.sVerificationRef
        Get
            sVerificationRef = Record.sVerificationRef
        End Get
        Set(ByVal Value As String)
            Record.sVerificationRef = Value
        End Set
    End Property
    Public Property sReturnRef() As String Implements IMTACISTX.sReturnRef
        Get
            sReturnRef = Record.sReturnRef
        End Get
        Set(ByVal Value As String)
            Record.sReturnRef = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTACISTX.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property sYEN() As String Implements IMTACISTX.sYEN
        Get
            sYEN = Record.sYEN
        End Get
        Set(ByVal Value As String)
            Record.sYEN = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTACISTX.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    Public Property sUTR() As String Implements IMTACISTX.sUTR
        Get
            sUTR = Record.sUTR
        End Get
        Set(ByVal Value As String)
            Record.sUTR = Value
        End Set
    End Property
    Public Property sChgWho() As String Implements IMTACISTX.sChgWho
        Get
            sChgWho = Record.sChgWho
        End Get
        Set(ByVal Value As String)
            Record.sChgWho = Value
        End Set
    End Property
    Public Property dChgDate() As Integer Implements IMTACISTX.dChgDate
        Get
            dChgDate = Record.dChgDate
        End Get
        Set(ByVal Value As Integer)
            Record.dChgDate = Value
        End Set
    End Property
    Public Property lCISTreatment() As Integer Implements IMTACISTX.lCISTreatment
        Get
            lCISTreatment = Record.lCISTreatment
        End Get
        Set(ByVal Value As Integer)
            Record.lCISTreatment = Value
        End Set
    End Property
    ''' <summary>
    ''' Amounts are Decimal and sngCISRate is Single. Nothing in this class relates cCISAmt to the
    ''' rate or to the allocated amounts, so any such arithmetic is left to callers.
    ''' </summary>
    Public Property cGrossPmtAllocAmt() As Decimal Implements IMTACISTX.cGrossPmtAllocAmt
        Get
            cGrossPmtAllocAmt = Record.cGrossPmtAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cGrossPmtAllocAmt = Value
        End Set
    End Property
    Public Property cVATAllocAmt() As Decimal Implements IMTACISTX.cVATAllocAmt
        Get
            cVATAllocAmt = Record.cVATAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cVATAllocAmt = Value
        End Set
    End Property
    Public Property cCISOtherNonTaxableAllocAmt() As Decimal Implements IMTACISTX.cCISOtherNonTaxableAllocAmt
        Get
            cCISOtherNonTaxableAllocAmt = Record.cCISOtherNonTaxableAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISOtherNonTaxableAllocAmt = Value
        End Set
    End Property
    Public Property cCISOtherTaxableAllocAmt() As Decimal Implements IMTACISTX.cCISOtherTaxableAllocAmt
        Get
            cCISOtherTaxableAllocAmt = Record.cCISOtherTaxableAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISOtherTaxableAllocAmt = Value
        End Set
    End Property
    Public Property sngCISRate() As Single Implements IMTACISTX.sngCISRate
        Get
            sngCISRate = Record.sngCISRate
        End Get
        Set(ByVal Value As Single)
            Record.sngCISRate = Value
        End Set
    End Property
    Public Property cCISAmt() As Decimal Implements IMTACISTX.cCISAmt
        Get
            cCISAmt = Record.cCISAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISAmt = Value
        End Set
    End Property
    Public Property cDiscAmt() As Decimal Implements IMTACISTX.cDiscAmt
        Get
            cDiscAmt = Record.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cDiscAmt = Value
        End Set
    End Property
    Public Property cCISLabourAllocAmt() As Decimal Implements IMTACISTX.cCISLabourAllocAmt
        Get
            cCISLabourAllocAmt = Record.cCISLabourAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISLabourAllocAmt = Value
        End Set
    End Property
    Public Property cCISMaterialsAllocAmt() As Decimal Implements IMTACISTX.cCISMaterialsAllocAmt
        Get
            cCISMaterialsAllocAmt = Record.cCISMaterialsAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            Record.cCISMaterialsAllocAmt = Value
        End Set
    End Property
    Public Property sPayMethod() As String Implements IMTACISTX.sPayMethod
        Get
            sPayMethod = Record.sPayMethod
        End Get
        Set(ByVal Value As String)
            Record.sPayMethod = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the file's Length equals the position reported by the record's
    ''' GetPosition. Any difference between the two, in either direction, gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTACISTX.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' Find, Update, Insert and the other file calls here return only a Boolean. This is where a
    ''' caller can read the file's error code after one of them returns False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTACISTX.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' Returns a new, separate instance whose record holds a copy of this record's buffer. Its file
    ''' is created in New and never opened here, so Open must be called on the clone before any Find
    ''' or Insert.
    ''' </summary>
    Public Function Clone() As IMTACISTX Implements IMTACISTX.Clone
        Dim cloned As New MTACISTX
        ' The copy is read from Record._recordBuffer2 of this instance. Only that buffer is passed
        ' to CopyFrom, so the clone's file state is left untouched.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns the record's RecordLength value directly. No checksum is computed in this method.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTACISTX.CRC
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACISTX.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACISTX.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACISTX.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    ''' <summary>
    ''' Passes straight through to the file. Record is not rebound afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTACISTX.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Takes its defaults for the optional arguments from the DalleNex enums: Normal open mode and
    ''' no transaction. All four values are passed unchanged to OpenWithTransaction.
    ''' </summary>
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTACISTX.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is rebound even when the open fails, so after a False result the properties read
        ' whatever CurrentRecord then holds.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Record is not rebound on close, so it stays bound to the last record that was current.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTACISTX.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByPmtBatch are identical; both pass the batch number to
    ''' WritePaymentBatch. No find is performed and Record is not rebound, so a Find call is still
    ''' needed to move to a record.
    ''' </summary>
    Public Sub SearchByKey0(lPmtBatch As Integer) Implements IMTACISTX.SearchByKey0
        DataFile.WritePaymentBatch(lPmtBatch)
    End Sub
    Public Sub SearchByPmtBatch(lPmtBatch As Integer) Implements IMTACISTX.SearchByPmtBatch
        DataFile.WritePaymentBatch(lPmtBatch)
    End Sub
    ''' <summary>
    ''' Takes no arguments, unlike SearchByKey0. It calls the FromRecord variant of the batch-key
    ''' write, so it pairs with values already set on the record.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTACISTX.PopulateKey0
        DataFile.WritePaymentBatchFromRecord()
    End Sub
    ''' <summary>
    ''' SearchByKey1 and SearchByNamIDPmtDate are identical; both pass lNamID and dPmtDate to
    ''' WriteNamePaymentDate in that order.
    ''' </summary>
    Public Sub SearchByKey1(lNamID As Integer, dPmtDate As Integer) Implements IMTACISTX.SearchByKey1
        DataFile.WriteNamePaymentDate(lNamID, dPmtDate)
    End Sub
    Public Sub SearchByNamIDPmtDate(lNamID As Integer, dPmtDate As Integer) Implements IMTACISTX.SearchByNamIDPmtDate
        DataFile.WriteNamePaymentDate(lNamID, dPmtDate)
    End Sub
    Public Sub PopulateKey1() Implements IMTACISTX.PopulateKey1
        DataFile.WriteNamePaymentDateFromRecord()
    End Sub
    ''' <summary>
    ''' SearchByKey2 and SearchByRetDatePmtDate are identical. The return date comes before the
    ''' payment date in the call to WriteReturnPaymentDates.
    ''' </summary>
    Public Sub SearchByKey2(dRetDate As Integer, dPmtDate As Integer) Implements IMTACISTX.SearchByKey2
        DataFile.WriteReturnPaymentDates(dRetDate, dPmtDate)
    End Sub
    Public Sub SearchByRetDatePmtDate(dRetDate As Integer, dPmtDate As Integer) Implements IMTACISTX.SearchByRetDatePmtDate
        DataFile.WriteReturnPaymentDates(dRetDate, dPmtDate)
    End Sub
    Public Sub PopulateKey2() Implements IMTACISTX.PopulateKey2
        DataFile.WriteReturnPaymentDatesFromRecord()
    End Sub
    ''' <summary>
    ''' SearchByKey3 and SearchByPmtDate are identical; both write only the payment date.
    ''' </summary>
    Public Sub SearchByKey3(dPmtDate As Integer) Implements IMTACISTX.SearchByKey3
        DataFile.WritePaymentDate(dPmtDate)
    End Sub
    Public Sub SearchByPmtDate(dPmtDate As Integer) Implements IMTACISTX.SearchByPmtDate
        DataFile.WritePaymentDate(dPmtDate)
    End Sub
    Public Sub PopulateKey3() Implements IMTACISTX.PopulateKey3
        DataFile.WritePaymentDateFromRecord()
    End Sub
    ''' <summary>
    ''' SearchByKey4 and SearchByNamIDChqPrintedPmtDate are identical. The order passed to
    ''' WriteChequePrintedKey is name ID, cheque-printed flag, then payment date.
    ''' </summary>
    Public Sub SearchByKey4(lNamID As Integer, sChqPrinted As String, dPmtDate As Integer) Implements IMTACISTX.SearchByKey4
        DataFile.WriteChequePrintedKey(lNamID, sChqPrinted, dPmtDate)
    End Sub
    Public Sub SearchByNamIDChqPrintedPmtDate(lNamID As Integer, sChqPrinted As String, dPmtDate As Integer) Implements IMTACISTX.SearchByNamIDChqPrintedPmtDate
        DataFile.WriteChequePrintedKey(lNamID, sChqPrinted, dPmtDate)
    End Sub
    Public Sub PopulateKey4() Implements IMTACISTX.PopulateKey4
        DataFile.WriteChequePrintedKeyFromRecord()
    End Sub
    ''' <summary>
    ''' Each Find method has the same shape: the lock type defaults to btrLock.None and is passed
    ''' through, the file's result is returned, and Record is then rebound. The rebind happens even
    ''' when the result is False.
    ''' </summary>
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' FindLast and FindFirst take no key values of their own. They use only the lock type, with no
    ''' SearchBy or PopulateKey call needed beforehand in this class.
    ''' </summary>
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACISTX.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Calls the file with no record argument and does not rebind Record. Property changes reach
    ''' the file only through whatever record the file itself holds.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTACISTX.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Inserting this instance is the same path as inserting from another instance, with Me as the
    ''' source.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTACISTX.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Copies any MTACISTX's current record into this instance's file. The source keeps its own
    ''' file and record unchanged.
    ''' </summary>
    Public Function InsertFromSimilarTable(Table As MTACISTX) As Boolean Implements IMTACISTX.InsertFromSimilarTable
        ' A clone of the source record is handed to SetRecord, rather than the source's Record
        ' itself, so this file never holds a reference to another instance's record object.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinding after the insert, even on failure, keeps this instance's properties pointing
        ' at its own file's current record, never at the source's.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes straight through to the file, and Record is not rebound, so the properties keep
    ''' reading the record bound before the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTACISTX.Zap
        Zap = DataFile.Zap()
    End Function
End Class
