''' <summary>
''' Declares a trade-line table object with a return date, page and line, branch, sAD, code and
''' period, order number and line, batch, lIntraKey, currency, rate and amount fields, transaction
''' types, mass, units, quantity and change tracking. Six keys are declared. Four of them begin with
''' sAD, so those searches are ordered by sAD first, while keys 1 and 5 stand on lBatch or lIntraKey
''' alone. The Find methods take no key value, so a SearchBy call sets what they look for.
''' </summary>
Public Interface IMTATRAD

    ' Fields
    Property sRetDate() As String
    Property iRetPage() As Short
    Property iRetLine() As Short
    Property sBranch() As String
    Property sAD() As String
    Property sCode() As String
    Property sPeriod() As String
    Property iOrdLine() As Short
    Property lOrdNum() As Integer
    Property lBatch() As Integer
    Property lIntraKey() As Integer
    Property sISCommCode() As String
    Property sCurCode() As String
    Property sCurSource() As String
    ''' <summary>
    ''' Rates are Single while amounts are Decimal, so copying a value between the two kinds changes
    ''' its precision.
    ''' </summary>
    Property sngRate() As Single
    Property cAmt() As Decimal
    Property cFAmt() As Decimal
    Property cReval() As Decimal
    Property cEMUAmt() As Decimal
    Property sngEMURate() As Single
    Property sDelTerms() As String
    Property sTrxType1() As String
    Property lNetMass() As Integer
    Property lISSuppUnits() As Integer
    Property sTrxType2() As String
    Property sDestination() As String
    Property sMode() As String
    Property sOrigin() As String
    Property lNoConsign() As Integer
    Property sTradRef() As String
    Property sDesc() As String
    Property sInclSSD() As String
    Property sngQty() As Single
    Property sGMV() As String
    ''' <summary>
    ''' dGMVDate, dInvDate and dChgDate are Integers, unlike the String sRetDate, so comparing the
    ''' return date with the other dates needs a conversion.
    ''' </summary>
    Property dGMVDate() As Integer
    Property dInvDate() As Integer
    Property dChgDate() As Integer
    Property sChgWho() As String
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTATRAD
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
    ''' <summary>
    ''' Key 0 parameters run sAD, lOrdNum, iOrdLine, whereas the properties declare iOrdLine before
    ''' lOrdNum. Arguments must follow the key's order, not the property order.
    ''' </summary>
    Sub SearchByADOrdNumOrdLine(ByVal sAD As String, ByVal lOrdNum As Integer, ByVal iOrdLine As Short)
    Sub PopulateKey0()

    Sub SearchByKey1(ByVal lBatch As Integer)
    Sub SearchByBatch(ByVal lBatch As Integer)
    Sub PopulateKey1()

    ''' <summary>
    ''' Keys 2, 3 and 4 each pair sAD with one other String. A swapped argument therefore still
    ''' compiles and searches on the wrong field values.
    ''' </summary>
    Sub SearchByKey2(ByVal sAD As String, ByVal sCode As String)
    Sub SearchByADCode(ByVal sAD As String, ByVal sCode As String)
    Sub PopulateKey2()

    Sub SearchByKey3(ByVal sAD As String, ByVal sPeriod As String)
    Sub SearchByADPeriod(ByVal sAD As String, ByVal sPeriod As String)
    Sub PopulateKey3()

    Sub SearchByKey4(ByVal sAD As String, ByVal sGMV As String)
    Sub SearchByADGMV(ByVal sAD As String, ByVal sGMV As String)
    Sub PopulateKey4()

    Sub SearchByKey5(ByVal lIntraKey As Integer)
    Sub SearchByIntraKey(ByVal lIntraKey As Integer)
    Sub PopulateKey5()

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
    Function InsertFromSimilarTable(ByVal Table As MTATRAD) As Boolean
    Function Zap() As Boolean

End Interface
