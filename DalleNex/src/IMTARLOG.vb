Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARLOG
''' Description:   Interface class for the MTARLOG table
''' -----------------------------------------------------------------------------
Public Interface IMTARLOG  'MTARLOG 
	'%TABLE_INIT_INTERFACE

	Property sSource() As String 'Database Field - Length = 1
	Property sRefCode() As String 'Database Field - Length = 6
	''' <summary>
	''' dDate is an Integer held in a declared 3-byte field (16,777,216 distinct values). It is
	''' part of both key 1 and key 2.
	''' </summary>
	Property dDate() As Integer 'Database Field - Length = 3
	Property lBatch() As Integer 'Database Field - Length = 4
	''' <summary>
	''' sDone is a single character and is the second part of key 2.
	''' </summary>
	Property sDone() As String 'Database Field - Length = 1
	Property sTagCode() As String 'Database Field - Length = 6
	''' <summary>
	''' The declared lengths total 21 bytes: 1+6+3+4+1+6.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARLOG 'Serialise code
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

	Sub SearchByKey0(ByVal sSource As String, ByVal sRefCode As String)
	Sub SearchBySourceRefCode(ByVal sSource As String, ByVal sRefCode As String)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 extends key 0 with dDate, so both keys start with sSource and sRefCode.
	''' </summary>
	Sub SearchByKey1(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Integer)
	Sub SearchBySourceRefCodeDate(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Integer)
	Sub PopulateKey1()
	''' <summary>
	''' Key 2 takes its arguments as sSource, sDone, dDate, sRefCode. This is not the order of
	''' the fields above, so pass them by this signature.
	''' </summary>
	Sub SearchByKey2(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Integer, ByVal sRefCode As String)
	Sub SearchBySourceDoneDateRefCode(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Integer, ByVal sRefCode As String)
	Sub PopulateKey2()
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
	''' The parameter is the concrete MTARLOG class rather than IMTARLOG.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTARLOG) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARLOGRecord
''' Description:   Interface class for the MTARLOGRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARLOGRecord
	'%REC_PROPS_INTERFACE

	Property sSource() As String 'Database Field - Length = 1
	''' <summary>
	''' This repeats the IMTARLOG fields with the same lengths, 21 bytes in all. Keep both lists
	''' alike.
	''' </summary>
	Property sRefCode() As String 'Database Field - Length = 6
	Property dDate() As Integer 'Database Field - Length = 3
	Property lBatch() As Integer 'Database Field - Length = 4
	Property sDone() As String 'Database Field - Length = 1
	Property sTagCode() As String 'Database Field - Length = 6
	Function Clone() As IMTARLOGRecord 'Serialise Code
End Interface
