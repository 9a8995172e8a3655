' Declares the contract for a VAT transaction table object whose properties form the current
' record, including indexed VAT amounts and rates. Its methods open the table, set one of six
' keys, position with a Find command and write with Insert or Update. Each key comes as a numbered
' search, a named search with the same parameters, and a parameterless PopulateKey routine. Here
' the table is emptied through ClearTable and the checksum comes from ComputeCrc, where the other
' table contracts in this set use Zap and CRC.
Option Explicit On
Option Strict On

Public Interface IMTAVAT

    ' Properties

    Property sCurrent() As String
    Property sIndicator() As String
    ''' <summary>
    ''' bSysCalced is a Short rather than a Boolean, so any flag it carries is a numeric value.
    ''' </summary>
    Property bSysCalced() As Short
    Property lBatch() As Integer
    Property sRetDate() As String
    Property sECSLDate() As String
    ''' <summary>
    ''' dBatchDate and dChgDate are Integers, while sRetDate and sECSLDate are Strings. Key 3 mixes
    ''' both kinds and key 5 takes a String date.
    ''' </summary>
    Property dBatchDate() As Integer
    ''' <summary>
    ''' Named Io here, where IMTAVATRecord has InOutFlag in the same position. Likewise Yen below
    ''' stands where that record has YenFlag.
    ''' </summary>
    Property Io() As String
    Property sCode() As String
    Property sRef() As String
    Property sSource() As String
    Property sType() As String
    Property cCost() As Decimal
    Property Yen() As String
    Property sCountry() As String
    Property sVATNum() As String
    Property GoodsOrServices() As String
    Property ChangedBy() As String
    Property dChgDate() As Integer
    Property cServiceAmt() As Decimal
    ''' <summary>
    ''' cVATAmt and sngVatRate are both indexed by an Integer x, so one record exposes several
    ''' amounts and several rates through two properties.
    ''' </summary>
    Property cVATAmt(ByVal x As Integer) As Decimal
    Property sngVatRate(ByVal x As Integer) As Single
    Property sCVATPart() As String
    Property sHasRCSL() As String
    Property sIsCISTransaction() As String
    Property cCISLabourAmt() As Decimal
    Property cCISMaterialAmt() As Decimal
    Property cCISOtherTaxableAmt() As Decimal
    Property RcslAmount() As Decimal


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAVAT
    Function ComputeCrc() As Integer

    ' Main Engine Methods
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName defaults to empty, OpenMode to btrOpen.Normal and TrxID
    ''' to TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Start Of Search Routines

    Overloads Sub SearchByKey0(ByVal lBatch As Integer)
    Overloads Sub SearchByBatch(ByVal lBatch As Integer)
    Overloads Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 is the Integer batch date alone.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal dBatchDate As Integer)
    Overloads Sub SearchByBatchDate(ByVal dBatchDate As Integer)
    Overloads Sub PopulateKey1()

    ''' <summary>
    ''' Key 2 takes YEN, country and VAT number in that order, all as Strings.
    ''' </summary>
    Overloads Sub SearchByKey2(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String)
    Overloads Sub SearchByYENCountryVATNum(ByVal sYEN As String, ByVal sCountry As String, ByVal sVATNum As String)
    Overloads Sub PopulateKey2()

    ''' <summary>
    ''' Key 3 combines a String return date with the Integer batch date.
    ''' </summary>
    Overloads Sub SearchByKey3(ByVal sRetDate As String, ByVal dBatchDate As Integer)
    Overloads Sub SearchByRetDateBatchDate(ByVal sRetDate As String, ByVal dBatchDate As Integer)
    Overloads Sub PopulateKey3()

    Overloads Sub SearchByKey4(ByVal sCurrent As String, ByVal lBatch As Integer)
    Overloads Sub SearchByCurrentBatch(ByVal sCurrent As String, ByVal lBatch As Integer)
    Overloads Sub PopulateKey4()

    ''' <summary>
    ''' Key 5 shares its first part, sYEN, with key 2, then adds the ECSL date and the source.
    ''' </summary>
    Overloads Sub SearchByKey5(ByVal sYEN As String, ByVal sECSLDate As String, ByVal sSource As String)
    Overloads Sub SearchByYENECSLDateSource(ByVal sYEN As String, ByVal sECSLDate As String, ByVal sSource As String)
    Overloads Sub PopulateKey5()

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
    Function InsertFromSimilarTable(ByVal Table As MTAVAT) As Boolean

    ' Delete Commands
    Function ClearTable() As Boolean

End Interface
