' Declares the contract for a table object over invoice-line records: codes, invoice, batch and
' order numbers, prices, quantities, VAT fields and stock flags. Dates such as dBatchDate and
' dInvDate are Integers, amounts are Decimal and quantities are Single. Each of five keys,
' numbered 0 to 4, gets a SearchByKeyN, a named twin with the same signature and a parameterless
' PopulateKeyN. Reads go through the Find methods, which return Boolean and take an optional
' btrLock. Writes go through Update, Insert, InsertFromSimilarTable and Zap, and GetLastError
' returns an Integer alongside those Boolean results.
Imports System.Runtime.InteropServices

''' <summary>
''' IMTWSLIN Data Table Class Interface
''' </summary>
Public Interface IMTWSLIN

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
    Property sGSType() As String 'Slip Type ... 

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTWSLIN
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '*** Search Methods By Defined Summary (Keys) from the Btrieve Table Configuration File ***
    Sub SearchByKey0(ByVal sPCat As String, ByVal sPCode As String)
    ''' <summary>
    ''' Named twin of SearchByKey0, taking sPCat and sPCode in the same order.
    ''' </summary>
    Sub SearchByPCatPCode(ByVal sPCat As String, ByVal sPCode As String)
    ''' <summary>
    ''' Has no parameters, so any key 0 value it uses must come from state the object already holds,
    ''' such as sPCat and sPCode.
    ''' </summary>
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 is key 0 with sCode put in front. For example, SearchByKey1(code, cat, prod) takes the
    ''' two SearchByKey0 arguments after a leading code.
    ''' </summary>
    Sub SearchByKey1(ByVal sCode As String, ByVal sPCat As String, ByVal sPCode As String)
    Sub SearchByCodePCatPCode(ByVal sCode As String, ByVal sPCat As String, ByVal sPCode As String)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 begins with the Decimal cNetAmt and then holds the two fields of key 3, sCode and
    ''' sPMS, in the same order.
    ''' </summary>
    Sub SearchByKey2(ByVal cNetAmt As Decimal, ByVal sCode As String, ByVal sPMS As String)
    Sub SearchByNetAmtCodePMS(ByVal cNetAmt As Decimal, ByVal sCode As String, ByVal sPMS As String)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal sCode As String, ByVal sPMS As String)
    Sub SearchByCodePMS(ByVal sCode As String, ByVal sPMS As String)
    Sub PopulateKey3()
    ''' <summary>
    ''' Key 4 mixes types: two strings, then the Integers dBatchDate and lInvNum. This order differs
    ''' from the order the properties are declared in.
    ''' </summary>
    Sub SearchByKey4(ByVal sMarketCode As String, ByVal sCode As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
    Sub SearchByMarketCodeCodeBatchDateInvNum(ByVal sMarketCode As String, ByVal sCode As String, ByVal dBatchDate As Integer, ByVal lInvNum As Integer)
    Sub PopulateKey4()

    '*** Find Methods for Data Tables not Related to Btrieve ***
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Like FindExact above, each Find takes an optional btrLock that defaults to None (0). Wait
    ''' (100) and NoWait (200) are the other choices, with the status codes noted on that enum.
    ''' </summary>
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    '*** Data Maintenance ***
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Takes the concrete MTWSLIN class rather than IMTWSLIN, so another implementation of the
    ''' interface cannot be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTWSLIN) As Boolean
    Function Zap() As Boolean

End Interface 'IMTWSLIN 
