''' <summary>
''' Declares a table object with the same seven fields, two single-field keys and member list as
''' IPaymentAllocationTableOne; only Clone's return type and InsertFromSimilarTable's parameter type
''' differ. Key 0 is lPayBatch and key 1 is lInvBatch, each set through a numbered Search sub or a
''' named twin with the same signature. PopulateKey0 and PopulateKey1 take no arguments. The Find
''' functions take just a lock type, so any key they use comes from state the object holds.
''' </summary>
Public Interface IPaymentAllocationTableTwo

    Property lPayBatch() As Integer
    Property dPayDate() As Integer
    Property sReconYN() As String
    Property lInvBatch() As Integer
    Property cAllocAmt() As Decimal
    Property cRemBal() As Decimal
    Property sIRBal() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IPaymentAllocationTableTwo
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; FileName, OpenMode and TrxID fall back to their declared
    ''' defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lPayBatch As Integer)
    Sub SearchByPayBatch(ByVal lPayBatch As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal lInvBatch As Integer)
    Sub SearchByInvBatch(ByVal lInvBatch As Integer)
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
    ''' Takes the concrete MILANIX2PMT class, not an interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MILANIX2PMT) As Boolean
    Function Zap() As Boolean

End Interface
