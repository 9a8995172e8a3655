' Declares contracts for record-based data tables, mostly in pairs: IAllocationLine with
' IMTAPMTRecord, IMTAPOBD with IMTAPOBDRecord, IPurchaseOrderHeader with IMTAPOHDRecord, IMTAPRF
' with IMTAPRFRecord, and IMTAPROD alone. Each table interface joins a record's fields to a shared
' set of operations. These are Open with a data path, key selection through the SearchBy and
' PopulateKey members, movement through the Find functions under an optional btrLock, writes
' through Update, Insert, InsertFromSimilarTable and Zap, and then Close. Each record interface
' carries only fields and Clone. Option Strict Off permits implicit narrowing conversions and late
' binding within this file.
Option Strict Off
Option Explicit On

''' <summary>
''' Of the 22 fields here, money amounts are Decimal, the VAT percentage is Single, dates are
''' Integer and the line number is Short. IMTAPMTRecord repeats the same 22 fields in the same order
''' with the same types, so a field added here and not there cannot be reached through the record
''' interface.
''' </summary>
Public Interface IAllocationLine
    Property sCode() As String
    Property sNLDept() As String
    ''' <summary>
    ''' Dates are declared as Integer, not Date, so comparisons and arithmetic on them are plain
    ''' integer operations and no Date conversion happens through this interface.
    ''' </summary>
    Property dDate() As Integer
    Property lNLAcct() As Integer
    Property lBatch() As Integer
    ''' <summary>
    ''' iLine is Short, so it holds -32768 to 32767. Converting a larger Integer such as 40000 into
    ''' it raises OverflowException while integer overflow checks are on, which is the Visual Basic
    ''' default.
    ''' </summary>
    Property iLine() As Short
    Property sType() As String
    Property cPRBal() As Decimal
    Property lAllocto() As Integer
    Property sInvNum() As String
    Property cAllocAmt() As Decimal
    Property cDiscAmt() As Decimal
    Property cVATContent() As Decimal
    ''' <summary>
    ''' sngVATAppPerc is Single while the amounts are Decimal, and Visual Basic widens Decimal to
    ''' Single when the two meet, so cAllocAmt * sngVATAppPerc yields a Single. An amount of
    ''' 1234567.89 multiplied by a Single 1 comes back as 1234568, because Single keeps about seven
    ''' significant digits. Converting the percentage with CDec first keeps the arithmetic in
    ''' Decimal.
    ''' </summary>
    Property sngVATAppPerc() As Single
    Property cIRBal() As Decimal
    Property lDaysToPay() As Integer
    Property dInvDate() As Integer
    Property cCISDeduction() As Decimal
    Property cCISOtherTaxable() As Decimal
    Property cCISOtherNonTaxable() As Decimal
    Property cCISLabour() As Decimal
    Property cCISMaterials() As Decimal
    ''' <summary>
    ''' The Boolean results of Open, Close, ReIndex, the Find functions, Update, Insert,
    ''' InsertFromSimilarTable and Zap say only whether a call worked. GetLastError, which returns
    ''' an Integer, is the only member on this interface that can report anything further.
    ''' </summary>
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' Clone returns IAllocationLine rather than IMTAPMTRecord, so the copy exposes the table
    ''' operations as well as the fields. IMTAPMTRecord.Clone, by contrast, returns only the
    ''' field-bearing record interface.
    ''' </summary>
    Function Clone() As IAllocationLine
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; FileName defaults to an empty string, OpenMode to btrOpen.Normal
    ''' and TrxID to TransactionIds.eTrxNone. DataPath has no ByVal keyword, which in Visual Basic
    ''' still means it is passed by value, so an implementation cannot change the caller's variable.
    ''' All five table interfaces declare this same Open signature.
    ''' </summary>
    Function Open(DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Each key number comes in two spellings with identical parameter lists, here SearchByKey0 and
    ''' SearchByNLAcctBatchLine, so either can replace the other without changing arguments. The
    ''' segments are positional and lNLAcct and lBatch are both Integer, so passing them in swapped
    ''' order compiles without complaint and supplies different values than intended.
    ''' </summary>
    Sub SearchByKey0(lNLAcct As Integer, lBatch As Integer, iLine As Short)
    Sub SearchByNLAcctBatchLine(lNLAcct As Integer, lBatch As Integer, iLine As Short)
    ''' <summary>
    ''' PopulateKey0 takes no arguments, so whatever key it builds can come only from state it can
    ''' already reach, such as properties set beforehand. The same holds for every PopulateKey
    ''' member in this file.
    ''' </summary>
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 has the single segment lBatch, while key 0 combines lNLAcct, lBatch and iLine, and key
    ''' 2 uses lAllocto alone.
    ''' </summary>
    Sub SearchByKey1(lBatch As Integer)
    Sub SearchByBatch(lBatch As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(lAllocto As Integer)
    Sub SearchByAllocto(lAllocto As Integer)
    Sub PopulateKey2()
    ''' <summary>
    ''' None of the Find functions takes key values; each takes only a btrLock that defaults to
    ''' btrLock.None. The record they act on can therefore depend only on state the object already
    ''' holds, such as values set through the SearchBy or PopulateKey members.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Update and Insert take no arguments, so anything they write can come only from the object's
    ''' current field values.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' InsertFromSimilarTable takes an IAllocationLine2, a different type from this interface, so a
    ''' source object needs that type and not just IAllocationLine. The tables type this parameter
    ''' differently: IPurchaseOrderHeader takes IPurchaseOrderHeader2, while IMTAPOBD, IMTAPRF and
    ''' IMTAPROD take the classes MTAPOBD, MTAPRF and MTAPROD.
    ''' </summary>
    Function InsertFromSimilarTable(Table As IAllocationLine2) As Boolean
    Function Zap() As Boolean
End Interface

''' <summary>
''' Declares the same 22 properties as IAllocationLine, plus a Clone that returns this interface. It
''' has no Open, search, Find or write members, so code holding only this type can read and set
''' fields but cannot call any table operation through it.
''' </summary>
Public Interface IMTAPMTRecord
    Property sCode() As String
    Property sNLDept() As String
    Property dDate() As Integer
    Property lNLAcct() As Integer
    Property lBatch() As Integer
    Property iLine() As Short
    Property sType() As String
    Property cPRBal() As Decimal
    Property lAllocto() As Integer
    Property sInvNum() As String
    Property cAllocAmt() As Decimal
    Property cDiscAmt() As Decimal
    Property cVATContent() As Decimal
    Property sngVATAppPerc() As Single
    Property cIRBal() As Decimal
    Property lDaysToPay() As Integer
    Property dInvDate() As Integer
    Property cCISDeduction() As Decimal
    Property cCISOtherTaxable() As Decimal
    Property cCISOtherNonTaxable() As Decimal
    Property cCISLabour() As Decimal
    Property cCISMaterials() As Decimal
    Function Clone() As IMTAPMTRecord
End Interface

''' <summary>
''' Quantities and weights here are Single, while prices and amounts are Decimal and the two VAT
''' rate fields are Short. iDefVATRate and iVATRate are separate settable properties, so nothing in
''' the interface keeps them equal.
''' </summary>
Public Interface IMTAPOBD
    Property lPONum() As Integer
    Property iLine() As Short
    Property sPCode() As String
    Property sANACode() As String
    Property sSuppPCode() As String
    Property dPODate() As Integer
    ''' <summary>
    ''' Multiplying sngOrdQty by cUnitPrice yields a Single, since Visual Basic widens Decimal to
    ''' Single. A quantity of 10 at 123456.78 gives a Single near 1234567.8 that cannot hold the
    ''' exact cents, because Single keeps about seven significant digits.
    ''' </summary>
    Property sngOrdQty() As Single
    Property cUnitPrice() As Decimal
    Property sngGrWeight() As Single
    Property sngDiscPerc() As Single
    Property cDiscAmt() As Decimal
    Property iDefVATRate() As Short
    Property iVATRate() As Short
    Property cNetAmt() As Decimal
    Property cVATAmt() As Decimal
    Property sDesc() As String
    Property sngBOQty() As Single
    Property sngRecQty() As Single
    Property sngInvQty() As Single
    Property sngRecdTDQty() As Single
    Property sngInvdTDQty() As Single
    Property cInvPPU() As Decimal
    Property sStatus() As String
    Property sComplete() As String
    Property sCostCentre() As String
    Property sISCommCode() As String
    Property sOrigin() As String
    Property sGMV() As String
    Property lIntraKey() As Integer
    Property dExpRecDate() As Integer
    Property dRevRecDate() As Integer
    Property cInvNet() As Decimal
    Property sngUnitsClear() As Single
    Property sUnused() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    ''' <summary>
    ''' As with IAllocationLine, Clone returns the table interface itself, not IMTAPOBDRecord.
    ''' </summary>
    Function Clone() As IMTAPOBD
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Of the five keys, key 0 is lPONum alone and key 1 is lPONum followed by iLine, so they share
    ''' a leading segment. Keys 2 to 4 are built on sPCode: key 2 puts sComplete in front of it, key
    ''' 3 adds dPODate after it, and key 4 uses it alone.
    ''' </summary>
    Sub SearchByKey0(lPONum As Integer)
    Sub SearchByPONum(lPONum As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(lPONum As Integer, iLine As Short)
    Sub SearchByPONumLine(lPONum As Integer, iLine As Short)
    Sub PopulateKey1()
    Sub SearchByKey2(sComplete As String, sPCode As String)
    Sub SearchByCompletePCode(sComplete As String, sPCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(sPCode As String, dPODate As Integer)
    Sub SearchByPCodePODate(sPCode As String, dPODate As Integer)
    Sub PopulateKey3()
    Sub SearchByKey4(sPCode As String)
    Sub SearchByPCode(sPCode As String)
    Sub PopulateKey4()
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
    ''' InsertFromSimilarTable here takes the class MTAPOBD rather than an interface, so only that
    ''' class or a subclass can be passed. Another implementation of IMTAPOBD cannot.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTAPOBD) As Boolean
    Function Zap() As Boolean
End Interface

''' <summary>
''' Declares the same 34 properties as IMTAPOBD in the same order and with the same types, with
''' Clone returning this interface and no table operations.
''' </summary>
Public Interface IMTAPOBDRecord
    Property lPONum() As Integer
    Property iLine() As Short
    Property sPCode() As String
    Property sANACode() As String
    Property sSuppPCode() As String
    Property dPODate() As Integer
    Property sngOrdQty() As Single
    Property cUnitPrice() As Decimal
    Property sngGrWeight() As Single
    Property sngDiscPerc() As Single
    Property cDiscAmt() As Decimal
    Property iDefVATRate() As Short
    Property iVATRate() As Short
    Property cNetAmt() As Decimal
    Property cVATAmt() As Decimal
    Property sDesc() As String
    Property sngBOQty() As Single
    Property sngRecQty() As Single
    Property sngInvQty() As Single
    Property sngRecdTDQty() As Single
    Property sngInvdTDQty() As Single
    Property cInvPPU() As Decimal
    Property sStatus() As String
    Property sComplete() As String
    Property sCostCentre() As String
    Property sISCommCode() As String
    Property sOrigin() As String
    Property sGMV() As String
    Property lIntraKey() As Integer
    Property dExpRecDate() As Integer
    Property dRevRecDate() As Integer
    Property cInvNet() As Decimal
    Property sngUnitsClear() As Single
    Property sUnused() As String
    Function Clone() As IMTAPOBDRecord
End Interface

''' <summary>
''' Declares eight keys, numbered 0 to 7, each with a numbered and a named search form and a
''' PopulateKey member. lPONum is the sole segment of key 3 and the trailing segment of keys 2, 6
''' and 7, while sCode leads keys 0, 1 and 6.
''' </summary>
Public Interface IPurchaseOrderHeader
    Property sCode() As String
    Property sStatus() As String
    Property sComplete() As String
    Property lPONum() As Integer
    Property dPODate() As Integer
    Property dLstInv() As Integer
    Property dExpRecDate() As Integer
    Property sSupName() As String
    ''' <summary>
    ''' sSupAddr and sShpAddr take an Integer index whose valid range the interface does not state,
    ''' so the accepted values are set by the implementation.
    ''' </summary>
    Property sSupAddr(ByVal x As Integer) As String
    Property sSupPostCode() As String
    Property sSupCountry() As String
    Property sSupEmail() As String
    Property sSupContact() As String
    Property sSupECCode() As String
    Property sShpCode() As String
    Property sShpName() As String
    Property sShpAddr(ByVal x As Integer) As String
    Property sShpPostCode() As String
    Property sShpCountry() As String
    Property sShpEmail() As String
    Property sShpContact() As String
    Property sShpECCode() As String
    Property iCopies() As Short
    Property sDesc() As String
    Property sSuppord() As String
    Property sShipVia() As String
    Property sVATType() As String
    Property iDiscDays() As Short
    Property sGarbage() As String
    Property sngDiscPerc() As Single
    Property dInvDate() As Integer
    Property sInvNum() As String
    Property sngInvDiscPerc() As Single
    Property iInvDiscDays() As Short
    Property iISDelMode() As Short
    Property sISDelTerms() As String
    Property sApproved(ByVal x As Integer) As String
    ''' <summary>
    ''' cNetAmt and cVATAmt are indexed here, whereas on IMTAPOBD they are plain scalars. Code that
    ''' moves amounts between a detail line and a header must therefore supply an index on the
    ''' header side.
    ''' </summary>
    Property cNetAmt(ByVal x As Integer) As Decimal
    Property cVATAmt(ByVal x As Integer) As Decimal
    Property cDiscAmt() As Decimal
    Property cDiscAblAmt() As Decimal
    Property dDiscDue() As Integer
    Property sCostCentre() As String
    Property sGS() As String
    Property cServAmt() As Decimal
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sInvComplete() As String
    Property sUserComplete() As String
    Property sOrderedBy() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property lEDIVersion() As Integer
    Property cOrdAmt() As Decimal
    Property sTagCode() As String
    Property sDropShipToCustomer() As String
    Property sDropShipCustCode() As String
    Property sUnused() As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IPurchaseOrderHeader
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(sCode As String)
    Sub SearchByCode(sCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(sCode As String, dPODate As Integer)
    Sub SearchByCodePODate(sCode As String, dPODate As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(sStatus As String, lPONum As Integer)
    Sub SearchByStatusPONum(sStatus As String, lPONum As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(lPONum As Integer)
    Sub SearchByPONum(lPONum As Integer)
    Sub PopulateKey3()
    Sub SearchByKey4(dPODate As Integer)
    Sub SearchByPODate(dPODate As Integer)
    Sub PopulateKey4()
    Sub SearchByKey5(sOrderedBy As String)
    Sub SearchByOrderedBy(sOrderedBy As String)
    Sub PopulateKey5()
    Sub SearchByKey6(sCode As String, lPONum As Integer)
    Sub SearchByCodePONum(sCode As String, lPONum As Integer)
    Sub PopulateKey6()
    Sub SearchByKey7(sSuppord As String, lPONum As Integer)
    Sub SearchBySuppordPONum(sSuppord As String, lPONum As Integer)
    Sub PopulateKey7()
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
    ''' InsertFromSimilarTable takes IPurchaseOrderHeader2, an interface, so any object implementing
    ''' it can serve as the source rather than one particular class.
    ''' </summary>
    Function InsertFromSimilarTable(Table As IPurchaseOrderHeader2) As Boolean
    Function Zap() As Boolean
End Interface

''' <summary>
''' Mirrors IPurchaseOrderHeader field for field and in the same order, except that it declares no
''' sSupAddr. sShpAddr is present, so supplier address lines cannot be read or set through this
''' record interface.
''' </summary>
Public Interface IMTAPOHDRecord
    Property sCode() As String
    Property sStatus() As String
    Property sComplete() As String
    Property lPONum() As Integer
    Property dPODate() As Integer
    Property dLstInv() As Integer
    Property dExpRecDate() As Integer
    Property sSupName() As String
    Property sSupPostCode() As String
    Property sSupCountry() As String
    Property sSupEmail() As String
    Property sSupContact() As String
    Property sSupECCode() As String
    Property sShpCode() As String
    Property sShpName() As String
    Property sShpAddr(ByVal x As Integer) As String
    Property sShpPostCode() As String
    Property sShpCountry() As String
    Property sShpEmail() As String
    Property sShpContact() As String
    Property sShpECCode() As String
    Property iCopies() As Short
    Property sDesc() As String
    Property sSuppord() As String
    Property sShipVia() As String
    Property sVATType() As String
    Property iDiscDays() As Short
    Property sGarbage() As String
    Property sngDiscPerc() As Single
    Property dInvDate() As Integer
    Property sInvNum() As String
    Property sngInvDiscPerc() As Single
    Property iInvDiscDays() As Short
    Property iISDelMode() As Short
    Property sISDelTerms() As String
    Property sApproved(ByVal x As Integer) As String
    Property cNetAmt(ByVal x As Integer) As Decimal
    Property cVATAmt(ByVal x As Integer) As Decimal
    Property cDiscAmt() As Decimal
    Property cDiscAblAmt() As Decimal
    Property dDiscDue() As Integer
    Property sCostCentre() As String
    Property sGS() As String
    Property cServAmt() As Decimal
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property sInvComplete() As String
    Property sUserComplete() As String
    Property sOrderedBy() As String
    Property sChgWho() As String
    Property dChgDate() As Integer
    Property lEDIVersion() As Integer
    Property cOrdAmt() As Decimal
    Property sTagCode() As String
    Property sDropShipToCustomer() As String
    Property sDropShipCustCode() As String
    Property sUnused() As String
    Function Clone() As IMTAPOHDRecord
End Interface

''' <summary>
''' Has a single key, sUserCode followed by sFormName, and holds control data in three indexed
''' properties: lControlType, lControlIndex and sControlValue. Each takes its own Integer index, and
''' the interface neither states a range nor links entries across the three.
''' </summary>
Public Interface IMTAPRF
    Property sUserCode() As String
    Property sFormName() As String
    Property sRemember() As String
    Property lControlType(ByVal x As Integer) As Integer
    Property lControlIndex(ByVal x As Integer) As Integer
    Property sControlValue(ByVal x As Integer) As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPRF
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' Both segments are Strings, so passing sFormName and sUserCode in swapped order compiles
    ''' without complaint.
    ''' </summary>
    Sub SearchByKey0(sUserCode As String, sFormName As String)
    Sub SearchByUserCodeFormName(sUserCode As String, sFormName As String)
    Sub PopulateKey0()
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
    ''' The parameter is the class MTAPRF, so only that class or a subclass can be passed as the
    ''' source.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTAPRF) As Boolean
    Function Zap() As Boolean
End Interface

Public Interface IMTAPRFRecord
    Property sUserCode() As String
    Property sFormName() As String
    Property sRemember() As String
    Property lControlType(ByVal x As Integer) As Integer
    Property lControlIndex(ByVal x As Integer) As Integer
    ''' <summary>
    ''' sControlName is declared on this record interface but not on IMTAPRF, so a control name set
    ''' here cannot be read back through the table interface.
    ''' </summary>
    Property sControlName(ByVal x As Integer) As String
    Property sControlValue(ByVal x As Integer) As String
    Function Clone() As IMTAPRFRecord
End Interface

''' <summary>
''' Declares nine keys, numbered 0 to 8. sCode is the sole segment of key 1 and the trailing segment
''' of keys 2, 6 and 8, after sCategory, sType and sSuppCode respectively.
''' </summary>
Public Interface IMTAPROD
    Property sCategory() As String
    Property sCode() As String
    Property sType() As String
    Property sDesc() As String
    Property sDiscontinued() As String
    Property iLastLead() As Short
    Property iAvgLead() As Short
    Property iTimeAvgCalc() As Short
    Property iVATRate() As Short
    Property sGS() As String
    Property sSerialNo() As String
    Property cStdCost() As Decimal
    Property cAvgCost() As Decimal
    Property cLastCost() As Decimal
    Property cRetailPrice() As Decimal
    ''' <summary>
    ''' sngStdDiscPerc, cQtyPrice and sngQtyBreak each take an Integer index that the interface
    ''' neither bounds nor links across the three. Because the break quantities are Single, adding
    ''' 0.1 ten times in Single gives about 1.0000001, not 1, so exact equality tests against a
    ''' break value can miss.
    ''' </summary>
    Property sngStdDiscPerc(ByVal x As Integer) As Single
    Property cQtyPrice(ByVal x As Integer) As Decimal
    Property sngQtyBreak(ByVal x As Integer) As Single
    ''' <summary>
    ''' The stock quantities, including sngQtyAvail, are separate settable properties, so nothing in
    ''' the interface derives sngQtyAvail from the in-stock or order quantities.
    ''' </summary>
    Property sngQtyInStock() As Single
    Property sngQtyOnSO() As Single
    Property sngQtyOnPO() As Single
    Property sngQtyOnBO() As Single
    Property sngQtyAvail() As Single
    Property sngQtyOnDisplay() As Single
    Property sngQtyInQuarantine() As Single
    Property dLastSale() As Integer
    Property dLastReceipt() As Integer
    Property dLastPurch() As Integer
    Property lLastPONum() As Integer
    Property dExpires() As Integer
    Property sBinNo() As String
    Property sSuppCode() As String
    Property sSuppProdCode() As String
    Property sSuppProdDesc() As String
    Property sngSuppMinOrdQty() As Single
    Property sAlternateProductCode() As String
    Property sUnitType() As String
    Property sUnitWeightDesc() As String
    Property sngUnitQty() As Single
    Property sngUnitWeight() As Single
    Property sISCommCode() As String
    Property sngISSuppUnits() As Single
    Property sngReOrdLvl() As Single
    Property sngReOrdQty() As Single
    Property sANACode() As String
    ''' <summary>
    ''' lSalesAcc, iSalesAccPerc and sSalesDep each take an Integer index. iSalesAccPerc is Short,
    ''' so it holds whole numbers only, and Visual Basic rounds fractional values to even on
    ''' conversion: 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Property lSalesAcc(ByVal x As Integer) As Integer
    Property iSalesAccPerc(ByVal x As Integer) As Short
    Property sFreeSpace1() As String
    Property lCostAcc() As Integer
    Property lStockAcc() As Integer
    Property sSalesDep(ByVal x As Integer) As String
    Property sCostDep() As String
    Property sStockDep() As String
    Property sOrigin() As String
    Property sCommission() As String
    Property sIsRCSLItem() As String
    Property dLstStTakeDate() As Integer
    Property sLstStTakeBy() As String
    Property sIncSSDReport() As String
    ''' <summary>
    ''' Period figures are addressed by a dranovanAccountingYear and a dranovanAccountingPeriod
    ''' rather than by plain integers. The YTD properties below are separate settable
    ''' properties, so nothing in the interface keeps them equal to a sum of the period figures.
    ''' </summary>
    Property sngQtyIn(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single
    Property sngQtyOut(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single
    Property sngQtySold(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single
    Property cSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cCost(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cPurch(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cValIn(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property cValOut(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal
    Property sngYTDQtyIn() As Single
    Property sngYTDQtyOut() As Single
    Property sngYTDQtySold() As Single
    Property cYTDSales() As Decimal
    Property cYTDCost() As Decimal
    Property cYTDPurch() As Decimal
    Property cYTDValIn() As Decimal
    Property cYTDValOut() As Decimal
    Property sImagePath() As String
    Property sUNSPSCNumber() As String
    Property lUniqueID() As Integer
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPROD
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    Sub SearchByKey0(sCategory As String)
    Sub SearchByCategory(sCategory As String)
    Sub PopulateKey0()
    Sub SearchByKey1(sCode As String)
    Sub SearchByCode(sCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(sCategory As String, sCode As String)
    Sub SearchByCategoryCode(sCategory As String, sCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(sDesc As String)
    Sub SearchByDesc(sDesc As String)
    Sub PopulateKey3()
    Sub SearchByKey4(sBinNo As String)
    Sub SearchByBinNo(sBinNo As String)
    Sub PopulateKey4()
    Sub SearchByKey5(sANACode As String)
    Sub SearchByANACode(sANACode As String)
    Sub PopulateKey5()
    Sub SearchByKey6(sType As String, sCode As String)
    Sub SearchByTypeCode(sType As String, sCode As String)
    Sub PopulateKey6()
    ''' <summary>
    ''' Key 7 is the only key on this interface with a numeric segment, lUniqueID. Every other key
    ''' is made from String fields.
    ''' </summary>
    Sub SearchByKey7(lUniqueID As Integer)
    Sub SearchByUniqueID(lUniqueID As Integer)
    Sub PopulateKey7()
    Sub SearchByKey8(sSuppCode As String, sCode As String)
    Sub SearchBySuppCodeCode(sSuppCode As String, sCode As String)
    Sub PopulateKey8()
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
    ''' The parameter is the class MTAPROD, so only that class or a subclass can be passed as the
    ''' source.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTAPROD) As Boolean
    Function Zap() As Boolean
End Interface
