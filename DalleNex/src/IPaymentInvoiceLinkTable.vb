''' <summary>
''' Declares a table object with the same two fields as IPaymentInvoiceKeyTable, lPayBatch and
''' lInvBatch, but with three keys: key 0 on lPayBatch, key 1 on lPayBatch then lInvBatch, and key 2
''' on lInvBatch. A record can therefore be sought by either batch number alone or by the pair. Each
''' key has a numbered Search sub, a named twin with identical parameters, and a PopulateKey sub
''' with none. Lookups go through the Find functions, and writes go through Update, Insert and Zap.
''' </summary>
Public Interface IPaymentInvoiceLinkTable

    Property lPayBatch() As Integer
    Property lInvBatch() As Integer
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IPaymentInvoiceLinkTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lPayBatch As Integer)
    Sub SearchByPayBatch(ByVal lPayBatch As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 extends key 0 with lInvBatch; for example, SearchByKey1(5, 9) gives both values, while
    ''' SearchByKey0(5) gives lPayBatch only.
    ''' </summary>
    Sub SearchByKey1(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer)
    Sub SearchByPayBatchInvBatch(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal lInvBatch As Integer)
    Sub SearchByInvBatch(ByVal lInvBatch As Integer)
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
    ''' Takes the concrete MILANIX3PMT class, not an interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MILANIX3PMT) As Boolean
    Function Zap() As Boolean

End Interface
