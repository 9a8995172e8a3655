' Declares the contract for a version table object keyed by the String sKey alone. The record
' splits the version into a String Version plus Short major and minor numbers, with a product
' field and an unused field. Use follows the same order as the other table contracts: Open, set
' key 0, Find, then Insert, Update or Zap, then Close.
Option Explicit On
Option Strict On

Public Interface IMTAVER

    ' Properties

    Property sKey() As String
    Property Version() As String
    ''' <summary>
    ''' iMajorVer and iMinorVer are Shorts, so each is limited to -32768 through 32767.
    ''' </summary>
    Property iMajorVer() As Short
    Property iMinorVer() As Short
    Property sProd() As String
    Property sUnused() As String


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAVER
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

    Overloads Sub SearchByKey0(ByVal sKey As String)
    Overloads Sub SearchByKey(ByVal sKey As String)
    Overloads Sub PopulateKey0()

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
    Function InsertFromSimilarTable(ByVal Table As MTAVER) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
