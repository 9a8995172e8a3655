Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTASAUD
''' Description:   Interface class for the MTASAUD table
''' -----------------------------------------------------------------------------
Public Interface IMTASAUD  'MTASAUD 
	'%TABLE_INIT_INTERFACE

	Property lID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' dtDateTime is an 8-byte Double, matching its declared length. It is key 3 on its own.
	''' </summary>
	Property dtDateTime() As Double 'Database Field - Length = 8
	Property sUserCode() As String 'Database Field - Length = 3
	Property sProgram() As String 'Database Field - Length = 1
	''' <summary>
	''' sEvent holds at most 30 characters, and sUserCode at most 3.
	''' </summary>
	Property sEvent() As String 'Database Field - Length = 30
	''' <summary>
	''' sType is the second part of key 0 but the first part of keys 1 and 2.
	''' </summary>
	Property sType() As String 'Database Field - Length = 1
	''' <summary>
	''' The declared lengths total 47 bytes: 4+8+3+1+30+1.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTASAUD 'Serialise code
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

	Sub SearchByKey0(ByVal lID As Integer, ByVal sType As String)
	''' <summary>
	''' Key 0 takes lID first and then sType.
	''' </summary>
	Sub SearchByIDType(ByVal lID As Integer, ByVal sType As String)
	Sub PopulateKey0()
	''' <summary>
	''' Keys 1 and 2 both end in lID, after sType and then either sUserCode or sProgram.
	''' </summary>
	Sub SearchByKey1(ByVal sType As String, ByVal sUserCode As String, ByVal lID As Integer)
	Sub SearchByTypeUserCodeID(ByVal sType As String, ByVal sUserCode As String, ByVal lID As Integer)
	Sub PopulateKey1()
	Sub SearchByKey2(ByVal sType As String, ByVal sProgram As String, ByVal lID As Integer)
	Sub SearchByTypeProgramID(ByVal sType As String, ByVal sProgram As String, ByVal lID As Integer)
	Sub PopulateKey2()
	Sub SearchByKey3(ByVal dtDateTime As Double)
	Sub SearchBytDateTime(ByVal dtDateTime As Double)
	Sub PopulateKey3()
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
	''' The parameter is the concrete MTASAUD class rather than IMTASAUD.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTASAUD) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTASAUDRecord
''' Description:   Interface class for the MTASAUDRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTASAUDRecord
	'%REC_PROPS_INTERFACE

	Property lID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' This repeats the IMTASAUD fields with the same lengths, 47 bytes in all. Keep both lists
	''' alike.
	''' </summary>
	Property dtDateTime() As Double 'Database Field - Length = 8
	Property sUserCode() As String 'Database Field - Length = 3
	Property sProgram() As String 'Database Field - Length = 1
	Property sEvent() As String 'Database Field - Length = 30
	Property sType() As String 'Database Field - Length = 1
	Function Clone() As IMTASAUDRecord 'Serialise Code
End Interface
