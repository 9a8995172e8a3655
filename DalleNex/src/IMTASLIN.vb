' Declares the contract for a table object over a Btrieve file. It exposes the record's fields as
' typed properties, along with open, close, key selection, positioning and write operations. Each
' of the nine keys, numbered 0 to 8, has three members: a SearchByKeyN member, a descriptive alias
' with the same parameters, and a parameterless PopulateKeyN. The Find functions all take an
' optional btrLock and return a Boolean, and GetLastError sits beside them returning an Integer.
' IMTASLINRecord repeats the same field list without any table operations.
Imports System
Imports System.Runtime.InteropServices
Imports Btrieve

Public Interface IMTASLIN

#Region " Properties "

    ''' <summary>
    ''' Date-like members such as dBatchDate and dInvDate are declared as Integer, not Date, so no
    ''' date conversion is implied by this contract.
    ''' </summary>
    Property sCode() As String
    Property sSlsp() As String
    Property sType() As String
    Property sIO() As String
    Property dBatchDate() As Integer
    Property lInvNum() As Integer
    Property iInvLine() As Short
    Property sPCat() As String
    Property sPCode() As String
    Property sDesc() As String
    ''' <summary>
    ''' Money amounts use Decimal, while the discount percentage, the four quantities and sngVatRate
    ''' use Single. iVATRate further down is a separate Short member, distinct from sngVatRate.
    ''' </summary>
    Property cUnitPrice() As Decimal
    Property cUnitCost() As Decimal
    Property cLineDiscAmt() As Decimal
    Property sngLineDiscPerc() As Single
    Property sngOrdQty() As Single
    Property sngTDQty() As Single
    Property sngNowQty() As Single
    Property sngBOQty() As Single
    Property cCostAmt() As Decimal
    Property cNetAmt() As Decimal
    Property cVATAmt() As Decimal
    Property sngVatRate() As Single
    Property lBatch() As Integer
    Property iBatchLine() As Short
    Property lOrdNum() As Integer
    Property iOrdLine() As Short
    Property iVATRate() As Short
    Property sPMS() As String
    Property sCommission() As String
    Property sGMV() As String
    Property sChgWho() As String
    Property sMarketCode() As String
    Property sUserComplete() As String
    Property sUpdatedStock() As String
    Property dInvDate() As Integer
    Property sGSType() As String
    Property sIsRetailInvoice() As String
    Property sIsRCSLItem() As String
    Property cRetailUnitPrice() As Decimal

    ''' <summary>
    ''' RecordLengthIsValid, GetLastError, Clone and CRC sit in the Properties region but are
    ''' declared as functions. Clone returns another IMTASLIN, so a copy keeps the full table
    ''' contract rather than the record-only IMTASLINRecord.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASLIN
    Function CRC() As Integer

    ''' <summary>
    ''' TableName, Count and Length are read-only, so callers cannot set them through this
    ''' interface.
    ''' </summary>
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region

#Region " Methods "

    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName, the open mode (btrOpen.Normal when omitted) and the
    ''' transaction id (TransactionIds.eTrxNone when omitted) are all optional.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Search Methods ...
    Sub SearchByKey0(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
    ''' <summary>
    ''' SearchByKey0 and this alias take the same three values, sSlsp, dBatchDate and lInvNum, in
    ''' that order. The same pairing of a numbered name with a descriptive name repeats for keys 1
    ''' to 8, so an implementation must keep each pair consistent.
    ''' </summary>
    Sub SearchBySlspBatchDateInvNum(ByVal sSlsp As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
    ''' <summary>
    ''' Unlike the two search members for a key, each PopulateKeyN takes no arguments.
    ''' </summary>
    Sub PopulateKey0()
    ''' <summary>
    ''' sPMS leads keys 1, 5 and 6, each time followed by a different pair: lInvNum and iInvLine,
    ''' lOrdNum and iOrdLine, or sCode and dBatchDate.
    ''' </summary>
    Sub SearchByKey1(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short)
    Sub SearchByPMSInvNumInvLine(ByVal sPMS As String, ByVal lInvNum As Integer, ByVal iInvLine As Short)
    Sub PopulateKey1()
    ''' <summary>
    ''' Keys 2 and 3 both end in dBatchDate, led by sPCat and sPCode respectively. Key 8 also ends
    ''' in dBatchDate, after sCode and sPCode.
    ''' </summary>
    Sub SearchByKey2(ByVal sPCat As String, ByVal dBatchDate As Integer)
    Sub SearchByPCatBatchDate(ByVal sPCat As String, ByVal dBatchDate As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub SearchByPCodeBatchDate(ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub PopulateKey3()
    ''' <summary>
    ''' Key 4 is the only key built purely from numbers: an Integer lBatch and a Short iBatchLine.
    ''' </summary>
    Sub SearchByKey4(ByVal lBatch As Integer, ByVal iBatchLine As Short)
    Sub SearchByBatchBatchLine(ByVal lBatch As Integer, ByVal iBatchLine As Short)
    Sub PopulateKey4()
    Sub SearchByKey5(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
    Sub SearchByPMSOrdNumOrdLine(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
    Sub PopulateKey5()
    Sub SearchByKey6(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer)
    Sub SearchByPMSCodeBatchDate(ByVal sPMS As String, ByVal sCode As String, ByVal dBatchDate As Integer)
    Sub PopulateKey6()
    ''' <summary>
    ''' Key 7 is the only key with a single value, the String sGMV.
    ''' </summary>
    Sub SearchByKey7(ByVal sGMV As String)
    Sub SearchByGMV(ByVal sGMV As String)
    Sub PopulateKey7()
    Sub SearchByKey8(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub SearchByCodePCodeBatchDate(ByVal sCode As String, ByVal sPCode As String, ByVal dBatchDate As Integer)
    Sub PopulateKey8()

    ' Find Methods ...
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' All eight Find functions share one signature: an optional btrLock, which is btrLock.None
    ''' when omitted, and a Boolean result.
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
    ''' Insert and Update take no arguments. InsertFromSimilarTable takes the concrete MTASLIN class
    ''' rather than an IMTASLIN, so it is tied to that one implementation.
    ''' </summary>
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As MTASLIN) As Boolean
    Function Zap() As Boolean

#End Region

End Interface
