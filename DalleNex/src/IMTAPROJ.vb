Option Strict On

''' <summary>
''' Table view of the projects file, with four indexes. Key 0 on lUniqueID is primary with no
''' duplicates. Keys 1 to 3, on sCode, lStatusID and sSLCode, are not marked unique, so a find on
''' them can match several rows and FindNext steps through the rest.
''' </summary>
Public Interface IMTAPROJ

    '***
    '*     Interface:        IMTAPROJRecord
    '*     FileName:         MTAPROJ
    '*     Description:      Projects
    '***

    '*** Unique ID
    Property lUniqueID() As Integer

    '*** Job Code
    Property sCode() As String

    '*** Name
    Property sName() As String

    '*** Job/Proj Desc
    Property sDescription() As String

    '*** Status Code
    Property lStatusID() As Integer

    '*** Start Date
    Property dStDate() As Integer

    '*** End Date
    Property dEdDate() As Integer

    '*** S/L Code
    Property sSLCode() As String

    '*** Customer order ref
    Property sCustOrdRef() As String

    '*** Analysis Code 1
    Property sAnalysis1() As String

    '*** Analysis Code 2
    Property sAnalysis2() As String

    '*** Analysis Code 3
    Property sAnalysis3() As String

    '*** Last Billed Date
    Property dLastBilled() As Integer

    '*** Net Billed
    Property cBilledNet() As Decimal

    '*** Billed VAT
    Property cBilledVAT() As Decimal

    '*** Total Billed
    Property cBilledTotal() As Decimal

    '*** Price Quoted
    Property cPriceQuoted() As Decimal

    '*** Profit To Date
    Property cProfitToDate() As Decimal

    '*** Total Budget
    Property cTotalBudget() As Decimal

    '*** Last Cost Date
    Property dLastCost() As Integer

    '*** Total Cost
    Property cTotalCost() As Decimal

    '*** Site - Name
    Property sSiteName() As String

    '*** Site - Post Code
    Property sSitePostCode() As String

    '*** Site - Country Code
    Property sSiteCountry() As String

    '*** Site - Contact
    Property sSiteContact() As String

    '*** Site - Tel No
    Property sSiteTelNo() As String

    '*** Site - Fax No
    Property sSiteFaxNo() As String

    '*** Site - Email Address
    Property sSiteEmail() As String

    '*** Charge Amount
    Property cChgAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Revenue Amount
    Property cRevAmt(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal

    '*** Default Cost Code
    Property lDefCostCodeID() As Integer

    '*** Unused
    Property sUnused() As String

    '** End of Fields. **

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPROJ
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Open needs DataPath. FileName, OpenMode and TrxID are optional, with OpenMode defaulting to
    ''' btrOpen.Normal and TrxID to TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '* Search by Index
    '* Key 0 ( Primary, NoDups )
    '*     UNIQUEID

    '*** Search by key for Key0
    Sub SearchByKey0(ByVal lUniqueID As Integer)

    '*** Search By Parameters for Key0
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey0()


    '* Search by Index
    '* Key 1
    '*     CODE

    '*** Search by key for Key1
    Sub SearchByKey1(ByVal sCode As String)

    '*** Search By Parameters for Key1
    Sub SearchByCode(ByVal sCode As String)

    '*** Populate Search fields from current record.
    Sub PopulateKey1()


    '* Search by Index
    '* Key 2
    '*     STATUSID

    '*** Search by key for Key2
    Sub SearchByKey2(ByVal lStatusID As Integer)

    '*** Search By Parameters for Key2
    Sub SearchByStatusID(ByVal lStatusID As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey2()


    '* Search by Index
    '* Key 3
    '*     SLCODE

    '*** Search by key for Key3
    Sub SearchByKey3(ByVal sSLCode As String)

    '*** Search By Parameters for Key3
    Sub SearchBySLCode(ByVal sSLCode As String)

    '*** Populate Search fields from current record.
    Sub PopulateKey3()

    ''' <summary>
    ''' Finds follow the key chosen by the last SearchBy or PopulateKey call. To switch keys, call
    ''' the matching SearchBy member first.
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
    ''' Update and Insert take no arguments and write the field values currently held on this
    ''' object. InsertFromSimilarTable takes the concrete MTAPROJ class, not this interface, so only
    ''' that class can be passed.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    '* Insert & Update records from another table.
    Function InsertFromSimilarTable(ByVal Table As MTAPROJ) As Boolean
    Function Zap() As Boolean

End Interface
