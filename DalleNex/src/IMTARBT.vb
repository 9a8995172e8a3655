Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARBT
''' Description:   Interface class for the MTARBT table
''' -----------------------------------------------------------------------------
Public Interface IMTARBT  'MTARBT 
	'%TABLE_INIT_INTERFACE

	Property lID() As Integer 'Database Field - Length = 4
	Property lBatch() As Integer 'Database Field - Length = 4
	Property lInstanceID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' dBatchDate is an Integer in memory but is declared as a 3-byte field. Only values that
	''' fit 3 bytes (2^24 = 16,777,216 distinct values) can be stored as declared. The same
	''' applies to dInvDate.
	''' </summary>
	Property dBatchDate() As Integer 'Database Field - Length = 3
	Property dInvDate() As Integer 'Database Field - Length = 3
	''' <summary>
	''' Strings longer than their declared lengths do not fit: 6 characters here, 9 for sInvNum
	''' and 20 for sEvent.
	''' </summary>
	Property sCode() As String 'Database Field - Length = 6
	Property sSource() As String 'Database Field - Length = 1
	Property sType() As String 'Database Field - Length = 1
	Property sSubType() As String 'Database Field - Length = 1
	Property sInvNum() As String 'Database Field - Length = 9
	Property lOrdNo() As Integer 'Database Field - Length = 4
	Property lInvNo() As Integer 'Database Field - Length = 4
	Property sGMV() As String 'Database Field - Length = 8
	Property sWho() As String 'Database Field - Length = 3
	Property sEvent() As String 'Database Field - Length = 20
	''' <summary>
	''' A Double takes 8 bytes, matching the declared length. dtEvent is key 2 on its own and
	''' the second part of key 3.
	''' </summary>
	Property dtEvent() As Double 'Database Field - Length = 8
	Property iMajVer() As Short 'Database Field - Length = 2
	Property iMinVer() As Short 'Database Field - Length = 2
	Property sProdVer() As String 'Database Field - Length = 1
	''' <summary>
	''' sUnused still takes 14 of the 102 declared bytes. Dropping it changes the layout total.
	''' </summary>
	Property sUnused() As String 'Database Field - Length = 14
	''' <summary>
	''' The declared field lengths add up to 102 bytes:
	''' 4+4+4+3+3+6+1+1+1+9+4+4+8+3+20+8+2+2+1+14.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARBT 'Serialise code
	Function CRC() As Integer 'Version Control

	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer 'Retreives the International record_Count of the disk file 
	ReadOnly Property Length() As Integer 'Retreives the Maximum Record Length of the disk file 

	Function ReIndex() As Boolean 'Reindexes file 
	''' <summary>
	''' When only DataPath is passed, OpenMode defaults to btrOpen.Normal and TrxID to
	''' TransactionIds.eTrxNone.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean 'Opens the file 
	Function Close() As Boolean 'Closes the file 
	'%TABLE_OP

	Sub SearchByKey0(ByVal lID As Integer)
	''' <summary>
	''' Takes the same single argument as SearchByKey0.
	''' </summary>
	Sub SearchByID(ByVal lID As Integer)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 takes lBatch first, then lInstanceID.
	''' </summary>
	Sub SearchByKey1(ByVal lBatch As Integer, ByVal lInstanceID As Integer)
	Sub SearchByBatchInstanceID(ByVal lBatch As Integer, ByVal lInstanceID As Integer)
	Sub PopulateKey1()
	Sub SearchByKey2(ByVal dtEvent As Double)
	Sub SearchBytEvent(ByVal dtEvent As Double)
	Sub PopulateKey2()
	Sub SearchByKey3(ByVal sWho As String, ByVal dtEvent As Double)
	Sub SearchByWhotEvent(ByVal sWho As String, ByVal dtEvent As Double)
	Sub PopulateKey3()
	''' <summary>
	''' Every Find call defaults LockType to btrLock.None. A caller that wants another lock type
	''' has to pass it on each call.
	''' </summary>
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
	''' The parameter is the concrete MTARBT class, not IMTARBT, so other implementations of the
	''' interface cannot be passed.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTARBT) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARBTRecord
''' Description:   Interface class for the MTARBTRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARBTRecord
	'%REC_PROPS_INTERFACE

	Property lID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' This repeats the IMTARBT field list with the same lengths, 102 bytes in all. A change to
	''' one list needs the same change in the other.
	''' </summary>
	Property lBatch() As Integer 'Database Field - Length = 4
	Property lInstanceID() As Integer 'Database Field - Length = 4
	Property dBatchDate() As Integer 'Database Field - Length = 3
	Property dInvDate() As Integer 'Database Field - Length = 3
	Property sCode() As String 'Database Field - Length = 6
	Property sSource() As String 'Database Field - Length = 1
	Property sType() As String 'Database Field - Length = 1
	Property sSubType() As String 'Database Field - Length = 1
	Property sInvNum() As String 'Database Field - Length = 9
	Property lOrdNo() As Integer 'Database Field - Length = 4
	Property lInvNo() As Integer 'Database Field - Length = 4
	Property sGMV() As String 'Database Field - Length = 8
	Property sWho() As String 'Database Field - Length = 3
	Property sEvent() As String 'Database Field - Length = 20
	Property dtEvent() As Double 'Database Field - Length = 8
	Property iMajVer() As Short 'Database Field - Length = 2
	Property iMinVer() As Short 'Database Field - Length = 2
	Property sProdVer() As String 'Database Field - Length = 1
	Property sUnused() As String 'Database Field - Length = 14
	''' <summary>
	''' Returns IMTARBTRecord, not the table interface.
	''' </summary>
	Function Clone() As IMTARBTRecord 'Serialise Code
End Interface
