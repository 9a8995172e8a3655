''' <summary>
''' Pairs a table contract with a record contract over the same three fields: lUniqueID, lTypeID and
''' sDesc. The table side adds opening and closing, reindexing, counts, CRC, key setup and a family
''' of Find calls, each returning Boolean. Each key has a numbered SearchByKeyN method and a named
''' twin with the same parameters. Each key also has a parameterless PopulateKeyN.
''' </summary>
Public Interface IMTALISTS
	Property lUniqueID() As Integer
	Property lTypeID() As Integer
	Property sDesc() As String
	Function RecordLengthIsValid() As Boolean
	Function GetLastError() As Integer
	Function Clone() As IMTALISTS
	Function CRC() As Integer
	ReadOnly Property TableName() As String
	ReadOnly Property Count() As Integer
	ReadOnly Property Length() As Integer
	Function ReIndex() As Boolean
	''' <summary>
	''' FileName, OpenMode and TrxID are optional and default to an empty string, btrOpen.Normal and
	''' TransactionIds.eTrxNone, so callers may pass only the data path.
	''' </summary>
	Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
	Function Close() As Boolean
	Sub SearchByKey0(ByVal lUniqueID As Integer)
	Sub SearchByUniqueID(ByVal lUniqueID As Integer)
	Sub PopulateKey0()
	''' <summary>
	''' Key 1 is composite: the type id comes first and the description second, matching the
	''' record's lTypeID and sDesc fields.
	''' </summary>
	Sub SearchByKey1(ByVal lTypeID As Integer, ByVal sDesc As String)
	Sub SearchByTypeIDDesc(ByVal lTypeID As Integer, ByVal sDesc As String)
	Sub PopulateKey1()
	''' <summary>
	''' Every Find method takes an optional btrLock that defaults to btrLock.None, so no lock
	''' argument is needed unless one is wanted.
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
	''' Takes the concrete MTALISTS class rather than this interface, so any implementer of
	''' IMTALISTS depends on that class.
	''' </summary>
	Function InsertFromSimilarTable(ByVal Table As MTALISTS) As Boolean
	Function Zap() As Boolean
End Interface

''' <summary>
''' Field-only counterpart of IMTALISTS with no table operations; its Clone is typed to
''' IMTALISTSRecord.
''' </summary>
Public Interface IMTALISTSRecord
	Property lUniqueID() As Integer
	Property lTypeID() As Integer
	Property sDesc() As String
	Function Clone() As IMTALISTSRecord
End Interface
