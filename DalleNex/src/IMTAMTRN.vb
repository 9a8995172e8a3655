''' <summary>
''' Declares a table contract, ITransactionTable, and a record contract, IMTAMTRNRecord, for dated
''' entries. Each entry carries a code, group and summary, an Id, a description, two cost amounts,
''' an operator string and a change date. Four keys give access by code then date; by group, date,
''' code; by summary, date, group, code; and by Id alone. The dates dDate and dChgDate are declared
''' as Integer.
''' </summary>
Public Interface ITransactionTable
	Property sCode() As String
	Property sGroup() As String
	Property sSummary() As String
	Property Id() As Integer
	Property dDate() As Integer
	Property sDesc() As String
	Property cCost1() As Decimal
	Property cCost2() As Decimal
	''' <summary>
	''' Operator is bracketed because it is a Visual Basic keyword; callers can still write
	''' obj.Operator without brackets.
	''' </summary>
	Property [Operator]() As String
	Property dChgDate() As Integer
	Property sUnused() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As ITransactionTable
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' Key 0 is the code first, then the date.
	''' </summary>
	Sub SearchByKey0(ByVal sCode As String, ByVal dDate As Integer)
	Sub SearchByCodeDate(ByVal sCode As String, ByVal dDate As Integer)
	Sub PopulateKey0()
	''' <summary>
	''' In keys 1 and 2, the date comes right after the leading field and before the finer group and
	''' code fields.
	''' </summary>
	Sub SearchByKey1(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String)
	Sub SearchByGroupDateCode(ByVal sGroup As String, ByVal dDate As Integer, ByVal sCode As String)
	Sub PopulateKey1()
	Sub SearchByKey2(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String)
	Sub SearchBySummaryDateGroupCode(ByVal sSummary As String, ByVal dDate As Integer, ByVal sGroup As String, ByVal sCode As String)
	Sub PopulateKey2()
	''' <summary>
	''' Key 3 searches by Id alone; its parameter is named lID even though the property is Id.
	''' </summary>
	Sub SearchByKey3(ByVal lID As Integer)
	Sub SearchByID(ByVal lID As Integer)
	Sub PopulateKey3()
	''' <summary>
	''' Each Find method takes an optional btrLock that defaults to btrLock.None and returns a
	''' Boolean.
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
	''' Typed to the concrete MTAMTRN class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMTRN) As Boolean
	Function Zap() As Boolean
End Interface

''' <summary>
''' Field-only counterpart of ITransactionTable, including the bracketed Operator, with its Clone
''' typed to IMTAMTRNRecord.
''' </summary>
Public Interface IMTAMTRNRecord
	Property sCode() As String
	Property sGroup() As String
	Property sSummary() As String
	Property Id() As Integer
	Property dDate() As Integer
	Property sDesc() As String
	Property cCost1() As Decimal
	Property cCost2() As Decimal
	Property [Operator]() As String
	Property dChgDate() As Integer
	Property sUnused() As String
	Function Clone() As IMTAMTRNRecord
End Interface
