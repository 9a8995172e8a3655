' Declares the contract for a bank account table wrapper that keeps one current record and exposes
' its fields as typed properties, next to table-level calls. A caller opens the table with Open,
' stages key values with a SearchBy or PopulateKey method, moves with a Find method, and writes
' the current record with Update, Insert or InsertFromSimilarTable. Two keys are declared: key 0
' on iNum, and key 1 on lNLAcct followed by sNLDept. Close ends the session that Open started.
Option Strict Off
Option Explicit On
Public Interface IMTABANK
	
    ' Public Properties
    Property iNum() As Short
    Property sIsActive() As String
    Property sEBanking() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property sReconciled() As String
    Property dLastRecon() As Integer
    Property iBankAcctType() As Short
    Property sSortCode() As String
    Property sAcctNumber() As String
    Property lLastChq() As Integer
    Property sBACSNum() As String
    Property sAccountName() As String
    Property sBankName() As String
    ''' <summary>
    ''' Indexed by x, so each address line is read and written on its own rather than as one joined
    ''' string.
    ''' </summary>
    Property sAddress(ByVal x As Integer) As String
    Property sPostCode() As String
    Property sContact() As String
    Property sTelNo() As String
    Property sEBankingModule() As String
    Property sNotes() As String
    Property cStmtBalance() As Decimal
    Property sIBAN() As String
    Property sBIC() As String
    Property sSepaIbanGenerated() As String
	
	
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTABANK
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
	
	
	' Index methods
    Sub SearchByKey0(ByVal iNum As Short)
    ''' <summary>
    ''' Takes the same argument as SearchByKey0; the name spells out the field that key 0 holds.
    ''' </summary>
    Sub SearchByNum(ByVal iNum As Short)
    ''' <summary>
    ''' Fills key 0 from the current record's own iNum instead of from an argument.
    ''' </summary>
    Sub PopulateKey0()
	
	
	
    Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub PopulateKey1()
	
	
	
	
	' ************************************************************************
	' Low level BTRV function calls
	' ************************************************************************
	
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	
	' ************************************************************************
	' BTRV III functions
	' ************************************************************************
	
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete MTABANK rather than the interface, so the source record comes from
    ''' another instance of the same table class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABANK) As Boolean
    Function Zap() As Boolean
	
End Interface
