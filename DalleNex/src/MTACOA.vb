''' <summary>
''' Wraps ChartOfAccountsFile behind IMTACOA. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTACOA : Implements IMTACOA
    ''' <summary>
    ''' The single file object behind this wrapper. It is created in New and never reassigned, so
    ''' every Open, Search, Find, Update and Close acts on it.
    ''' </summary>
    Dim DataFile As ChartOfAccountsFile
    ''' <summary>
    ''' Every property reads or writes through this reference to DataFile.CurrentRecord. Open, the
    ''' Find methods and InsertFromSimilarTable rebind it, so edits always land in the file's
    ''' current record.
    ''' </summary>
    Friend Record As ChartOfAccountsRecord2
    Public Sub New()
        Try
            DataFile = New ChartOfAccountsFile
            ' Binding Record here, before any Open, lets Clone fill a new instance's record even
            ' though that instance's file is never opened.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property lUniqueID() As Integer Implements IMTACOA.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            ' Like every setter in this class, this changes only the in-memory record. Update or
            ' Insert must be called to store it.
            Record.lUniqueID = Value
        End Set
    End Property
    Public Property sCat() As String Implements IMTACOA.sCat
        Get
            ' sCat maps to the record's Category member, so the interface name and the record name
            ' differ.
            sCat = Record.Category
        End Get
        Set(ByVal Value As String)
            Record.Category = Value
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements IMTACOA.lNLAcct
        Get
            lNLAcct = Record.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            Record.lNLAcct = Value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTACOA.sNLDept
        Get
            sNLDept = Record.sNLDept
        End Get
        Set(ByVal Value As String)
            Record.sNLDept = Value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTACOA.sDesc
        Get
            sDesc = Record.sDesc
        End Get
        Set(ByVal Value As String)
            Record.sDesc = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTACOA.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property sDC() As String Implements IMTACOA.sDC
        Get
            ' sDC maps to the record's DebitCredit member rather than to a member of the same
            ' name.
            sDC = Record.DebitCredit
        End Get
        Set(ByVal Value As String)
            Record.DebitCredit = Value
        End Set
    End Property
    Public Property sClosed() As String Implements IMTACOA.sClosed
        Get
            sClosed = Record.sClosed
        End Get
        Set(ByVal Value As String)
            Record.sClosed = Value
        End Set
    End Property
    Public Property sCSIStatus() As String Implements IMTACOA.sCSIStatus
        Get
            sCSIStatus = Record.sCSIStatus
        End Get
        Set(ByVal Value As String)
            Record.sCSIStatus = Value
        End Set
    End Property
    Public Property lAnalType() As Integer Implements IMTACOA.lAnalType
        Get
            lAnalType = Record.lAnalType
        End Get
        Set(ByVal Value As Integer)
            Record.lAnalType = Value
        End Set
    End Property
    Public Property dtLastUpdate() As Double Implements IMTACOA.dtLastUpdate
        Get
            dtLastUpdate = Record.dtLastUpdate
        End Get
        Set(ByVal Value As Double)
            Record.dtLastUpdate = Value
        End Set
    End Property
    ''' <summary>
    ''' Indexed by accounting year and period, so each year-and-period pair holds its own credit
    ''' amount. Both indices go straight to Record.cCrAmt, and this property does no range check of
    ''' its own.
    ''' </summary>
    Public Property cCrAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTACOA.cCrAmt
        Get
            cCrAmt = Record.cCrAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCrAmt(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Debit amounts use the same year-and-period indexing as cCrAmt and are likewise passed
    ''' straight through.
    ''' </summary>
    Public Property cDrAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTACOA.cDrAmt
        Get
            cDrAmt = Record.cDrAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cDrAmt(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Minimum amounts are held per year and period, indexed the same way as cCrAmt.
    ''' </summary>
    Public Property cMinAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTACOA.cMinAmt
        Get
            cMinAmt = Record.cMinAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cMinAmt(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Maximum amounts are held per year and period, indexed the same way as cCrAmt.
    ''' </summary>
    Public Property cMaxAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTACOA.cMaxAmt
        Get
            cMaxAmt = Record.cMaxAmt(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cMaxAmt(Year, Period) = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACOA.RecordLengthIsValid
        ' Returns True only when DataFile.Length equals Record.GetPosition(). For example, 300
        ' against 296 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTACOA.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTACOA Implements IMTACOA.Clone
        ' The new instance builds its own ChartOfAccountsFile, which is not opened, so the clone
        ' cannot reach this instance's open file.
        Dim cloned As New MTACOA
        ' Copies only _recordBuffer2 into the clone's record. No other DataFile state is carried
        ' across.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTACOA.CRC
        ' Returns the value of Record.GetRecordLength(), not a value computed from the amounts or
        ' other fields.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACOA.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACOA.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACOA.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACOA.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTACOA.Open
        ' Omitted arguments arrive as FileName "", OpenMode Normal and TrxID eTrxNone, and all
        ' four are passed through unchanged.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' The opened file may hold a different record object, so Record is rebound here before any
        ' property is used.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTACOA.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' Key 0 has three parts in the order category, account, department. SearchByKey0 and
    ''' SearchByCatNLAcctNLDept both call WriteCategoryAccountDept, so they are interchangeable.
    ''' </summary>
    Public Sub SearchByKey0(sCat As String, lNLAcct As Integer, sNLDept As String) Implements IMTACOA.SearchByKey0
        DataFile.WriteCategoryAccountDept(sCat, lNLAcct, sNLDept)
    End Sub
    Public Sub SearchByCatNLAcctNLDept(sCat As String, lNLAcct As Integer, sNLDept As String) Implements IMTACOA.SearchByCatNLAcctNLDept
        DataFile.WriteCategoryAccountDept(sCat, lNLAcct, sNLDept)
    End Sub
    ''' <summary>
    ''' Takes key 0 from the sCat, lNLAcct and sNLDept already in the current record. Set those
    ''' fields first, then call this, then a Find method.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTACOA.PopulateKey0
        DataFile.WriteCategoryAccountDeptFromRecord()
    End Sub
    ''' <summary>
    ''' Key 1 is the account number alone. It is written to DataFile for the next Find, since the
    ''' Find methods take no key.
    ''' </summary>
    Public Sub SearchByKey1(lNLAcct As Integer) Implements IMTACOA.SearchByKey1
        DataFile.WriteNLAccount(lNLAcct)
    End Sub
    Public Sub SearchByNLAcct(lNLAcct As Integer) Implements IMTACOA.SearchByNLAcct
        DataFile.WriteNLAccount(lNLAcct)
    End Sub
    Public Sub PopulateKey1() Implements IMTACOA.PopulateKey1
        DataFile.WriteNLAccountFromRecord()
    End Sub
    ''' <summary>
    ''' Key 2 has two parts, account then department. Key 4 holds the same two values in the
    ''' opposite order.
    ''' </summary>
    Public Sub SearchByKey2(lNLAcct As Integer, sNLDept As String) Implements IMTACOA.SearchByKey2
        DataFile.WriteNLAccountAndDept(lNLAcct, sNLDept)
    End Sub
    Public Sub SearchByNLAcctNLDept(lNLAcct As Integer, sNLDept As String) Implements IMTACOA.SearchByNLAcctNLDept
        DataFile.WriteNLAccountAndDept(lNLAcct, sNLDept)
    End Sub
    ''' <summary>
    ''' Takes key 2 from the current record's lNLAcct and sNLDept.
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTACOA.PopulateKey2
        DataFile.WriteNLAccountAndDeptFromRecord()
    End Sub
    ''' <summary>
    ''' Key 3 is the description text alone.
    ''' </summary>
    Public Sub SearchByKey3(sDesc As String) Implements IMTACOA.SearchByKey3
        DataFile.WriteDescription(sDesc)
    End Sub
    Public Sub SearchByDesc(sDesc As String) Implements IMTACOA.SearchByDesc
        DataFile.WriteDescription(sDesc)
    End Sub
    Public Sub PopulateKey3() Implements IMTACOA.PopulateKey3
        DataFile.WriteDescriptionFromRecord()
    End Sub
    ''' <summary>
    ''' The argument order here is department first, then account, which is the reverse of
    ''' SearchByKey2. Mixing up the two order conventions would write the values into the wrong key
    ''' parts.
    ''' </summary>
    Public Sub SearchByKey4(sNLDept As String, lNLAcct As Integer) Implements IMTACOA.SearchByKey4
        DataFile.WriteDeptAndNLAccount(sNLDept, lNLAcct)
    End Sub
    Public Sub SearchByNLDeptNLAcct(sNLDept As String, lNLAcct As Integer) Implements IMTACOA.SearchByNLDeptNLAcct
        DataFile.WriteDeptAndNLAccount(sNLDept, lNLAcct)
    End Sub
    ''' <summary>
    ''' Takes key 4 from the record's sNLDept and lNLAcct, in department-then-account order.
    ''' </summary>
    Public Sub PopulateKey4() Implements IMTACOA.PopulateKey4
        DataFile.WriteDeptAndNLAccountFromRecord()
    End Sub
    ''' <summary>
    ''' Key 5 is lUniqueID alone. SearchByKey5 and SearchByUniqueID both call WriteUniqueID, so they
    ''' are interchangeable.
    ''' </summary>
    Public Sub SearchByKey5(lUniqueID As Integer) Implements IMTACOA.SearchByKey5
        DataFile.WriteUniqueID(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(lUniqueID As Integer) Implements IMTACOA.SearchByUniqueID
        DataFile.WriteUniqueID(lUniqueID)
    End Sub
    ''' <summary>
    ''' Takes key 5 from the record's current lUniqueID, so set that property before calling this.
    ''' </summary>
    Public Sub PopulateKey5() Implements IMTACOA.PopulateKey5
        DataFile.WriteUniqueIDFromRecord()
    End Sub
    ''' <summary>
    ''' LockType defaults to btrLock.None. Record is rebound even when the result is False, so the
    ''' properties then reflect whatever the file holds as current.
    ''' </summary>
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Returns the file's result unchanged and only rebinds Record afterwards, the same as the
    ''' other Find methods.
    ''' </summary>
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACOA.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Record is not rebound here. What is written is the file's current record, which is the
    ''' object the setters have been changing.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTACOA.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACOA.Insert
        ' Passing Me routes a table's own insert through the same code as an insert copied from
        ' another table.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTACOA) As Boolean Implements IMTACOA.InsertFromSimilarTable
        ' Reads another instance's Record, which is why Record is Friend. The file is given
        ' Table.Record.Clone, not Table.Record.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebinds Record to the file's current record after the insert. Without this, later
        ' setters and Update would act on the object held before SetRecord.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTACOA.Zap
        ' Zap leaves Record bound as it was.
        Zap = DataFile.Zap()
    End Function
End Class
