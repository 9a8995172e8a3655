' Declares the contract for a VAT rate table object keyed only by the Short rate number iNum. Its
' properties form the current record, and Open and Close bracket use. SearchByKey0, SearchByNum or
' PopulateKey0 set the key, and the Find commands position on a record before Update, Insert or
' Zap.
Option Explicit On
Option Strict On

Public Interface IMTAVATR

    ' Properties

    Property iNum() As Short
    Property sBASDACode() As String
    ''' <summary>
    ''' sngRate is a Single, so stored rates carry floating-point rounding.
    ''' </summary>
    Property sngRate() As Single
    Property lNLAcct() As Integer
    Property sNLDept() As String
    Property sDesc() As String
    Property sIrlResale() As String
    Property sInUse() As String


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAVATR
    Function CRC() As Integer

    ' Main Engine Methods
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. FileName, OpenMode and TrxID fall back to empty, btrOpen.Normal
    ''' and TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Start Of Search Routines

    Overloads Sub SearchByKey0(ByVal iNum As Short)
    Overloads Sub SearchByNum(ByVal iNum As Short)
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
    Function InsertFromSimilarTable(ByVal Table As MTAVATR) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
