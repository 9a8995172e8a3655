' Declares the contract for a table object over trade records: return date, page and line, branch,
' codes, order and batch numbers, currency amounts and rates, delivery and transaction types,
' mass, quantities and change details. Two keys are built only from string fields. Each key has a
' SearchByKeyN, a named twin with the same parameters and a parameterless PopulateKeyN. As in the
' other table interfaces, Open and Close bracket use of the table. The Find and maintenance
' methods return Boolean, and GetLastError supplies an Integer beside them.
Imports System.Runtime.InteropServices

''' <summary>
''' IMTWTRAD Data Table Class Interface
''' </summary>
Public Interface IMTWTRAD

    ''' <summary>
    ''' sRetDate is a String, while dGMVDate, dInvDate and dChgDate further down are Integers, so
    ''' these dates are not held in one shared format.
    ''' </summary>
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
    Property dGMVDate() As Integer
    Property dInvDate() As Integer
    Property dChgDate() As Integer
    Property sChgWho() As String
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTWTRAD
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '*** Search Methods By Defined Summary (Keys) from the Btrieve Table Configuration File ***
    Sub SearchByKey0(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String, ByVal sOrigin As String)
    ''' <summary>
    ''' Same eight string parameters, in the same order, as SearchByKey0 above. That order (sAD,
    ''' sDestination, sISCommCode, ...) differs from the property order.
    ''' </summary>
    Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2ModeOrigin(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String, ByVal sOrigin As String)
    ''' <summary>
    ''' Has no parameters, so any key 0 value it uses must come from state the object already holds.
    ''' </summary>
    Sub PopulateKey0()
    ''' <summary>
    ''' Key 1 holds the first seven fields of key 0 in the same order, dropping only the trailing
    ''' sOrigin.
    ''' </summary>
    Sub SearchByKey1(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String)
    Sub SearchByADDestinationISCommCodeDelTermsTrxType1TrxType2Mode(ByVal sAD As String, ByVal sDestination As String, ByVal sISCommCode As String, ByVal sDelTerms As String, ByVal sTrxType1 As String, ByVal sTrxType2 As String, ByVal sMode As String)
    ''' <summary>
    ''' No parameters, as with PopulateKey0, so any key 1 value has to come from state the object
    ''' already holds.
    ''' </summary>
    Sub PopulateKey1()

    '*** Find Methods for Data Tables not Related to Btrieve ***
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Each Find takes an optional btrLock that defaults to None (0). Wait (100) and NoWait (200)
    ''' are the other values.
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
    ''' Takes the concrete MTWTRAD class, not IMTWTRAD, so only that class or types derived from it
    ''' can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTWTRAD) As Boolean
    Function Zap() As Boolean

End Interface
