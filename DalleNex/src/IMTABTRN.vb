' Declares the contract for a bank transaction table wrapper: seven record properties, table-level
' calls, and staging methods for three keys. Key 0 is iBankAcctNo, dStmtDate and iSequence. Key 1
' is iBankAcctNo and lBankID. Key 2 is lBatch alone. Each key has an argument form, a long-named
' twin with the same arguments, and a PopulateKey form that reads the current record.
Option Strict Off
Option Explicit On

Public Interface IMTABTRN
	
    ' Public Properties
    Property iBankAcctNo() As Short
    Property iBatchLine() As Short
    Property lBatch() As Integer
    Property dStmtDate() As Integer
    Property lBankID() As Integer
    Property iSequence() As Short
    Property sUnused() As String
	
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTABTRN
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
	
	
	' Index methods
    Sub SearchByKey0(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short)
    Sub SearchByBankAcctNoStmtDateSequence(ByVal iBankAcctNo As Short, ByVal dStmtDate As Integer, ByVal iSequence As Short)
    Sub PopulateKey0()
	
	
	
    Sub SearchByKey1(ByVal iBankAcctNo As Short, ByVal lBankID As Integer)
    Sub SearchByBankAcctNoBankID(ByVal iBankAcctNo As Short, ByVal lBankID As Integer)
    Sub PopulateKey1()
	
	
    ''' <summary>
    ''' Key 2 has a single part, the batch number lBatch.
    ''' </summary>
    Sub SearchByKey2(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    ''' <summary>
    ''' Fills key 2 from the current record's lBatch.
    ''' </summary>
    Sub PopulateKey2()
	
	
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
    ''' Takes the concrete MTABTRN, so the source record comes from another instance of the same
    ''' class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABTRN) As Boolean
    Function Zap() As Boolean

End Interface
