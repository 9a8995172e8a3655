' Declares the contract for a flat-rate table object. Four properties hold the current record, and
' Open and Close bracket use of the table. A single key on the from date is set before a Find
' command positions on a record. Insert and Update write the current record, and Zap sits under
' the delete commands.
Option Explicit On
Option Strict On

Public Interface IMTAVATFR

    ' Properties

    Property dFromDate() As Integer
    ''' <summary>
    ''' The flat-rate percentage is a Single, so it carries binary floating-point rounding, unlike
    ''' the Decimal amounts in IMTAVAT.
    ''' </summary>
    Property sngFlatRatePerc() As Single
    Property sUsedForSubmission() As String
    Property sUnused() As String


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAVATFR
    Function CRC() As Integer

    ' Main Engine Methods
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. A bare Open(path) uses an empty FileName, btrOpen.Normal and
    ''' TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Start Of Search Routines

    Overloads Sub SearchByKey0(ByVal dFromDate As Integer)
    Overloads Sub SearchByFromDate(ByVal dFromDate As Integer)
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
    Function InsertFromSimilarTable(ByVal Table As MTAVATFR) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
