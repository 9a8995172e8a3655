Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARIBD
''' Description:   Interface class for the MTARIBD table
''' -----------------------------------------------------------------------------
Public Interface IMTARIBD  'MTARIBD 
	'%TABLE_INIT_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' iLine is the second part of key 0, after lUniqueID. As a Short it tops out at 32,767.
	''' </summary>
	Property iLine() As Short 'Database Field - Length = 2
	Property sPCode() As String 'Database Field - Length = 21
	Property sDesc() As String 'Database Field - Length = 31
	''' <summary>
	''' sngQty and sngDiscPer are Singles of 4 bytes each, as declared. Binary floating point
	''' cannot hold values such as 0.1 exactly.
	''' </summary>
	Property sngQty() As Single 'Database Field - Length = 4
	''' <summary>
	''' cUnitPrice is a Decimal declared as a 6-byte field, narrower than a Decimal.
	''' </summary>
	Property cUnitPrice() As Decimal 'Database Field - Length = 6
	Property sngDiscPer() As Single 'Database Field - Length = 4
	Property sIsRCSLItem() As String 'Database Field - Length = 1
	''' <summary>
	''' The declared lengths total 73 bytes, 52 of them in sPCode (21) and sDesc (31).
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARIBD 'Serialise code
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

	Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal iLine As Short)
	''' <summary>
	''' Takes the same two arguments as SearchByKey0. Key 0 is the only key.
	''' </summary>
	Sub SearchByUniqueIDLine(ByVal lUniqueID As Integer, ByVal iLine As Short)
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
	''' The parameter is the concrete MTARIBD class rather than IMTARIBD.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTARIBD) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARIBDRecord
''' Description:   Interface class for the MTARIBDRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARIBDRecord
	'%REC_PROPS_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' This repeats the IMTARIBD fields with the same lengths, 73 bytes in all. Keep both lists
	''' alike.
	''' </summary>
	Property iLine() As Short 'Database Field - Length = 2
	Property sPCode() As String 'Database Field - Length = 21
	Property sDesc() As String 'Database Field - Length = 31
	Property sngQty() As Single 'Database Field - Length = 4
	Property cUnitPrice() As Decimal 'Database Field - Length = 6
	Property sngDiscPer() As Single 'Database Field - Length = 4
	Property sIsRCSLItem() As String 'Database Field - Length = 1
	Function Clone() As IMTARIBDRecord 'Serialise Code
End Interface
