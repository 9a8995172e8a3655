Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARTRN
''' Description:   Interface class for the MTARTRN table
''' -----------------------------------------------------------------------------
Public Interface IMTARTRN  'MTARTRN 
	'%TABLE_INIT_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' iLine is the second part of key 0, after lUniqueID. As a Short it tops out at 32,767.
	''' </summary>
	Property iLine() As Short 'Database Field - Length = 2
	Property lNLAcct() As Integer 'Database Field - Length = 4
	''' <summary>
	''' sNLDept holds at most 3 characters, and sDesc at most 20.
	''' </summary>
	Property sNLDept() As String 'Database Field - Length = 3
	Property sDesc() As String 'Database Field - Length = 20
	''' <summary>
	''' cAmt is a Decimal declared as a 6-byte field, narrower than a Decimal, so large or
	''' finely divided amounts may not fit.
	''' </summary>
	Property cAmt() As Decimal 'Database Field - Length = 6
	''' <summary>
	''' The declared lengths total 39 bytes: 4+2+4+3+20+6.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARTRN 'Serialise code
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
	''' The parameter is the concrete MTARTRN class rather than IMTARTRN.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTARTRN) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARTRNRecord
''' Description:   Interface class for the MTARTRNRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARTRNRecord
	'%REC_PROPS_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' This repeats the IMTARTRN fields with the same lengths, 39 bytes in all. Keep both lists
	''' alike.
	''' </summary>
	Property iLine() As Short 'Database Field - Length = 2
	Property lNLAcct() As Integer 'Database Field - Length = 4
	Property sNLDept() As String 'Database Field - Length = 3
	Property sDesc() As String 'Database Field - Length = 20
	Property cAmt() As Decimal 'Database Field - Length = 6
	Function Clone() As IMTARTRNRecord 'Serialise Code
End Interface
