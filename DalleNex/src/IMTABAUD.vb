' Declares the contract for an audit table wrapper that holds one current record, exposed as typed
' properties, together with open, search, navigation and write calls. Key 0 is lBatchNo alone. Key
' 1 combines lNLAcct, sNLDept, dLastStmtDate and dBatchDate, in that order. The calling order is
' the same as for the other table wrappers: Open, stage a key with a SearchBy or PopulateKey
' method, call a Find, and write back with Update or Insert.
Option Strict Off
Option Explicit On
Public Interface IMTABAUD
    ' Public Properties

    Property dLastStmtDate() As Integer
    Property lBatchNo() As Integer
    ''' <summary>
    ''' Dates such as dBatchDate, dStmtDate and dUnRecDate are held as Integer fields, not Date
    ''' values.
    ''' </summary>
    Property dBatchDate() As Integer
    Property sLedger() As String
    Property sType() As String
    Property sSubType() As String
    Property sCode() As String
    Property sInvNum() As String
    Property sReconRef() As String
    Property sDesc() As String
    Property cAmt() As Decimal
    Property dStmtDate() As Integer
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sWho() As String
    Property sDeleted() As String
    Property dUnRecDate() As Integer
    Property sUnReconciled() As String
    Property sUnused() As String
	
	
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTABAUD
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
	
	
	' Index methods
    Sub SearchByKey0(ByVal lBatchNo As Integer)
    Sub SearchByBatchNo(ByVal lBatchNo As Integer)
    ''' <summary>
    ''' Fills key 0 from the current record's lBatchNo instead of from an argument.
    ''' </summary>
    Sub PopulateKey0()
	
	
	
    ''' <summary>
    ''' Key 1 is compound, so its four arguments are given in key order; the long-named method below
    ''' takes the same four.
    ''' </summary>
    Sub SearchByKey1(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer, ByVal dBatchDate As Integer)
    Sub SearchByNLAcctNLDeptLastStmtDateBatchDate(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dLastStmtDate As Integer, ByVal dBatchDate As Integer)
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
    ''' Takes the concrete MTABAUD, so the record to insert comes from another instance of the same
    ''' table class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABAUD) As Boolean
    Function Zap() As Boolean

End Interface
