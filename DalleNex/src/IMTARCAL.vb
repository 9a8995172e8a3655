Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARCAL
''' Description:   Interface class for the MTARCAL table
''' -----------------------------------------------------------------------------
Public Interface IMTARCAL  'MTARCAL 
	'%TABLE_INIT_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' dPostDate is an Integer held in a declared 3-byte field, which holds 16,777,216 distinct
	''' values.
	''' </summary>
	Property dPostDate() As Integer 'Database Field - Length = 3
	''' <summary>
	''' The two declared fields total 7 bytes: 4 for lUniqueID and 3 for dPostDate.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARCAL 'Serialise code
	Function CRC() As Integer 'Version Control

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer 'Retreives the International record_Count of the disk file 
	ReadOnly Property Length() As Integer 'Retreives the Maximum Record Length of the disk file 

	Function ReIndex() As Boolean 'Reindexes file 
	''' <summary>
	''' OpenMode defaults to btrOpen.Normal and TrxID to TransactionIds.eTrxNone when they are
	''' not passed.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean 'Opens the file 
	Function Close() As Boolean 'Closes the file 
	'%TABLE_OP

	Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal dPostDate As Integer)
	''' <summary>
	''' Key 0 is the only key and covers both fields, lUniqueID first and then dPostDate.
	''' </summary>
	Sub SearchByUniqueIDPostDate(ByVal lUniqueID As Integer, ByVal dPostDate As Integer)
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
	''' The parameter is the concrete MTARCAL class rather than IMTARCAL.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTARCAL) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARCALRecord
''' Description:   Interface class for the MTARCALRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARCALRecord
	'%REC_PROPS_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' Same fields and lengths as IMTARCAL. Keep the two lists alike.
	''' </summary>
	Property dPostDate() As Integer 'Database Field - Length = 3
	Function Clone() As IMTARCALRecord 'Serialise Code
End Interface
