''' <summary>
''' Declares a table contract, IOrderPrintTable, and a record contract, IMTAMRPRecord, over an order
''' number, a status string, several single-string flags and a Double date-time. Three keys give
''' three access paths: status then order number, order number alone, and status then date-time. The
''' record property is OrderNumber, while the search parameters name the same value lOrdNo.
''' </summary>
Public Interface IOrderPrintTable
	Property OrderNumber() As Integer
	Property sStatus() As String
	Property sPrintDocket() As String
	Property sPrintInvoice() As String
	Property sPostInvoice() As String
	''' <summary>
	''' dtDateTime is a Double rather than a Date, and key 2 searches on that Double directly.
	''' </summary>
	Property dtDateTime() As Double
	Property sPostPaymentOnly() As String
	Property sUnused() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IOrderPrintTable
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
	Function Close() As Boolean
	''' <summary>
	''' Key 0 is status first, then order number.
	''' </summary>
	Sub SearchByKey0(ByVal sStatus As String, ByVal lOrdNo As Integer)
	Sub SearchByStatusOrdNo(ByVal sStatus As String, ByVal lOrdNo As Integer)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 uses the order number alone.
	''' </summary>
	Sub SearchByKey1(ByVal lOrdNo As Integer)
	Sub SearchByOrdNo(ByVal lOrdNo As Integer)
	Sub PopulateKey1()
	Sub SearchByKey2(ByVal sStatus As String, ByVal dtDateTime As Double)
	''' <summary>
	''' SearchByStatustDateTime, spelled as it stands, is the named twin of SearchByKey2 and takes
	''' the same status and Double.
	''' </summary>
	Sub SearchByStatustDateTime(ByVal sStatus As String, ByVal dtDateTime As Double)
	Sub PopulateKey2()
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
	''' Typed to the concrete MTAMRP class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTAMRP) As Boolean
	Function Zap() As Boolean
End Interface

''' <summary>
''' Field-only counterpart of IOrderPrintTable, with its Clone typed to IMTAMRPRecord.
''' </summary>
Public Interface IMTAMRPRecord
	Property OrderNumber() As Integer
	Property sStatus() As String
	Property sPrintDocket() As String
	Property sPrintInvoice() As String
	Property sPostInvoice() As String
	Property dtDateTime() As Double
	Property sPostPaymentOnly() As String
	Property sUnused() As String
	Function Clone() As IMTAMRPRecord
End Interface
