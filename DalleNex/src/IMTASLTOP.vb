' Declares a table contract over a small Btrieve record: one String code, three Decimal totals and
' a String named sUnused. Each of the four keys is built from a single field. Key 0 uses sSLCode,
' and keys 1 to 3 use cOSBal, cYTDSales and cLifetimeSales. The search, populate, find and write
' members follow the same pattern as the other table interfaces here.
Imports System
Imports System.Runtime.InteropServices
Imports Btrieve

Public Interface IMTASLTOP

#Region " Properties "

    Property sSLCode() As String
    Property cOSBal() As Decimal
    Property cYTDSales() As Decimal
    Property cLifetimeSales() As Decimal
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASLTOP
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region

#Region " Methods "

    Function ReIndex() As Boolean
    ''' <summary>
    ''' Open requires only DataPath, with FileName, OpenMode and TrxID optional as elsewhere.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Search Methods ...
    Sub SearchByKey0(ByVal sSLCode As String)
    ''' <summary>
    ''' SearchByKey0 and SearchBySLCode take the same single String.
    ''' </summary>
    Sub SearchBySLCode(ByVal sSLCode As String)
    Sub PopulateKey0()
    ''' <summary>
    ''' Keys 1 to 3 are built on Decimal amounts, so their search members take a Decimal rather than
    ''' a String or Integer.
    ''' </summary>
    Sub SearchByKey1(ByVal cOSBal As Decimal)
    Sub SearchByOSBal(ByVal cOSBal As Decimal)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal cYTDSales As Decimal)
    Sub SearchByYTDSales(ByVal cYTDSales As Decimal)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal cLifetimeSales As Decimal)
    Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal)
    Sub PopulateKey3()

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
    Function Insert() As Boolean
    ''' <summary>
    ''' InsertFromSimilarTable takes the concrete MTASLTOP class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASLTOP) As Boolean
    Function Zap() As Boolean

#End Region

End Interface
