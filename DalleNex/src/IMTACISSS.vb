''' <summary>
''' Members of the CIS submission table (MTACISSS), as the class that implements it declares them
''' (MTACISSS.vb).
''' </summary>
Public Interface IMTACISSS
    ''' <summary>
    ''' Forms key 0 on its own and is searched by SearchByKey0 or SearchByUniqueID.
    ''' </summary>
    Property lUniqueID() As Integer
    Property dSubmissionDate() As Integer
    ''' <summary>
    ''' iTaxYear and iTaxMonth are both Short and together form key 1, year first, matching the
    ''' parameter order of SearchByKey1.
    ''' </summary>
    Property iTaxYear() As Short
    Property iTaxMonth() As Short
    Property lSubcontractorCount() As Integer
    ''' <summary>
    ''' The money fields here are plain Decimal with no marshalling attribute, unlike the
    ''' Currency-marshalled amounts on IMTAIR35P.
    ''' </summary>
    Property cTotal() As Decimal
    Property cWithheld() As Decimal
    Property cPaid() As Decimal
    Property sUser() As String
    Property sStatus() As String
    ''' <summary>
    ''' Forms key 2 on its own, searched by SearchByKey2 or SearchByCorrelationID.
    ''' </summary>
    Property sCorrelationID() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISSS
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. The file name, open mode and transaction id fall back to an empty
    ''' string, btrOpen.Normal and TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(ByVal lUniqueID As Integer)
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' SearchByKey1 and SearchByTaxYearTaxMonth take the same two Short parameters in the same
    ''' order, year before month.
    ''' </summary>
    Sub SearchByKey1(ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
    Sub SearchByTaxYearTaxMonth(ByVal iTaxYear As Short, ByVal iTaxMonth As Short)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sCorrelationID As String)
    Sub SearchByCorrelationID(ByVal sCorrelationID As String)
    Sub PopulateKey2()
    ''' <summary>
    ''' Each find defaults to btrLock.None and reports only success or failure as a Boolean.
    ''' </summary>
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Typed as the concrete MTACISSS class, so only that class can be passed, not any IMTACISSS.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTACISSS) As Boolean
    Function Zap() As Boolean
End Interface
