Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTAREC
''' Description:   Interface class for the MTAREC table
''' -----------------------------------------------------------------------------
Public Interface IMTAREC  'MTAREC 
	'%TABLE_INIT_INTERFACE

	Property sSource() As String 'Database Field - Length = 1
	Property sRefCode() As String 'Database Field - Length = 6
	''' <summary>
	''' iLine is the third part of key 1, after sSource and sRefCode. As a Short it tops out at
	''' 32,767.
	''' </summary>
	Property iLine() As Short 'Database Field - Length = 2
	Property sCode() As String 'Database Field - Length = 6
	Property lNLAcct() As Integer 'Database Field - Length = 4
	Property sNLDept() As String 'Database Field - Length = 3
	Property sSubType() As String 'Database Field - Length = 1
	''' <summary>
	''' dLastPost is an Integer held in a declared 3-byte field (16,777,216 distinct values),
	''' and so is dChgDate.
	''' </summary>
	Property dLastPost() As Integer 'Database Field - Length = 3
	''' <summary>
	''' cAmt, cCost and cServAmt are Decimals declared as 6-byte fields, far narrower than a
	''' Decimal, so large or finely divided amounts may not fit.
	''' </summary>
	Property cAmt() As Decimal 'Database Field - Length = 6
	Property cCost() As Decimal 'Database Field - Length = 6
	Property sDesc() As String 'Database Field - Length = 20
	''' <summary>
	''' The 30 bytes cover every entry of this indexed field together. The valid range of x is
	''' set by the implementing class.
	''' </summary>
	Property cVATAmt(ByVal x As Integer) As Decimal 'Database Field - Length = 30
	Property dChgDate() As Integer 'Database Field - Length = 3
	Property iTimesPost() As Short 'Database Field - Length = 2
	Property sWho() As String 'Database Field - Length = 3
	Property sType() As String 'Database Field - Length = 1
	Property iPeriod() As Short 'Database Field - Length = 2
	Property sPerName() As String 'Database Field - Length = 9
	Property sHENX() As String 'Database Field - Length = 1
	Property sVATInput() As String 'Database Field - Length = 1
	Property sCountry() As String 'Database Field - Length = 2
	''' <summary>
	''' sVATNum allows 13 characters, and sReference allows 10. Longer values do not fit.
	''' </summary>
	Property sVATNum() As String 'Database Field - Length = 13
	Property sReference() As String 'Database Field - Length = 10
	Property iHeadLines() As Short 'Database Field - Length = 2
	Property sReconciled() As String 'Database Field - Length = 1
	Property sHeaderDesc() As String 'Database Field - Length = 30
	''' <summary>
	''' sByteAlign takes 1 byte between sHeaderDesc and cServAmt in the declared layout.
	''' Removing it shifts cServAmt and sTagCode.
	''' </summary>
	Property sByteAlign() As String 'Database Field - Length = 1
	Property cServAmt() As Decimal 'Database Field - Length = 6
	Property sTagCode() As String 'Database Field - Length = 6
	''' <summary>
	''' The declared field lengths add up to 181 bytes, with 30 in cVATAmt and 30 in
	''' sHeaderDesc.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTAREC 'Serialise code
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
	''' Key 1 extends key 0 with iLine, so both keys start with sSource and sRefCode.
	''' </summary>
	Sub SearchByKey1(ByVal sSource As String, ByVal sRefCode As String, ByVal iLine As Short)
	Sub SearchBySourceRefCodeLine(ByVal sSource As String, ByVal sRefCode As String, ByVal iLine As Short)
	Sub PopulateKey1()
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
	''' The parameter is the concrete MTAREC class rather than IMTAREC.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAREC) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTARECRecord
''' Description:   Interface class for the MTARECRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTARECRecord
	'%REC_PROPS_INTERFACE

	Property sSource() As String 'Database Field - Length = 1
	''' <summary>
	''' This repeats the IMTAREC fields with the same lengths, 181 bytes in all. Keep both lists
	''' alike.
	''' </summary>
	Property sRefCode() As String 'Database Field - Length = 6
	Property iLine() As Short 'Database Field - Length = 2
	Property sCode() As String 'Database Field - Length = 6
	Property lNLAcct() As Integer 'Database Field - Length = 4
	Property sNLDept() As String 'Database Field - Length = 3
	Property sSubType() As String 'Database Field - Length = 1
	Property dLastPost() As Integer 'Database Field - Length = 3
	Property cAmt() As Decimal 'Database Field - Length = 6
	Property cCost() As Decimal 'Database Field - Length = 6
	Property sDesc() As String 'Database Field - Length = 20
	''' <summary>
	''' As in IMTAREC, the 30 bytes are the whole indexed field, not one entry.
	''' </summary>
	Property cVATAmt(ByVal x As Integer) As Decimal 'Database Field - Length = 30
	Property dChgDate() As Integer 'Database Field - Length = 3
	Property iTimesPost() As Short 'Database Field - Length = 2
	Property sWho() As String 'Database Field - Length = 3
	Property sType() As String 'Database Field - Length = 1
	Property iPeriod() As Short 'Database Field - Length = 2
	Property sPerName() As String 'Database Field - Length = 9
	Property sHENX() As String 'Database Field - Length = 1
	Property sVATInput() As String 'Database Field - Length = 1
	Property sCountry() As String 'Database Field - Length = 2
	Property sVATNum() As String 'Database Field - Length = 13
	Property sReference() As String 'Database Field - Length = 10
	Property iHeadLines() As Short 'Database Field - Length = 2
	Property sReconciled() As String 'Database Field - Length = 1
	Property sHeaderDesc() As String 'Database Field - Length = 30
	Property sByteAlign() As String 'Database Field - Length = 1
	Property cServAmt() As Decimal 'Database Field - Length = 6
	Property sTagCode() As String 'Database Field - Length = 6
	Function Clone() As IMTARECRecord 'Serialise Code
End Interface
