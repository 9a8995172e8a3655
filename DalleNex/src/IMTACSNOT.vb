''' <summary>
''' Declares table access for a three-string record of ledger, code and notes. It defines two keys,
''' one on ledger plus code and one on code alone. The rest follows the shared Open, Close, Find,
''' Insert, Update and Zap pattern, and Clone returns IMTACSNOT.
''' </summary>
Public Interface IMTACSNOT
    Property sLedger As String
    Property sCode As String
    Property sNotes As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACSNOT
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(sLedger As String, sCode As String)
    ''' <summary>
    ''' Key 0 orders by ledger first and code second. Both parameters are Strings, so swapped
    ''' arguments compile and search on the wrong values.
    ''' </summary>
    Sub SearchByLedgerCode(sLedger As String, sCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(sCode As String)
    ''' <summary>
    ''' Key 1 uses sCode alone, without the sLedger prefix that key 0 has.
    ''' </summary>
    Sub SearchByCode(sCode As String)
    Sub PopulateKey1()
    ''Find Methods
    Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''Insert, Update And Delete
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Requires a concrete MTACSNOT instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACSNOT) As Boolean
    Function Zap() As Boolean
End Interface
