''' <summary>
''' Exposes one bank record file through IMTABANK by forwarding every call to a NativeTable held in
''' moWrapper. Field properties read and write _bankRecord, while opening, key searches, finds,
''' writes, re-indexing and zapping go to the wrapper. After Open, each Find and an insert,
''' _bankRecord is fetched again from the wrapper's GetBase, so property calls address whatever the
''' wrapper returns after that call. Update, Zap, Close and the Search methods leave _bankRecord as
''' it is. Search calls pass key values only, and the Find methods that follow return the wrapper's
''' Boolean result before refetching the record.
''' </summary>
Public Class MTABANK
    Implements IMTABANK

#Region "Private Members"
    ''' <summary>
    ''' One NativeTable is created per instance in New and is never reassigned. A clone therefore
    ''' gets its own wrapper, which this class has not opened.
    ''' </summary>
    Private moWrapper As NativeTable
    ''' <summary>
    ''' This field is Friend so that Clone and InsertFromSimilarTable can reach the record of
    ''' another MTABANK instance.
    ''' </summary>
    Friend _bankRecord As BankRecord
#End Region

#Region "Default Constructor"
    ''' <summary>
    ''' The record is taken from the wrapper before any file is opened, so properties can already be
    ''' set on a fresh instance. Any exception from creating the wrapper or reading its base is
    ''' thrown on to the caller.
    ''' </summary>
    Public Sub New()
        Try
            moWrapper = New NativeTable
            _bankRecord = moWrapper.GetBase
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "IMTABANK Properties Read and Write"

    ''' <summary>
    ''' Each property here reads or writes the member of the same name on _bankRecord. No checks,
    ''' trimming or conversion happen at this level.
    ''' </summary>
    Public Property iNum() As Short Implements DalleNex.IMTABANK.iNum
        Get
            iNum = _bankRecord.iNum
        End Get
        Set(ByVal value As Short)
            _bankRecord.iNum = value
        End Set
    End Property

    Public Property sIsActive() As String Implements DalleNex.IMTABANK.sIsActive
        Get
            sIsActive = _bankRecord.sIsActive
        End Get
        Set(ByVal value As String)
            _bankRecord.sIsActive = value
        End Set
    End Property

    Public Property sEBanking() As String Implements DalleNex.IMTABANK.sEBanking
        Get
            sEBanking = _bankRecord.sEBanking
        End Get
        Set(ByVal value As String)
            _bankRecord.sEBanking = value
        End Set
    End Property

    Public Property lNLAcct() As Integer Implements DalleNex.IMTABANK.lNLAcct
        Get
            lNLAcct = _bankRecord.lNLAcct
        End Get
        Set(ByVal value As Integer)
            _bankRecord.lNLAcct = value
        End Set
    End Property

    Public Property sNLDept() As String Implements DalleNex.IMTABANK.sNLDept
        Get
            sNLDept = _bankRecord.sNLDept
        End Get
        Set(ByVal value As String)
            _bankRecord.sNLDept = value
        End Set
    End Property

    Public Property sDesc() As String Implements DalleNex.IMTABANK.sDesc
        Get
            sDesc = _bankRecord.sDesc
        End Get
        Set(ByVal value As String)
            _bankRecord.sDesc = value
        End Set
    End Property

    Public Property sReconciled() As String Implements DalleNex.IMTABANK.sReconciled
        Get
            sReconciled = _bankRecord.sReconciled
        End Get
        Set(ByVal value As String)
            _bankRecord.sReconciled = value
        End Set
    End Property

    Public Property dLastRecon() As Integer Implements DalleNex.IMTABANK.dLastRecon
        Get
            dLastRecon = _bankRecord.dLastRecon
        End Get
        Set(ByVal value As Integer)
            _bankRecord.dLastRecon = value
        End Set
    End Property

    Public Property iBankAcctType() As Short Implements DalleNex.IMTABANK.iBankAcctType
        Get
            iBankAcctType = _bankRecord.iBankAcctType
        End Get
        Set(ByVal value As Short)
            _bankRecord.iBankAcctType = value
        End Set
    End Property

    Public Property sSortCode() As String Implements DalleNex.IMTABANK.sSortCode
        Get
            sSortCode = _bankRecord.sSortCode
        End Get
        Set(ByVal value As String)
            _bankRecord.sSortCode = value
        End Set
    End Property

    Public Property sAcctNumber() As String Implements DalleNex.IMTABANK.sAcctNumber
        Get
            sAcctNumber = _bankRecord.sAcctNumber
        End Get
        Set(ByVal value As String)
            _bankRecord.sAcctNumber = value
        End Set
    End Property

    Public Property lLastChq() As Integer Implements DalleNex.IMTABANK.lLastChq
        Get
            lLastChq = _bankRecord.lLastChq
        End Get
        Set(ByVal value As Integer)
            _bankRecord.lLastChq = value
        End Set
    End Property

    Public Property sBACSNum() As String Implements DalleNex.IMTABANK.sBACSNum
        Get
            sBACSNum = _bankRecord.sBACSNum
        End Get
        Set(ByVal value As String)
            _bankRecord.sBACSNum = value
        End Set
    End Property

    Public Property sAccountName() As String Implements DalleNex.IMTABANK.sAccountName
        Get
            sAccountName = _bankRecord.sAccountName
        End Get
        Set(ByVal value As String)
            _bankRecord.sAccountName = value
        End Set
    End Property

    Public Property sBankName() As String Implements DalleNex.IMTABANK.sBankName
        Get
            sBankName = _bankRecord.sBankName
        End Get
        Set(ByVal value As String)
            _bankRecord.sBankName = value
        End Set
    End Property

    ''' <summary>
    ''' iIndex is passed straight through to _bankRecord.sAddress. The valid range is whatever that
    ''' indexer accepts, and out-of-range handling happens there, not here.
    ''' </summary>
    Public Property sAddress(ByVal iIndex As Integer) As String Implements DalleNex.IMTABANK.sAddress
        Get
            sAddress = _bankRecord.sAddress(iIndex)
        End Get
        Set(ByVal value As String)
            _bankRecord.sAddress(iIndex) = value
        End Set
    End Property

    Public Property sPostcode() As String Implements DalleNex.IMTABANK.sPostcode
        Get
            sPostcode = _bankRecord.sPostcode
        End Get
        Set(ByVal value As String)
            _bankRecord.sPostcode = value
        End Set
    End Property

    Public Property sContact() As String Implements DalleNex.IMTABANK.sContact
        Get
            sContact = _bankRecord.sContact
        End Get
        Set(ByVal value As String)
            _bankRecord.sContact = value
        End Set
    End Property

    Public Property sTelNo() As String Implements DalleNex.IMTABANK.sTelNo
        Get
            sTelNo = _bankRecord.sTelNo
        End Get
        Set(ByVal value As String)
            _bankRecord.sTelNo = value
        End Set
    End Property

    Public Property sEBankingModule() As String Implements DalleNex.IMTABANK.sEBankingModule
        Get
            sEBankingModule = _bankRecord.sEBankingModule
        End Get
        Set(ByVal value As String)
            _bankRecord.sEBankingModule = value
        End Set
    End Property

    Public Property sNotes() As String Implements DalleNex.IMTABANK.sNotes
        Get
            sNotes = _bankRecord.sNotes
        End Get
        Set(ByVal value As String)
            _bankRecord.sNotes = value
        End Set
    End Property

    ''' <summary>
    ''' MarshalAs Currency makes COM callers see the OLE CURRENCY type, a 64-bit integer scaled by
    ''' 10,000, so four decimal places cross the boundary. For example, 12.3456 travels as 123456.
    ''' </summary>
    Public Property cStmtBalance() As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)> Decimal Implements DalleNex.IMTABANK.cStmtBalance
        Get
            cStmtBalance = _bankRecord.cStmtBalance
        End Get
        Set(ByVal value As Decimal)
            _bankRecord.cStmtBalance = value
        End Set
    End Property

    Public Property sIBAN() As String Implements DalleNex.IMTABANK.sIBAN
        Get
            sIBAN = _bankRecord.sIBAN
        End Get
        Set(ByVal value As String)
            _bankRecord.sIBAN = value
        End Set
    End Property

    Public Property sBIC() As String Implements DalleNex.IMTABANK.sBIC
        Get
            sBIC = _bankRecord.sBIC
        End Get
        Set(ByVal value As String)
            _bankRecord.sBIC = value
        End Set
    End Property

    Public Property sSepaIbanGenerated() As String Implements DalleNex.IMTABANK.sSepaIbanGenerated
        Get
            sSepaIbanGenerated = _bankRecord.sSepaIbanGenerated
        End Get
        Set(ByVal value As String)
            _bankRecord.sSepaIbanGenerated = value
        End Set
    End Property


#End Region

#Region "IMTABANK Methods"

    Public Function RecordLengthIsValid() As Boolean Implements DalleNex.IMTABANK.RecordLengthIsValid
        ' Returns False whenever the wrapper's Length and the record's RecLen differ. For example,
        ' a length of 300 against a RecLen of 312 gives False.
        Return moWrapper.Length = _bankRecord.RecLen()
    End Function

    Public Function GetLastError() As Integer Implements DalleNex.IMTABANK.GetLastError
        ' Returns the wrapper's last error code unchanged. It reflects the most recent wrapper
        ' call, not any property access.
        GetLastError = moWrapper.GetLastError
    End Function

    Public Function Clone() As IMTABANK Implements DalleNex.IMTABANK.Clone
        ' The new instance builds its own wrapper and record in New. Only the record bytes are
        ' copied below, so the clone shares no open file with this one.
        Dim oMTABANK As New MTABANK

        ' Copies this record's buffer into the buffer the new instance's constructor took from its
        ' own wrapper.
        oMTABANK._bankRecord.oBuf.CopyFrom(_bankRecord.oBuf)
        Return oMTABANK

    End Function

    Public Function CRC() As Integer Implements DalleNex.IMTABANK.CRC
        ' The check value is computed by _bankRecord. Nothing from the wrapper is involved.
        Return _bankRecord.CRC()
    End Function

    'Recordset Section Methods TableName ,Count ,Length ,ReIndex ,Open ,Close
    Public ReadOnly Property TableName() As String Implements DalleNex.IMTABANK.TableName
        Get
            ' TableName, Count and Length all come from the wrapper and read nothing from
            ' _bankRecord.
            TableName = moWrapper.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements DalleNex.IMTABANK.Count
        Get
            Count = moWrapper.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements DalleNex.IMTABANK.Length
        Get
            Length = moWrapper.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements DalleNex.IMTABANK.ReIndex
        ' Re-indexing is left entirely to the wrapper. _bankRecord is not refetched afterwards.
        ReIndex = moWrapper.ReIndex()
    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements DalleNex.IMTABANK.Open
        ' All four arguments go to the wrapper unchanged. The defaults are an empty FileName,
        ' btrOpen.Normal and eTrxNone.
        Open = moWrapper.Open(DataPath, FileName, OpenMode, TrxID)
        ' _bankRecord is refetched even when Open returns False, so the properties always follow
        ' the wrapper's base after this call.
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function Close() As Boolean Implements DalleNex.IMTABANK.Close
        Close = moWrapper.Close()
    End Function

    'Seek Method SearchByKey0, SearchByNum

    Public Sub SearchByKey0(ByVal iNum As Short) Implements DalleNex.IMTABANK.SearchByKey0
        ' SearchByKey0 and SearchByNum both call the wrapper's SearchByKey0 with the same number,
        ' so either name sets key 0. Neither one refetches _bankRecord.
        moWrapper.SearchByKey0(iNum)
    End Sub

    'Preferred method for seek on index key0
    Public Sub SearchByNum(ByVal iNum As Short) Implements DalleNex.IMTABANK.SearchByNum
        moWrapper.SearchByKey0(iNum)
    End Sub

    'Populate method for seek on index key0
    Public Sub PopulateKey0() Implements DalleNex.IMTABANK.PopulateKey0
        ' Forwards with no argument, leaving the wrapper to fill key 0 itself.
        moWrapper.PopulateKey0()
    End Sub


    'Seek Method SearchByKey1, SearchByNLAcctNLDept

    Public Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements DalleNex.IMTABANK.SearchByKey1
        ' SearchByKey1 and SearchByNLAcctNLDept both pass the account and department to the
        ' wrapper's SearchByKey1 in that order.
        moWrapper.SearchByKey1(lNLAcct, sNLDept)
    End Sub

    'Preferred method for seek on index key1
    Public Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String) Implements DalleNex.IMTABANK.SearchByNLAcctNLDept
        moWrapper.SearchByKey1(lNLAcct, sNLDept)
    End Sub

    'Populate method for seek on index key1
    Public Sub PopulateKey1() Implements DalleNex.IMTABANK.PopulateKey1
        ' Forwards with no argument, leaving the wrapper to fill key 1 itself.
        moWrapper.PopulateKey1()
    End Sub


    'Find Methods: FindLessOrEqual ,FindLessThan ,FindPrevious ,FindExact ,FindNext ,FindLast ,FindFirst  
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindLessOrEqual
        ' Every Find method forwards LockType, btrLock.None by default, then refetches
        ' _bankRecord. The refetch happens even when the find returns False.
        FindLessOrEqual = moWrapper.FindLessOrEqual(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindLessThan
        FindLessThan = moWrapper.FindLessThan(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindLast
        FindLast = moWrapper.FindLast(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindPrevious
        FindPrevious = moWrapper.FindPrevious(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindExact
        FindExact = moWrapper.FindExact(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindNext
        FindNext = moWrapper.FindNext(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindFirst
        FindFirst = moWrapper.FindFirst(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements DalleNex.IMTABANK.FindNearest
        FindNearest = moWrapper.FindNearest(LockType)
        _bankRecord = moWrapper.GetBase
    End Function

    'Write method Update
    Public Function Update() As Boolean Implements DalleNex.IMTABANK.Update
        ' Update does not reassign _bankRecord, so the instance keeps the same record object after
        ' the write.
        Update = moWrapper.Update()
    End Function

    'Write method Insert
    Public Function Insert() As Boolean Implements DalleNex.IMTABANK.Insert
        ' Insert passes Me, so inserting this instance's own record and inserting from another
        ' MTABANK follow the same path.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTABANK) As Boolean
        ' The wrapper's base is replaced with a Clone of the source table's record. The row
        ' written therefore comes from Table's fields, which are this instance's own fields only
        ' when Table is Me.
        moWrapper.SetBase(Table._bankRecord.Clone())

        InsertFromSimilarTable = moWrapper.Insert()
        ' After the insert, _bankRecord is replaced by what GetBase now returns, so the record
        ' object held before the call is no longer the one the properties use.
        _bankRecord = moWrapper.GetBase

    End Function

    'ZAP Method  
    Public Function Zap() As Boolean Implements DalleNex.IMTABANK.Zap
        ' Zap is forwarded to the wrapper, and _bankRecord keeps the record it held before the
        ' call.
        Zap = moWrapper.Zap()
    End Function
#End Region
End Class
