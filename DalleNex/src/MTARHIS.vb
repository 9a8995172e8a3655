Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARHIS
''' Description:   Interface class for the MTARHIS table
''' -----------------------------------------------------------------------------
Public Interface IMTARHIS  'MTARHIS 
	'%TABLE_INIT_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' dTrxPostDate is an Integer held in a declared 3-byte field (16,777,216 distinct values),
	''' as is dWhoPostDate. It is the second part of key 0.
	''' </summary>
	Property dTrxPostDate() As Integer 'Database Field - Length = 3
	Property lBatchNo() As Integer 'Database Field - Length = 4
	Property dWhoPostDate() As Integer 'Database Field - Length = 3
	''' <summary>
	''' sWho holds at most 3 characters.
	''' </summary>
	Property sWho() As String 'Database Field - Length = 3
	''' <summary>
	''' The declared field lengths add up to 17 bytes: 4+3+4+3+3.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARHIS 'Serialise code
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

	Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal dTrxPostDate As Integer)
	''' <summary>
	''' Key 0 takes lUniqueID and then dTrxPostDate. lBatchNo, dWhoPostDate and sWho are not
	''' part of any declared search.
	''' </summary>
	Sub SearchByUniqueIDTrxPostDate(ByVal lUniqueID As Integer, ByVal dTrxPostDate As Integer)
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
	''' The parameter is the concrete MTARHIS class rather than IMTARHIS.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTARHIS) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARHISRecord
''' Description:   Interface class for the MTARHISRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARHISRecord
	'%REC_PROPS_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' This repeats the IMTARHIS fields with the same lengths, 17 bytes in all. Keep both lists
	''' alike.
	''' </summary>
	Property dTrxPostDate() As Integer 'Database Field - Length = 3
	Property lBatchNo() As Integer 'Database Field - Length = 4
	Property dWhoPostDate() As Integer 'Database Field - Length = 3
	Property sWho() As String 'Database Field - Length = 3
	Function Clone() As IMTARHISRecord 'Serialise Code
End Interface
