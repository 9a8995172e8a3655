Option Strict Off
Option Explicit On

''' -----------------------------------------------------------------------------
''' Interface:     IMTASCAT
''' Description:   Interface class for the MTASCAT table
''' -----------------------------------------------------------------------------
Public Interface IMTASCAT  'MTASCAT 
	'%TABLE_INIT_INTERFACE

	Property sParent() As String 'Database Field - Length = 3
	''' <summary>
	''' sCat is 3 characters and alone forms key 0. Key 1 puts sParent, also 3 characters, in
	''' front of it.
	''' </summary>
	Property sCat() As String 'Database Field - Length = 3
	Property sDesc() As String 'Database Field - Length = 30
	''' <summary>
	''' cYTDPurch is a Decimal declared as a 6-byte field, narrower than a Decimal, so large or
	''' finely divided amounts may not fit.
	''' </summary>
	Property cPurch(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal
	Property cYTDPurch() As Decimal 'Database Field - Length = 6
	Property lSuppliers() As Integer 'Database Field - Length = 4
	''' <summary>
	''' The declared lengths total 46 bytes: 3+3+30+6+4.
	''' </summary>
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer 'Check for errors on the server
	Function Clone() As IMTASCAT 'Serialise code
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

	Sub SearchByKey0(ByVal sCat As String)
	Sub SearchByCat(ByVal sCat As String)
	Sub PopulateKey0()
	Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String)
	''' <summary>
	''' Takes sParent first and then sCat, the same as the field order above.
	''' </summary>
	Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String)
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
	''' The parameter is the concrete MTASCAT class rather than IMTASCAT.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTASCAT) As Boolean
	Function Zap() As Boolean 'Empties the file 
End Interface

''' -----------------------------------------------------------------------------
''' Interface:     IMTASCATRecord
''' Description:   Interface class for the MTASCATRecord recordset class
''' -----------------------------------------------------------------------------
Public Interface IMTASCATRecord
	'%REC_PROPS_INTERFACE

	Property sParent() As String 'Database Field - Length = 3
	''' <summary>
	''' This repeats the IMTASCAT fields with the same lengths, 46 bytes in all. Keep both lists
	''' alike.
	''' </summary>
	Property sCat() As String 'Database Field - Length = 3
	Property sDesc() As String 'Database Field - Length = 30
	Property cYTDPurch() As Decimal 'Database Field - Length = 6
	Property lSuppliers() As Integer 'Database Field - Length = 4
	Function Clone() As IMTASCATRecord 'Serialise Code
End Interface
