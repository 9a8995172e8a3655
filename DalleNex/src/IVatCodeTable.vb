''' <summary>
''' Declares a table object over five-field records: the Decimal cAmt and the Strings sCode,
''' sCountry, sVATNum and sIndicator. Its single key is sCode then sIndicator, which SearchByKey0
''' and SearchByCodeIndicator both take, and PopulateKey0 takes none. cAmt, sCountry and sVATNum are
''' in no key.
''' </summary>
Public Interface IVatCodeTable

    Property cAmt() As Decimal
    Property sCode() As String
    Property sCountry() As String
    Property sVATNum() As String
    Property sIndicator() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IVatCodeTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; FileName, OpenMode and TrxID have defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal sCode As String, ByVal sIndicator As String)
    Sub SearchByCodeIndicator(ByVal sCode As String, ByVal sIndicator As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Each Find function takes an optional btrLock, with btrLock.None as the default, and returns
    ''' just a Boolean.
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
    ''' Takes the concrete MILANIX036 class, not an interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MILANIX036) As Boolean
    Function Zap() As Boolean

End Interface
