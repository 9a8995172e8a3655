' Declares a table contract over Btrieve records that hold a product code, quantities, prices,
' discount, VAT and description fields. Four keys are exposed: lSONum with iLine, sPCode alone,
' sComplete followed by sPCode, and sBinNum alone. The search, populate, find and write members
' follow the pattern of the other table interfaces here, and IMTASOBDRecord repeats the fields
' without them.
Imports System
Imports System.Runtime.InteropServices
Imports Btrieve

Public Interface IMTASOBD

#Region " Properties "

    Property lSONum() As Integer
    Property iLine() As Short
    Property sPCode() As String
    Property sComplete() As String
    Property sInvYN() As String
    ''' <summary>
    ''' The four quantities sngQty, sngBOQty, sngShipQty and sngInvdQty are Single, while unit
    ''' prices and amounts are Decimal.
    ''' </summary>
    Property sngQty() As Single
    Property sngBOQty() As Single
    Property sngShipQty() As Single
    Property sngInvdQty() As Single
    Property cUnitPrice() As Decimal
    Property cUnitCost() As Decimal
    Property sngDiscPer() As Single
    Property cDiscAmt() As Decimal
    ''' <summary>
    ''' iOrdVATRate and iDefVATRate here, and iInvVATRate further down, are three separate Short
    ''' members, apart from the Decimal cVATAmt.
    ''' </summary>
    Property iOrdVATRate() As Short
    Property iDefVATRate() As Short
    Property cNetAmt() As Decimal
    Property sDesc() As String
    Property cCostAmt() As Decimal
    Property sngGrWeight() As Single
    Property lIntraKey() As Integer
    Property sISCommCode() As String
    Property sBinNum() As String
    Property sCommission() As String
    Property sType() As String
    Property sANACode() As String
    Property sGSType() As String
    Property sIsRetailOrder() As String
    Property iInvVATRate() As Short
    Property cVATAmt() As Decimal
    Property cRetailUnitPrice() As Decimal
    Property sIsRCSLItem() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASOBD
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region

#Region " Methods "

    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Search Methods ...
    Sub SearchByKey0(ByVal lSONum As Integer, ByVal iLine As Short)
    ''' <summary>
    ''' SearchByKey0 and SearchBySONumLine both take an Integer lSONum and a Short iLine, in that
    ''' order.
    ''' </summary>
    Sub SearchBySONumLine(ByVal lSONum As Integer, ByVal iLine As Short)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPCode As String)
    ''' <summary>
    ''' sPCode forms key 1 on its own and is also the second value of key 2, after sComplete.
    ''' </summary>
    Sub SearchByPCode(ByVal sPCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal sComplete As String, ByVal sPCode As String)
    Sub SearchByCompletePCode(ByVal sComplete As String, ByVal sPCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sBinNum As String)
    ''' <summary>
    ''' Key 3 is built from sBinNum alone.
    ''' </summary>
    Sub SearchByBinNum(ByVal sBinNum As String)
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
    ''' InsertFromSimilarTable takes the concrete MTASOBD class.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASOBD) As Boolean
    Function Zap() As Boolean

#End Region

End Interface
