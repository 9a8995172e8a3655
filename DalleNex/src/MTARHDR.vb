Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARHDR
''' Description:   Interface class for the MTARHDR table
''' -----------------------------------------------------------------------------
Public Interface IMTARHDR  'MTARHDR 
	'%TABLE_INIT_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	Property sSource() As String 'Database Field - Length = 1
	Property sType() As String 'Database Field - Length = 1
	Property sSubType() As String 'Database Field - Length = 1
	Property sReference() As String 'Database Field - Length = 10
	''' <summary>
	''' cAmt and cMaxRCSLAmt are Decimals declared as 6-byte fields, narrower than a Decimal, so
	''' large or finely divided amounts may not fit.
	''' </summary>
	Property cAmt() As Decimal 'Database Field - Length = 6
	Property sCode() As String 'Database Field - Length = 6
	Property iFromBankAcct() As Short 'Database Field - Length = 2
	''' <summary>
	''' iFrequency is the second part of key 2, after sStatus.
	''' </summary>
	Property iFrequency() As Short 'Database Field - Length = 2
	Property iMethod() As Short 'Database Field - Length = 2
	Property dLastPosted() As Integer 'Database Field - Length = 3
	''' <summary>
	''' dNextDue is an Integer held in a declared 3-byte field (16,777,216 distinct values),
	''' like dLastPosted. It is the second part of key 1.
	''' </summary>
	Property dNextDue() As Integer 'Database Field - Length = 3
	Property iToBankAcct() As Short 'Database Field - Length = 2
	Property iTimesPosted() As Short 'Database Field - Length = 2
	''' <summary>
	''' iTimesPosted and iTimesLeftToPost are Shorts, so each tops out at 32,767.
	''' </summary>
	Property iTimesLeftToPost() As Short 'Database Field - Length = 2
	Property sDesc() As String 'Database Field - Length = 20
	''' <summary>
	''' sStatus is a single character and is the first part of both key 1 and key 2.
	''' </summary>
	Property sStatus() As String 'Database Field - Length = 1
	Property sIR35Trx() As String 'Database Field - Length = 1
	Property iFilterSourceID() As Short 'Database Field - Length = 2
	Property iFilterTypeID() As Short 'Database Field - Length = 2
	''' <summary>
	''' sProjectCode allows 8 characters, sMktCode 6, and sDelCode and sSlsp 3 each.
	''' </summary>
	Property sProjectCode() As String 'Database Field - Length = 8
	Property iTrxType() As Short 'Database Field - Length = 2
	Property sMktCode() As String 'Database Field - Length = 6
	Property sDelCode() As String 'Database Field - Length = 3
	Property sSlsp() As String 'Database Field - Length = 3
	Property sIsRetailOrder() As String 'Database Field - Length = 1
	Property cMaxRCSLAmt() As Decimal 'Database Field - Length = 6
	''' <summary>
	''' The declared field lengths add up to 102 bytes, 20 of them in sDesc and 10 in
	''' sReference.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARHDR 'Serialise code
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

	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 takes sStatus and then dNextDue. Key 2 takes sStatus and then iFrequency.
	''' </summary>
	Sub SearchByKey1(ByVal sStatus As String, ByVal dNextDue As Integer)
	Sub SearchByStatusNextDue(ByVal sStatus As String, ByVal dNextDue As Integer)
	Sub PopulateKey1()
	Sub SearchByKey2(ByVal sStatus As String, ByVal iFrequency As Short)
	Sub SearchByStatusFrequency(ByVal sStatus As String, ByVal iFrequency As Short)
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
	''' The argument type is RecurringHeader, while the other tables in this set take their own
	''' class here.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As RecurringHeader) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARHDRRecord
''' Description:   Interface class for the MTARHDRRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARHDRRecord
	'%REC_PROPS_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' This repeats the IMTARHDR fields with the same lengths, 102 bytes in all. Keep both
	''' lists alike.
	''' </summary>
	Property sSource() As String 'Database Field - Length = 1
	Property sType() As String 'Database Field - Length = 1
	Property sSubType() As String 'Database Field - Length = 1
	Property sReference() As String 'Database Field - Length = 10
	Property cAmt() As Decimal 'Database Field - Length = 6
	Property sCode() As String 'Database Field - Length = 6
	Property iFromBankAcct() As Short 'Database Field - Length = 2
	Property iFrequency() As Short 'Database Field - Length = 2
	Property iMethod() As Short 'Database Field - Length = 2
	Property dLastPosted() As Integer 'Database Field - Length = 3
	Property dNextDue() As Integer 'Database Field - Length = 3
	Property iToBankAcct() As Short 'Database Field - Length = 2
	Property iTimesPosted() As Short 'Database Field - Length = 2
	Property iTimesLeftToPost() As Short 'Database Field - Length = 2
	Property sDesc() As String 'Database Field - Length = 20
	Property sStatus() As String 'Database Field - Length = 1
	Property sIR35Trx() As String 'Database Field - Length = 1
	Property iFilterSourceID() As Short 'Database Field - Length = 2
	Property iFilterTypeID() As Short 'Database Field - Length = 2
	Property sProjectCode() As String 'Database Field - Length = 8
	Property iTrxType() As Short 'Database Field - Length = 2
	Property sMktCode() As String 'Database Field - Length = 6
	Property sDelCode() As String 'Database Field - Length = 3
	Property sSlsp() As String 'Database Field - Length = 3
	Property sIsRetailOrder() As String 'Database Field - Length = 1
	Property cMaxRCSLAmt() As Decimal 'Database Field - Length = 6
	Function Clone() As IMTARHDRRecord 'Serialise Code
End Interface
