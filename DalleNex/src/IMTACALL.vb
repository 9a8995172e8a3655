' Declares the contract for a table wrapper whose record carries an ID, a date, a time, a batch, a
' type, a code and notes. Key 0 is lCallID. Key 1 is sCallType, sCode, dDate and tTime. Key 2 is
' lBatch, dDate and tTime. Callers stage a key, call a Find method, then read the properties or
' write with Update or Insert.
Option Strict Off
Option Explicit On
Public Interface IMTACALL
    ' Public Properties

    Property lCallID() As Integer
    Property dDate() As Integer
    ''' <summary>
    ''' Date and time are both Integer fields, and keys 1 and 2 both end with dDate followed by
    ''' tTime.
    ''' </summary>
    Property tTime() As Integer
    Property lBatch() As Integer
    Property sCallType() As String
    Property sCode() As String
    Property sMethodType() As String
    Property sWho() As String
    Property sNotes() As String
    Property sUnused() As String
	
	
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTACALL
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As eTrxIDs = eTrxIDs.eTrxNone) As Boolean
    Function Close() As Boolean
	
	
	' Index methods
    Sub SearchByKey0(ByVal lCallID As Integer)
    Sub SearchByCallID(ByVal lCallID As Integer)
    Sub PopulateKey0()
	
	
    ''' <summary>
    ''' Key 1 takes its four parts in key order: sCallType, sCode, dDate, then tTime.
    ''' </summary>
    Sub SearchByKey1(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer)
    Sub SearchByCallTypeCodeDateTime(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer)
    Sub PopulateKey1()
	
	
    ''' <summary>
    ''' Key 2 leads with lBatch, followed by the same dDate and tTime tail as key 1.
    ''' </summary>
    Sub SearchByKey2(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer)
    Sub SearchByBatchDateTime(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer)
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
    ''' Takes the concrete MTACALL, so the record to insert comes from another instance of the same
    ''' class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTACALL) As Boolean
    Function Zap() As Boolean
	
End Interface
