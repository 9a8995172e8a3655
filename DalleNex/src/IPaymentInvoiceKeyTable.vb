''' <summary>
''' Declares a table object whose records hold only lPayBatch and lInvBatch. Its one key covers both
''' fields, lPayBatch first, so the key spans the whole record as declared here. SearchByKey0 and
''' SearchByPayBatchInvBatch take the same two arguments, and PopulateKey0 takes none.
''' </summary>
Public Interface IPaymentInvoiceKeyTable

    Property lPayBatch() As Integer
    Property lInvBatch() As Integer
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IPaymentInvoiceKeyTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer)
    Sub SearchByPayBatchInvBatch(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Each Find function accepts an optional btrLock that defaults to btrLock.None. No Search
    ''' taking lPayBatch alone is declared here, unlike in IPaymentInvoiceLinkTable.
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
    ''' Takes the concrete MILANIX4PMT class, not an interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MILANIX4PMT) As Boolean
    Function Zap() As Boolean

End Interface
