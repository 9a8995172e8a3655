' Declares a table contract over a Btrieve file with one key, built from sCode. Besides scalar
' text and rate fields, it has seven parameterized properties indexed by a dranovanAccountingYear
' and a dranovanAccountingPeriod, plus four unindexed YTD totals. Opening, searching, finding and
' writing use the same member set as the other table interfaces here. IMTASLSPRecord repeats the
' fields without those operations.
Imports System
Imports System.Runtime.InteropServices
Imports Btrieve

Public Interface IMTASLSP

#Region " Properties "

    Property sCode() As String
    Property sName() As String
    Property sPostCode() As String
    Property sCountry() As String
    Property sTelephone() As String
    Property sMobile() As String
    Property sEMail() As String
    Property sAreaCov() As String
    Property sCountryCov() As String
    Property sCalcRate1SM() As String
    Property sCalcRate2SM() As String
    Property sReserved() As String
    ''' <summary>
    ''' sngCommRate1 and sngCommRate2 are Single, while every money field is Decimal.
    ''' </summary>
    Property sngCommRate1() As Single
    Property sngCommRate2() As Single
    ''' <summary>
    ''' cQuota, cSales, cCost, cMargin, cComm, sngCommPercSales and sngCommPercMargin are each read
    ''' and written per year-and-period pair, so every get and set must supply both enum values.
    ''' </summary>
    Property cQuota(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cCost(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cMargin(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cComm(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property sngCommPercSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single
    Property sngCommPercMargin(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single
    ''' <summary>
    ''' The YTD totals are plain Decimal properties with no index, and nothing in this contract ties
    ''' them to the per-period values above.
    ''' </summary>
    Property cYTDQuota() As Decimal
    Property cYTDSales() As Decimal
    Property cYTDCost() As Decimal
    Property cYTDComm() As Decimal

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASLSP
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region

#Region " Methods "

    Function ReIndex() As Boolean
    ''' <summary>
    ''' As in the other table interfaces, only DataPath is required; FileName, OpenMode and TrxID
    ''' fall back to their declared defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Search Methods ...
    Sub SearchByKey0(ByVal sCode As String)
    ''' <summary>
    ''' SearchByKey0 and SearchByCode both take only sCode, and PopulateKey0 takes nothing.
    ''' </summary>
    Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey0()

    ' Find Methods ...
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Each Find function takes an optional btrLock (btrLock.None when omitted) and returns a
    ''' Boolean.
    ''' </summary>
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ' Table Modification Methods
    Function Update() As Boolean
    ''' <summary>
    ''' InsertFromSimilarTable takes the concrete MTASLSP class rather than the interface.
    ''' </summary>
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As MTASLSP) As Boolean
    Function Zap() As Boolean

#End Region

End Interface
