Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTARVAT
''' Description:   Interface class for the MTARVAT table
''' -----------------------------------------------------------------------------
Public Interface IMTARVAT  'MTARVAT
	'%TABLE_INIT_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' cCostAmt, cServAmt, cRCSLAmt and the three CIS amounts are Decimals declared as 6-byte
	''' fields, narrower than a Decimal.
	''' </summary>
	Property cCostAmt() As Decimal 'Database Field - Length = 6
	Property sYEN() As String 'Database Field - Length = 1
	Property sCountry() As String 'Database Field - Length = 2
	''' <summary>
	''' sVATNum allows 13 characters, and sCountry allows 2.
	''' </summary>
	Property sVATNum() As String 'Database Field - Length = 13
	Property cServAmt() As Decimal 'Database Field - Length = 6
	''' <summary>
	''' cNetAmt and cVATAmt each take 30 bytes for all values of x together. The valid range of
	''' x is set by the implementing class.
	''' </summary>
	Property cNetAmt(ByVal x As Integer) As Decimal 'Database Field - Length = 30
	Property cVATAmt(ByVal x As Integer) As Decimal 'Database Field - Length = 30
	Property sngVatRate(ByVal x As Integer) As Single
	''' <summary>
	''' sIO, sGS, sHasRCSL and sIsCISTransaction are single-character fields.
	''' </summary>
	Property sIO() As String 'Database Field - Length = 1
	Property sGS() As String 'Database Field - Length = 1
	Property sHasRCSL() As String 'Database Field - Length = 1
	Property sIsCISTransaction() As String 'Database Field - Length = 1
	Property cRCSLAmt() As Decimal 'Database Field - Length = 6
	Property cCISLabourAmt() As Decimal 'Database Field - Length = 6
	Property cCISMaterialAmt() As Decimal 'Database Field - Length = 6
	Property cCISOtherTaxableAmt() As Decimal 'Database Field - Length = 6
	''' <summary>
	''' The declared lengths total 120 bytes, 60 of them in the two indexed fields.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTARVAT 'Serialise code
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
	''' <summary>
	''' Key 0 is lUniqueID alone, so this takes the same single argument as SearchByKey0.
	''' </summary>
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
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
	''' The parameter is the concrete MTARVAT class rather than IMTARVAT.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTARVAT) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARVATRecord
''' Description:   Interface class for the MTARVATRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARVATRecord
	'%REC_PROPS_INTERFACE

	Property lUniqueID() As Integer 'Database Field - Length = 4
	''' <summary>
	''' This repeats the IMTARVAT fields with the same lengths, 120 bytes in all. Keep both
	''' lists alike.
	''' </summary>
	Property cCostAmt() As Decimal 'Database Field - Length = 6
	Property sYEN() As String 'Database Field - Length = 1
	Property sCountry() As String 'Database Field - Length = 2
	Property sVATNum() As String 'Database Field - Length = 13
	Property cServAmt() As Decimal 'Database Field - Length = 6
	''' <summary>
	''' As in IMTARVAT, each indexed field's 30 bytes cover all entries together.
	''' </summary>
	Property cNetAmt(ByVal x As Integer) As Decimal 'Database Field - Length = 30
	Property cVATAmt(ByVal x As Integer) As Decimal 'Database Field - Length = 30
	Property sIO() As String 'Database Field - Length = 1
	Property sGS() As String 'Database Field - Length = 1
	Property sHasRCSL() As String 'Database Field - Length = 1
	Property sIsCISTransaction() As String 'Database Field - Length = 1
	Property cRCSLAmt() As Decimal 'Database Field - Length = 6
	Property cCISLabourAmt() As Decimal 'Database Field - Length = 6
	Property cCISMaterialAmt() As Decimal 'Database Field - Length = 6
	Property cCISOtherTaxableAmt() As Decimal 'Database Field - Length = 6
	Function Clone() As IMTARVATRecord 'Serialise Code
End Interface
