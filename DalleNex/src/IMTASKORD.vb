Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTASKORD
''' Description:   Interface class for the MTASKORD table
''' -----------------------------------------------------------------------------
Public Interface IMTASKORD  'MTASKORD 
	'%TABLE_INIT_INTERFACE

	Property sCode() As String 'Database Field - Length = 12
	Property sPCode() As String 'Database Field - Length = 21
	Property sDesc() As String 'Database Field - Length = 31
	''' <summary>
	''' iLine is the second part of key 0, after sCode. As a Short it tops out at 32,767.
	''' </summary>
	Property iLine() As Short 'Database Field - Length = 2
	''' <summary>
	''' sByteAlign takes 1 byte between iLine and sngQty in the declared layout. Removing it
	''' shifts sngQty and sngDiscPerc.
	''' </summary>
	Property sByteAlign() As String 'Database Field - Length = 1
	''' <summary>
	''' sngQty and sngDiscPerc are 4-byte Singles. Binary floating point cannot hold values such
	''' as 0.1 exactly.
	''' </summary>
	Property sngQty() As Single 'Database Field - Length = 4
	Property sngDiscPerc() As Single 'Database Field - Length = 4
	''' <summary>
	''' The declared lengths total 75 bytes: 12+21+31+2+1+4+4.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTASKORD 'Serialise code
	Function CRC() As Integer 'Version Control

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer 'Retreives the International record_Count of the disk file 
	ReadOnly Property Length() As Integer 'Retreives the Maximum Record Length of the disk file 

	Function ReIndex() As Boolean 'Reindexes file 
	''' <summary>
	''' OpenMode defaults to btrOpen.Normal and TrxID to TransactionIds.eTrxNone.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean 'Opens the file 
	Function Close() As Boolean 'Closes the file 
	'%TABLE_OP

	Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Short)
	''' <summary>
	''' Takes the same two arguments as SearchByKey0. Key 0 is the only key.
	''' </summary>
	Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Short)
	Sub PopulateKey0()
	Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
	Function Update() As Boolean
	Function Insert() As Boolean
	''' <summary>
	''' The parameter is the concrete MTASKORD class rather than IMTASKORD.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTASKORD) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTASKORDRecord
''' Description:   Interface class for the MTASKORDRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTASKORDRecord
	'%REC_PROPS_INTERFACE

	Property sCode() As String 'Database Field - Length = 12
	''' <summary>
	''' This repeats the IMTASKORD fields with the same lengths, 75 bytes in all. Keep both
	''' lists alike.
	''' </summary>
	Property sPCode() As String 'Database Field - Length = 21
	Property sDesc() As String 'Database Field - Length = 31
	Property iLine() As Short 'Database Field - Length = 2
	Property sByteAlign() As String 'Database Field - Length = 1
	Property sngQty() As Single 'Database Field - Length = 4
	Property sngDiscPerc() As Single 'Database Field - Length = 4
	Function Clone() As IMTASKORDRecord 'Serialise Code
End Interface
