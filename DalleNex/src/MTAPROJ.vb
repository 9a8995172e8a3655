''' <summary>
''' Wraps ProjectTable behind IMTAPROJ. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAPROJ : Implements IMTAPROJ
    ''' <summary>
    ''' Target of every key write, Find, Update, Insert and Zap in this class. Its CurrentRecord is
    ''' what Record is rebound to.
    ''' </summary>
    Dim DataFile As ProjectTable
    ''' <summary>
    ''' Every project property reads and writes this object directly, so changes stay in memory
    ''' until Update or Insert writes them through the table.
    ''' </summary>
    Friend Record As ProjectRecord
    ''' <summary>
    ''' Creates a table that has not been opened and binds Record, so a new project can be filled in
    ''' before Open. Construction failures propagate to the caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New ProjectTable
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the product wrapper, the unique ID here is key 0.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAPROJ.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sCode() As String Implements IMTAPROJ.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTAPROJ.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPROJ.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    Public Property lStatusID() As Integer Implements IMTAPROJ.lStatusID
        Get
            lStatusID = Record.lStatusID
        End Get
        Set(ByVal Value As Integer)
            Record.lStatusID = Value
        End Set
    End Property
    ''' <summary>
    ''' Start, end, last-billed and last-cost dates are typed Integer and are passed through with no
    ''' conversion to Date.
    ''' </summary>
    Public Property dStDate() As Integer Implements IMTAPROJ.dStDate
        Get
            dStDate = Record.dStDate
        End Get
        Set(ByVal Value As Integer)
            Record.dStDate = Value
        End Set
    End Property
    Public Property dEdDate() As Integer Implements IMTAPROJ.dEdDate
        Get
            dEdDate = Record.dEdDate
        End Get
        Set(ByVal Value As Integer)
            Record.dEdDate = Value
        End Set
    End Property
    Public Property sSLCode() As String Implements IMTAPROJ.sSLCode
        Get
            sSLCode = Record.sSLCode
        End Get
        Set(ByVal Value As String)
            Record.sSLCode = Value
        End Set
    End Property
    Public Property sCustOrdRef() As String Implements IMTAPROJ.sCustOrdRef
        Get
            sCustOrdRef = Record.sCustOrdRef
        End Get
        Set(ByVal Value As String)
            Record.sCustOrdRef = Value
        End Set
    End Property
    Public Property sAnalysis1() As String Implements IMTAPROJ.sAnalysis1
        Get
            sAnalysis1 = Record.sAnalysis1
        End Get
        Set(ByVal Value As String)
            Record.sAnalysis1 = Value
        End Set
    End Property
    Public Property sAnalysis2() As String Implements IMTAPROJ.sAnalysis2
        Get
            sAnalysis2 = Record.sAnalysis2
        End Get
        Set(ByVal Value As String)
            Record.sAnalysis2 = Value
        End Set
    End Property
    Public Property sAnalysis3() As String Implements IMTAPROJ.sAnalysis3
        Get
            sAnalysis3 = Record.sAnalysis3
        End Get
        Set(ByVal Value As String)
            Record.sAnalysis3 = Value
        End Set
    End Property
    Public Property dLastBilled() As Integer Implements IMTAPROJ.dLastBilled
        Get
            dLastBilled = Record.dLastBilled
        End Get
        Set(ByVal Value As Integer)
            Record.dLastBilled = Value
        End Set
    End Property
    ''' <summary>
    ''' The billed and cost amounts are separate stored fields, each passed straight through. No
    ''' total or profit is computed in this class.
    ''' </summary>
    Public Property cBilledNet() As Decimal Implements IMTAPROJ.cBilledNet
        Get
            cBilledNet = Record.cBilledNet
        End Get
        Set(ByVal Value As Decimal)
            Record.cBilledNet = Value
        End Set
    End Property
    Public Property cBilledVAT() As Decimal Implements IMTAPROJ.cBilledVAT
        Get
            cBilledVAT = Record.cBilledVAT
        End Get
        Set(ByVal Value As Decimal)
            Record.cBilledVAT = Value
        End Set
    End Property
    Public Property cBilledTotal() As Decimal Implements IMTAPROJ.cBilledTotal
        Get
            cBilledTotal = Record.cBilledTotal
        End Get
        Set(ByVal Value As Decimal)
            Record.cBilledTotal = Value
        End Set
    End Property
    Public Property cPriceQuoted() As Decimal Implements IMTAPROJ.cPriceQuoted
        Get
            cPriceQuoted = Record.cPriceQuoted
        End Get
        Set(ByVal Value As Decimal)
            Record.cPriceQuoted = Value
        End Set
    End Property
    Public Property cProfitToDate() As Decimal Implements IMTAPROJ.cProfitToDate
        Get
            cProfitToDate = Record.cProfitToDate
        End Get
        Set(ByVal Value As Decimal)
            Record.cProfitToDate = Value
        End Set
    End Property
    Public Property cTotalBudget() As Decimal Implements IMTAPROJ.cTotalBudget
        Get
            cTotalBudget = Record.cTotalBudget
        End Get
        Set(ByVal Value As Decimal)
            Record.cTotalBudget = Value
        End Set
    End Property
    Public Property dLastCost() As Integer Implements IMTAPROJ.dLastCost
        Get
            dLastCost = Record.dLastCost
        End Get
        Set(ByVal Value As Integer)
            Record.dLastCost = Value
        End Set
    End Property
    Public Property cTotalCost() As Decimal Implements IMTAPROJ.cTotalCost
        Get
            cTotalCost = Record.cTotalCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cTotalCost = Value
        End Set
    End Property
    Public Property sSiteName() As String Implements IMTAPROJ.sSiteName
        Get
            sSiteName = Record.sSiteName
        End Get
        Set(ByVal Value As String)
            Record.sSiteName = Value
        End Set
    End Property
    Public Property sSitePostCode() As String Implements IMTAPROJ.sSitePostCode
        Get
            sSitePostCode = Record.sSitePostCode
        End Get
        Set(ByVal Value As String)
            Record.sSitePostCode = Value
        End Set
    End Property
    Public Property sSiteCountry() As String Implements IMTAPROJ.sSiteCountry
        Get
            sSiteCountry = Record.sSiteCountry
        End Get
        Set(ByVal Value As String)
            Record.sSiteCountry = Value
        End Set
    End Property
    Public Property sSiteContact() As String Implements IMTAPROJ.sSiteContact
        Get
            sSiteContact = Record.sSiteContact
        End Get
        Set(ByVal Value As String)
            Record.sSiteContact = Value
        End Set
    End Property
    Public Property sSiteTelNo() As String Implements IMTAPROJ.sSiteTelNo
        Get
            sSiteTelNo = Record.sSiteTelNo
        End Get
        Set(ByVal Value As String)
            Record.sSiteTelNo = Value
        End Set
    End Property
    Public Property sSiteFaxNo() As String Implements IMTAPROJ.sSiteFaxNo
        Get
            sSiteFaxNo = Record.sSiteFaxNo
        End Get
        Set(ByVal Value As String)
            Record.sSiteFaxNo = Value
        End Set
    End Property
    Public Property sSiteEmail() As String Implements IMTAPROJ.sSiteEmail
        Get
            sSiteEmail = Record.sSiteEmail
        End Get
        Set(ByVal Value As String)
            Record.sSiteEmail = Value
        End Set
    End Property
    ''' <summary>
    ''' Both per-period amounts take a tasAccountingYear and a tasAccountingPeriod and forward them
    ''' unchanged. Which pairs are valid is up to ProjectRecord.
    ''' </summary>
    Public Property cChgAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTAPROJ.cChgAmt
        Get
            cChgAmt = Record.cChgAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cChgAmt(Year, Period) = Value
        End Set
    End Property
    Public Property cRevAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTAPROJ.cRevAmt
        Get
            cRevAmt = Record.cRevAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cRevAmt(Year, Period) = Value
        End Set
    End Property
    Public Property lDefCostCodeID() As Integer Implements IMTAPROJ.lDefCostCodeID
        Get
            lDefCostCodeID = Record.lDefCostCodeID
        End Get
        Set(ByVal Value As Integer)
            Record.lDefCostCodeID = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTAPROJ.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 400 against
    ''' 400 is True, while 400 against 404 is False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPROJ.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' The only source of the table's error code after Open, Find, Insert or Update returns False.
    ''' This class stores no error of its own.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPROJ.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' Makes a new wrapper with its own unopened ProjectTable and copies this record's buffer into
    ''' it.
    ''' </summary>
    Public Function Clone() As IMTAPROJ Implements IMTAPROJ.Clone
        Dim cloned As New MTAPROJ
        ' CopyFrom fills the buffer the clone's constructor already bound; the clone's Record
        ' reference is not replaced.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns Record.RecordLength(); no checksum is calculated here.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPROJ.CRC
        CRC = Record.RecordLength()
    End Function
    ''' <summary>
    ''' TableName, Count and Length are fetched from the table on each read, with nothing cached
    ''' here.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTAPROJ.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPROJ.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPROJ.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    ''' <summary>
    ''' Delegated as is; Record keeps its current binding.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTAPROJ.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' All arguments reach OpenWithTransaction unchanged. Defaults are btrOpen.Normal and
    ''' TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPROJ.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinding happens whether or not the open succeeded. Values set before Open show
        ' afterwards only if the table keeps the same current record object.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Record is not cleared, so the last bound values stay readable after Close.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTAPROJ.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Each key has a numbered and a named search method that call the same Write method, plus a
    ''' PopulateKeyN that takes the value from the record. None of them moves in the file or rebinds
    ''' Record. Key 0 is the unique ID.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAPROJ.SearchByKey0
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAPROJ.SearchByUniqueID
        DataFile.WriteUniqueId(lUniqueID)
    End Sub
    ''' <summary>
    ''' Builds key 0 from the unique ID already in the record instead of from an argument.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPROJ.PopulateKey0
        DataFile.WriteUniqueIdFromRecord()
    End Sub
    ''' <summary>
    ''' Key 1 is the project code.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sCode As String) Implements IMTAPROJ.SearchByKey1
        DataFile.WriteCode(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAPROJ.SearchByCode
        DataFile.WriteCode(sCode)
    End Sub
    Public Sub PopulateKey1() Implements IMTAPROJ.PopulateKey1
        DataFile.WriteCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Key 2 is the integer status ID.
    ''' </summary>
    Public Sub SearchByKey2(ByVal lStatusID As Integer) Implements IMTAPROJ.SearchByKey2
        DataFile.WriteStatusId(lStatusID)
    End Sub
    Public Sub SearchByStatusID(ByVal lStatusID As Integer) Implements IMTAPROJ.SearchByStatusID
        DataFile.WriteStatusId(lStatusID)
    End Sub
    Public Sub PopulateKey2() Implements IMTAPROJ.PopulateKey2
        DataFile.WriteStatusIdFromRecord()
    End Sub
    ''' <summary>
    ''' Key 3 is the SL code held in sSLCode.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sSLCode As String) Implements IMTAPROJ.SearchByKey3
        DataFile.WriteSlCode(sSLCode)
    End Sub
    Public Sub SearchBySLCode(ByVal sSLCode As String) Implements IMTAPROJ.SearchBySLCode
        DataFile.WriteSlCode(sSLCode)
    End Sub
    Public Sub PopulateKey3() Implements IMTAPROJ.PopulateKey3
        DataFile.WriteSlCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Each Find keeps the table's Boolean and then rebinds Record even on failure, so test the
    ''' result before reading properties. LockType defaults to btrLock.None.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same pattern as FindExact; which record qualifies is decided by the table.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same pattern as FindExact, using the table's FindLessThan.
    ''' </summary>
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods.
    ''' </summary>
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods; no position is tracked in this class.
    ''' </summary>
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods; any position used belongs to the table.
    ''' </summary>
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods.
    ''' </summary>
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Same rebinding as the other Find methods; the table decides which record is nearest.
    ''' </summary>
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPROJ.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes no record and does not rebind Record. Edits sit on the object last bound from
    ''' CurrentRecord.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPROJ.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Goes through InsertFromSimilarTable with Me, so inserting this instance and copying from
    ''' another share one path.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPROJ.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Takes the concrete MTAPROJ type because it reads the Friend Record field; Table may be Me.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPROJ) As Boolean Implements IMTAPROJ.InsertFromSimilarTable
        ' The clone of Table's record is set on the table before the insert, because
        ' DataFile.Insert takes no argument and acts on it.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound after the insert whatever the result. When Table is another instance, its own
        ' Record is left untouched.
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Delegated as is; Record is not rebound, so the properties still read the record bound before
    ''' the call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPROJ.Zap
        Zap = DataFile.Zap()
    End Function
End Class
