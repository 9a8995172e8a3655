''' <summary>
''' Declares a table contract and a matching record contract over iIndex, iKey, sUserCode and an
''' indexed iWidth. The table side has only one key, and that key spans all three scalar fields. It
''' also carries open, close, reindex, count, length and CRC members. The Find family returns
''' Boolean and takes an optional lock.
''' </summary>
Public Interface IMTALOOKP

	Property iIndex() As Short
	Property iKey() As Short
	Property sUserCode() As String
	''' <summary>
	''' iWidth is indexed by an Integer x; the valid range of x is set by the implementing class,
	''' not by this interface.
	''' </summary>
	Property iWidth(ByVal x As Integer) As Short
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTALOOKP
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' Key 0 is the only key, and its parameters run in the order index, key, user code;
	''' SearchByIndexKeyUserCode takes the same three.
	''' </summary>
	Sub SearchByKey0(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String)
	Sub SearchByIndexKeyUserCode(ByVal iIndex As Short, ByVal iKey As Short, ByVal sUserCode As String)
	''' <summary>
	''' Has no arguments, unlike SearchByKey0, so the key must come from values already held by the
	''' implementation.
	''' </summary>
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
	''' Typed to the concrete MTALOOKP class instead of IMTALOOKP.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTALOOKP) As Boolean
	Function Zap() As Boolean
	
End Interface

''' <summary>
''' Field-only counterpart of IMTALOOKP, including the indexed iWidth, with its Clone typed to this
''' record interface.
''' </summary>
Public Interface IMTALOOKPRecord

	Property iIndex() As Short
	Property iKey() As Short
	Property sUserCode() As String
	Property iWidth(ByVal x As Integer) As Short
	Function Clone() As IMTALOOKPRecord
	
End Interface
