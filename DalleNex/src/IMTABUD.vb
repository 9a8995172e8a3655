' Declares the contract for a table wrapper whose record holds five fields: sType, sCode,
' sProdCode, lNLAcct and sNLDept. Three keys are declared: key 0 on sType and sCode, key 1 on
' sType and sProdCode, and key 2 on lNLAcct and sNLDept. Callers stage a key, call a Find method,
' then read the properties or write with Update or Insert.
Option Strict Off
Option Explicit On
Public Interface IMTABUD
	
    ' Public Properties
    Property sType() As String
    Property sCode() As String
    Property sProdCode() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
	
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTABUD
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
	
	
	' Index methods
    Sub SearchByKey0(ByVal sType As String, ByVal sCode As String)
    Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String)
    Sub PopulateKey0()
	
	
    ''' <summary>
    ''' Keys 0 and 1 share sType as their first part and differ only in the second part.
    ''' </summary>
    Sub SearchByKey1(ByVal sType As String, ByVal sProdCode As String)
    Sub SearchByTypeProdCode(ByVal sType As String, ByVal sProdCode As String)
    Sub PopulateKey1()
	
	
    ''' <summary>
    ''' Key 2 is the only key that does not start with sType.
    ''' </summary>
    Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String)
    Sub SearchByNLAcctNLDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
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
    ''' Takes the concrete MTABUD, so the record to insert comes from another instance of the same
    ''' class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTABUD) As Boolean
    Function Zap() As Boolean
	
End Interface
