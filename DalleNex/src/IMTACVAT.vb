''' <summary>
''' Declares table access for a wide record that mixes strings, an Integer batch number and an
''' Integer-typed batch date, Decimal amounts, and two arrays indexed by a single Integer. It
''' defines seven keys. Some are single fields: batch, batch date and ECSL date. Others are
''' composites: YEN with country and VAT number, return date with batch date, current flag with
''' batch, and YEN with return date. The rest follows the shared table pattern, and Clone returns
''' IMTACVAT.
''' </summary>
Public Interface IMTACVAT
    Property sCurrent As String
    Property sIndicator As String
    ''' <summary>
    ''' bSysCalced is typed Short, not Boolean.
    ''' </summary>
    Property bSysCalced As Short
    Property lBatch As Integer
    ''' <summary>
    ''' sRetDate and sECSLDate are Strings, while dBatchDate and dChgDate are Integers.
    ''' </summary>
    Property sRetDate As String
    Property sECSLDate As String
    Property dBatchDate As Integer
    Property sIO As String
    Property sCode As String
    Property sRef As String
    Property sSource As String
    Property sType As String
    Property cCost As Decimal
    Property sYEN As String
    Property sCountry As String
    Property sVATNum As String
    Property sGS As String
    Property sChgWho As String
    Property dChgDate As Integer
    Property cServiceAmt As Decimal
    ''' <summary>
    ''' cVATAmt and sngVatRate each take one Integer index x, with no bounds set by the declaration.
    ''' </summary>
    Property cVATAmt(ByVal x As Integer) As Decimal
    Property sngVatRate(ByVal x As Integer) As Single
    Property lBankAcc As Integer
    Property sBankDep As String
    Property iUnAllocRate As Short
    Property sIsCISTransaction As String
    Property cCISLabourAmt As Decimal
    Property cCISMaterialAmt As Decimal
    Property cCISOtherTaxableAmt As Decimal
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACVAT
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(lBatch As Integer)
    ''' <summary>
    ''' Key 0 is lBatch alone. Key 4 later puts sCurrent in front of the same field.
    ''' </summary>
    Sub SearchByBatch(lBatch As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(dBatchDate As Integer)
    ''' <summary>
    ''' Key 1 is dBatchDate alone.
    ''' </summary>
    Sub SearchByBatchDate(dBatchDate As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(sYEN As String, sCountry As String, sVATNum As String)
    ''' <summary>
    ''' Key 2 is the three-string composite of YEN, country and VAT number. All three are Strings,
    ''' so the compiler cannot catch arguments passed in the wrong order.
    ''' </summary>
    Sub SearchByYENCountryVATNum(sYEN As String, sCountry As String, sVATNum As String)
    Sub PopulateKey2()
    Sub SearchByKey3(sRetDate As String, dBatchDate As Integer)
    ''' <summary>
    ''' Key 3 mixes the String sRetDate with the Integer dBatchDate.
    ''' </summary>
    Sub SearchByRetDateBatchDate(sRetDate As String, dBatchDate As Integer)
    Sub PopulateKey3()
    Sub SearchByKey4(sCurrent As String, lBatch As Integer)
    Sub SearchByCurrentBatch(sCurrent As String, lBatch As Integer)
    Sub PopulateKey4()
    Sub SearchByKey5(sECSLDate As String)
    ''' <summary>
    ''' Key 5 is the String sECSLDate alone.
    ''' </summary>
    Sub SearchByECSLDate(sECSLDate As String)
    Sub PopulateKey5()
    Sub SearchByKey6(sYEN As String, sRetDate As String)
    ''' <summary>
    ''' Key 6 starts with sYEN, as key 2 does, but follows it with sRetDate instead of country and
    ''' VAT number.
    ''' </summary>
    Sub SearchByYENRetDate(sYEN As String, sRetDate As String)
    Sub PopulateKey6()
    ''Find Methods
    Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''Insert, Update And Delete
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Requires a concrete MTACVAT instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACVAT) As Boolean
    Function Zap() As Boolean
End Interface
