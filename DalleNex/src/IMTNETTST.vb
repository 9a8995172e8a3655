' Declares the contract for an order table object whose properties form one order record. It
' covers invoice and shipping parties, terms, cash-with-order payment details and order totals.
' Eleven keys, numbered 0 to 10, are declared, each as a numbered search, a named search taking
' the same parameters and a parameterless PopulateKey. A caller opens the table, sets one key and
' positions with a Find command. It then reads the properties or writes with Insert, Update or Zap
' before Close.
Option Explicit On
Option Strict On

Public Interface IMTNETTST

    ' Properties

    Property sCCode() As String
    Property sInvoiced() As String
    Property sType() As String
    Property lSONum() As Integer
    ''' <summary>
    ''' dSODate, dLstInv, dLstShp, dExpShp and the other d-prefixed dates are Integers, while
    ''' dPostDateTime further down is a Double.
    ''' </summary>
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
    ''' sShpAddr is indexed by an Integer x, so one property exposes several shipping address
    ''' values.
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
    ''' <summary>
    ''' cServAmt and the cCWO and cOrd amounts are Decimal, while sngDiscPer and sngOverallDisc are
    ''' Singles and so carry floating-point rounding.
    ''' </summary>
    Property cServAmt() As Decimal
    Property sPrintOrder() As String
    Property sISDelTerms() As String
    Property iISDelMode() As Short
    Property sSlsp() As String
    Property sUpdateStock() As String
    Property sUserComplete() As String
    Property sChgVAT() As String
    Property lEDIVersion() As Integer
    Property dPostDateTime() As Double
    Property iCWOBank() As Short
    Property sCWOPmtAction() As String
    Property sCWOUnused() As String
    Property dCWOPmtDate() As Integer
    Property sCWORef() As String
    Property sCWOChqNo() As String
    Property dCWOChqDate() As Integer
    Property sCWONote() As String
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
    ''' <summary>
    ''' sKeyType forms the first part of key 1.
    ''' </summary>
    Property sKeyType() As String
    Property sXMLInvoice() As String
    Property sInvType() As String
    Property sIsIR35() As String
    Property sDiscMethod() As String
    Property sProjectCode() As String
    Property sngOverallDisc() As Single
    Property sIsRetailOrder() As String


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTNETTST
    Function CRC() As Integer

    ' Main Engine Methods
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. The defaults are an empty FileName, btrOpen.Normal and
    ''' TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Start Of Search Routines

    Overloads Sub SearchByKey0(ByVal sCCode As String)
    Overloads Sub SearchByCCode(ByVal sCCode As String)
    Overloads Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 takes key type, invoiced marker and order number, in that order.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer)
    Overloads Sub SearchByKeyTypeInvoicedSONum(ByVal sKeyType As String, ByVal sInvoiced As String, ByVal lSONum As Integer)
    Overloads Sub PopulateKey1()

    ''' <summary>
    ''' Keys 2, 3, 4, 5 and 7 each index a single field: order number, invoice number, expected ship
    ''' date, market code and order date.
    ''' </summary>
    Overloads Sub SearchByKey2(ByVal lSONum As Integer)
    Overloads Sub SearchBySONum(ByVal lSONum As Integer)
    Overloads Sub PopulateKey2()

    Overloads Sub SearchByKey3(ByVal lInvNum As Integer)
    Overloads Sub SearchByInvNum(ByVal lInvNum As Integer)
    Overloads Sub PopulateKey3()

    Overloads Sub SearchByKey4(ByVal dExpShp As Integer)
    Overloads Sub SearchByExpShp(ByVal dExpShp As Integer)
    Overloads Sub PopulateKey4()

    Overloads Sub SearchByKey5(ByVal sMarketCode As String)
    Overloads Sub SearchByMarketCode(ByVal sMarketCode As String)
    Overloads Sub PopulateKey5()

    Overloads Sub SearchByKey6(ByVal sCCode As String, ByVal lSONum As Integer)
    Overloads Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer)
    Overloads Sub PopulateKey6()

    Overloads Sub SearchByKey7(ByVal dSODate As Integer)
    Overloads Sub SearchBySODate(ByVal dSODate As Integer)
    Overloads Sub PopulateKey7()

    ''' <summary>
    ''' Keys 8, 9 and 10 all begin with sInvoiced, then add the customer code, sSlsp or the order
    ''' number.
    ''' </summary>
    Overloads Sub SearchByKey8(ByVal sInvoiced As String, ByVal sCCode As String)
    Overloads Sub SearchByInvoicedCCode(ByVal sInvoiced As String, ByVal sCCode As String)
    Overloads Sub PopulateKey8()

    Overloads Sub SearchByKey9(ByVal sInvoiced As String, ByVal sSlsp As String)
    Overloads Sub SearchByInvoicedSlsp(ByVal sInvoiced As String, ByVal sSlsp As String)
    Overloads Sub PopulateKey9()

    Overloads Sub SearchByKey10(ByVal sInvoiced As String, ByVal lSONum As Integer)
    Overloads Sub SearchByInvoicedSONum(ByVal sInvoiced As String, ByVal lSONum As Integer)
    Overloads Sub PopulateKey10()

    ' Start of Find Commands
    Function FindExact(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As DalleNex.btrLock = DalleNex.btrLock.None) As Boolean

    ' Put Commands
    Function Update() As Boolean
    Function Insert() As Boolean

    ' Table Specific Functionality (From SQL Connected Version)
    Function InsertFromSimilarTable(ByVal Table As MTNETTST) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
