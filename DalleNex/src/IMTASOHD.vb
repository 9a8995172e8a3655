' Declares a table contract over a wide Btrieve record that groups sInv-, sShp- and CWO-prefixed
' fields with a set of cOrd totals. It exposes eleven keys, numbered 0 to 10. Every key has a
' numbered SearchByKeyN member, a descriptive alias with the same parameters, and a parameterless
' PopulateKeyN. The find and write members match the other table interfaces here. IMTASOHDRecord
' carries the same data but gives several members different names, so the two interfaces cannot be
' matched purely by member name.
Imports System
Imports System.Runtime.InteropServices
Imports Btrieve

Public Interface IMTASOHD

#Region " Properties "

    Property sCCode() As String
    Property sInvoiced() As String
    Property sType() As String
    Property lSONum() As Integer
    Property dSODate() As Integer
    Property lLastInvNum() As Integer
    Property dLstInv() As Integer
    Property dLstShp() As Integer
    Property dExpShp() As Integer
    Property sInvName() As String
    Property sInvPostCode() As String
    Property sInvCountry() As String
    Property sInvContact() As String
    Property sInvEmail() As String
    Property sInvECCode() As String
    Property sShpCode() As String
    Property sShpName() As String
    ''' <summary>
    ''' sShpAddr is a parameterized property indexed by an Integer, so each address line is read or
    ''' written by supplying an index.
    ''' </summary>
    Property sShpAddr(ByVal x As Integer) As String
    Property sShpPostCode() As String
    Property sShpCountry() As String
    Property sShpContact() As String
    Property sShpEmail() As String
    Property sShpECCode() As String
    Property sEDITransaction() As String
    Property sPayVAT() As String
    Property iTerms() As Short
    Property sDesc() As String
    Property sCustOrd() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property lInvNum() As Integer
    Property sngDiscPer() As Single
    Property iDiscDays() As Short
    Property iCopies() As Short
    Property cServAmt() As Decimal
    Property sPrintOrder() As String
    Property sISDelTerms() As String
    Property iISDelMode() As Short
    Property sSlsp() As String
    Property sUpdateStock() As String
    Property sUserComplete() As String
    Property sChgVAT() As String
    Property lEDIVersion() As Integer
    ''' <summary>
    ''' dPostDateTime is a Double, while every other d-prefixed member here (dSODate, dLstInv,
    ''' dLstShp, dExpShp, dChgDate, dCWOPmtDate, dCWOChqDate) is an Integer.
    ''' </summary>
    Property dPostDateTime() As Double
    Property iCWOBank() As Short
    Property sCWOPmtAction() As String
    Property sCWOUnused() As String
    Property dCWOPmtDate() As Integer
    Property sCWORef() As String
    Property sCWOChqNo() As String
    Property dCWOChqDate() As Integer
    Property sCWONote() As String
    ''' <summary>
    ''' The CWO amounts and the cOrd totals that follow are all Decimal.
    ''' </summary>
    Property cCWOPmtAmt() As Decimal
    Property cCWOInvAmt() As Decimal
    Property cCWOAllocDisc() As Decimal
    Property cCWOAllocCash() As Decimal
    Property sSlip() As String
    Property sMarketCode() As String
    Property cOrdNetAmt() As Decimal
    Property cOrdCostAmt() As Decimal
    Property cOrdServAmt() As Decimal
    Property cOrdSDiscAmt() As Decimal
    Property cOrdVATAmt() As Decimal
    Property sKeyType() As String
    Property sXMLInvoice() As String
    Property sInvType() As String
    Property sIsIR35() As String
    Property sDiscMethod() As String
    Property sProjectCode() As String
    Property sCWOIsProtx() As String
    Property sngOverallDisc() As Single
    Property sIsRetailOrder() As String
    Property cMaxRCSLAmt() As Decimal
    Property cInvRCSLAmt() As Decimal
    Property lCWOProtxLogID() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASOHD
    Function CRC() As Integer

    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

#End Region

#Region " Methods "

    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; FileName, OpenMode and TrxID fall back to their declared
    ''' defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Search Methods ...
    Sub SearchByKey0(ByVal sCCode As String)
    ''' <summary>
    ''' sCCode forms key 0 on its own. It is also the first value of key 6 and the second value of
    ''' key 8.
    ''' </summary>
    Sub SearchByCCode(ByVal sCCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer)
    ''' <summary>
    ''' Key 1 takes sKeyType, sInvoiced and lSONum, in that order.
    ''' </summary>
    Sub SearchByKeyTypeInvoicedSONum(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal lSONum As Integer)
    ''' <summary>
    ''' lSONum forms key 2 on its own and is the last value in keys 1, 6 and 10.
    ''' </summary>
    Sub SearchBySONum(ByVal lSONum As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal lInvNum As Integer)
    ''' <summary>
    ''' Key 3 is built from lInvNum alone, so invoice numbers have their own key, separate from the
    ''' order-number keys.
    ''' </summary>
    Sub SearchByInvNum(ByVal lInvNum As Integer)
    Sub PopulateKey3()
    Sub SearchByKey4(ByVal dExpShp As Integer)
    ''' <summary>
    ''' Keys 4 and 7 each consist of a single Integer date, dExpShp and dSODate respectively. Key 5
    ''' is sMarketCode alone.
    ''' </summary>
    Sub SearchByExpShp(ByVal dExpShp As Integer)
    Sub PopulateKey4()
    Sub SearchByKey5(ByVal sMarketCode As String)
    Sub SearchByMarketCode(ByVal sMarketCode As String)
    Sub PopulateKey5()
    Sub SearchByKey6(ByVal sCCode As String, ByVal lSONum As Integer)
    Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer)
    Sub PopulateKey6()
    Sub SearchByKey7(ByVal dSODate As Integer)
    Sub SearchBySODate(ByVal dSODate As Integer)
    Sub PopulateKey7()
    Sub SearchByKey8(ByVal sInvoiced As String, ByVal sCCode As String)
    ''' <summary>
    ''' sInvoiced leads keys 8, 9 and 10, paired with sCCode, sSlsp and lSONum respectively.
    ''' </summary>
    Sub SearchByInvoicedCCode(ByVal sInvoiced As String, ByVal sCCode As String)
    Sub PopulateKey8()
    Sub SearchByKey9(ByVal sInvoiced As String, ByVal sSlsp As String)
    Sub SearchByInvoicedSlsp(ByVal sInvoiced As String, ByVal sSlsp As String)
    Sub PopulateKey9()
    Sub SearchByKey10(ByVal sInvoiced As String, ByVal lSONum As Integer)
    Sub SearchByInvoicedSONum(ByVal sInvoiced As String, ByVal lSONum As Integer)
    Sub PopulateKey10()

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
    ''' InsertFromSimilarTable takes the concrete MTASOHD class rather than the interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTASOHD) As Boolean
    Function Zap() As Boolean

#End Region

End Interface
