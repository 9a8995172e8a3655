''' <summary>
''' Declares table access for a wide record of 26 properties: several Integer-typed dates, an
''' Integer NamID and payment batch, many string codes and references, and a group of Decimal
''' allocation amounts with one Single rate. It defines five keys, from the single-field PmtBatch
''' and PmtDate keys to composites built on NamID, RetDate and ChqPrinted. Every key except key 0
''' includes dPmtDate, and in each of those keys it comes last. The remaining members follow the
''' shared table pattern, and Clone returns IMTACISTX.
''' </summary>
Public Interface IMTACISTX
    ''' <summary>
    ''' dRetDate, dPmtDate and dChgDate are declared as Integer rather than Date.
    ''' </summary>
    Property dRetDate As Integer
    Property lNamID As Integer
    Property sChqPrinted As String
    Property dPmtDate As Integer
    Property lPmtBatch As Integer
    Property sCode As String
    Property sVerificationStatus As String
    Property sVerificationRef As String
    Property sReturnRef As String
    Property sType As String
    Property sYEN As String
    Property sCountry As String
    Property sUTR As String
    Property sChgWho As String
    Property dChgDate As Integer
    Property lCISTreatment As Integer
    ''' <summary>
    ''' All the allocation and CIS amount fields are Decimal. sngCISRate, declared among them, is
    ''' the only Single.
    ''' </summary>
    Property cGrossPmtAllocAmt As Decimal
    Property cVATAllocAmt As Decimal
    Property cCISOtherNonTaxableAllocAmt As Decimal
    Property cCISOtherTaxableAllocAmt As Decimal
    Property sngCISRate As Single
    Property cCISAmt As Decimal
    Property cDiscAmt As Decimal
    Property cCISLabourAllocAmt As Decimal
    Property cCISMaterialsAllocAmt As Decimal
    Property sPayMethod As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACISTX
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(lPmtBatch As Integer)
    ''' <summary>
    ''' Key 0 is lPmtBatch alone.
    ''' </summary>
    Sub SearchByPmtBatch(lPmtBatch As Integer)
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 orders by NamID and then payment date.
    ''' </summary>
    Sub SearchByKey1(lNamID As Integer, dPmtDate As Integer)
    Sub SearchByNamIDPmtDate(lNamID As Integer, dPmtDate As Integer)
    Sub PopulateKey1()
    ''' <summary>
    ''' Key 2 pairs two Integer dates, RetDate then PmtDate. A swapped pair still compiles.
    ''' </summary>
    Sub SearchByKey2(dRetDate As Integer, dPmtDate As Integer)
    Sub SearchByRetDatePmtDate(dRetDate As Integer, dPmtDate As Integer)
    Sub PopulateKey2()
    ''' <summary>
    ''' Key 3 is dPmtDate alone, the same field that closes keys 1, 2 and 4.
    ''' </summary>
    Sub SearchByKey3(dPmtDate As Integer)
    Sub SearchByPmtDate(dPmtDate As Integer)
    Sub PopulateKey3()
    ''' <summary>
    ''' Key 4 places the String sChqPrinted between the Integer NamID and the payment date. It is
    ''' the only key in this interface that includes a String.
    ''' </summary>
    Sub SearchByKey4(lNamID As Integer, sChqPrinted As String, dPmtDate As Integer)
    Sub SearchByNamIDChqPrintedPmtDate(lNamID As Integer, sChqPrinted As String, dPmtDate As Integer)
    Sub PopulateKey4()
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
    ''' Requires a concrete MTACISTX instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACISTX) As Boolean
    Function Zap() As Boolean
End Interface
