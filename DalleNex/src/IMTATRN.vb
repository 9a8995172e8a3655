''' <summary>
''' Declares the transaction table object, whose fields cover source and code, lNLAcct and sNLDept,
''' batch date, batch and line number, type fields, currency and rate, several Decimal amounts,
''' flags, invoice and order references, reconciliation fields, version fields and a tag code. Eight
''' keys are declared, several of them built from overlapping fields, so the same fields can be
''' reached through different orderings. Every SearchByKeyN has a named twin with the same
''' parameters. The Find methods take no key value and rely on the state those calls set.
''' </summary>
Public Interface IMTATRN

    ' Fields
    Property sSource() As String
    Property sCode() As String
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sEDI() As String
    Property dBatchDate() As Integer
    Property lBatch() As Integer
    Property iLinum() As Short
    Property sType() As String
    Property sSubType() As String
    Property sCurCode() As String
    Property sCurSource() As String
    ''' <summary>
    ''' sngRate and sngEMURate are Single. In Visual Basic, multiplying a Decimal such as cAmt by a
    ''' Single yields a Single, so convert the rate first to keep a Decimal result.
    ''' </summary>
    Property sngRate() As Single
    Property cAmt() As Decimal
    Property cFAmt() As Decimal
    Property cRBal() As Decimal
    Property cReval() As Decimal
    Property cEMUAmt() As Decimal
    Property sngEMURate() As Single
    Property sFlag1() As String
    Property sFlag2() As String
    Property sInvNum() As String
    Property sDesc() As String
    Property sCompleted() As String
    Property dInvDate() As Integer
    Property lOrdNum() As Integer
    Property sGMV() As String
    Property dChgDate() As Integer
    Property sWho() As String
    Property sReconciled() As String
    Property sReconRef() As String
    Property iSeq() As Short
    Property sNoPmtAlloc() As String
    Property iMajVer() As Short
    Property iMinVer() As Short
    Property sProdVer() As String
    Property sTagCode() As String
    Property sUnused() As String
    Property dLstODueIntChg() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTATRN
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal sCode As String)
    Sub SearchByCode(ByVal sCode As String)
    Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 extends key 0 with lNLAcct, sNLDept, dBatchDate and lBatch. Key 2 is the same list
    ''' without the leading sCode.
    ''' </summary>
    Sub SearchByKey1(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub SearchByCodeNLAcctNLDeptBatchDateBatch(ByVal sCode As String, ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub PopulateKey1()

    Sub SearchByKey2(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub SearchByNLAcctNLDeptBatchDateBatch(ByVal lNLAcct As Integer, ByVal sNLDept As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)
    Sub PopulateKey2()

    ''' <summary>
    ''' Key 4 is key 3 without iLinum; both start with lBatch.
    ''' </summary>
    Sub SearchByKey3(ByVal lBatch As Integer, ByVal iLinum As Short)
    Sub SearchByBatchLinum(ByVal lBatch As Integer, ByVal iLinum As Short)
    Sub PopulateKey3()

    Sub SearchByKey4(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey4()

    ''' <summary>
    ''' Key 5 uses sReconRef alone, and key 6 puts sReconciled before it. Both are Strings, so
    ''' swapping the two arguments still compiles.
    ''' </summary>
    Sub SearchByKey5(ByVal sReconRef As String)
    Sub SearchByReconRef(ByVal sReconRef As String)
    Sub PopulateKey5()

    Sub SearchByKey6(ByVal sReconciled As String, ByVal sReconRef As String)
    Sub SearchByReconciledReconRef(ByVal sReconciled As String, ByVal sReconRef As String)
    Sub PopulateKey6()

    ''' <summary>
    ''' Key 7 leads with sCompleted, and unlike key 1 it has no sNLDept between lNLAcct and
    ''' dBatchDate and no trailing lBatch.
    ''' </summary>
    Sub SearchByKey7(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer)
    Sub SearchByCompletedCodeNLAcctBatchDate(ByVal sCompleted As String, ByVal sCode As String, ByVal lNLAcct As Integer, ByVal dBatchDate As Integer)
    Sub PopulateKey7()

    ' Methods
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ' Methods
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As MTATRN) As Boolean
    Function Zap() As Boolean

End Interface
