' Declares the contract for a log table object whose eight properties hold the current record and
' whose methods drive a keyed data engine. A caller opens the table with a data path, loads key
' values through a SearchBy or PopulateKey routine, calls a Find command to position, then uses
' Insert, Update or Zap to change the table and Close when done. Two keys are declared. Each comes
' as a numbered search, a named search taking the same parameters, and a PopulateKey routine
' taking none.
Option Explicit On
Option Strict On

Public Interface ICslLog

    ' Properties

    Property sGUID() As String
    ''' <summary>
    ''' The event date and time is held as a Double, the same type both keys take for their second
    ''' part.
    ''' </summary>
    Property dtEventDateTime() As Double
    Property iEvent() As Short
    Property iResult() As Short
    Property sWorkstationID() As String
    Property sUserName() As String
    Property sCoName() As String
    Property sResult() As String


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As ICslLog
    Function CRC() As Integer

    ' Main Engine Methods
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required. A bare Open(path) call uses an empty FileName, btrOpen.Normal and
    ''' TransactionIds.eTrxNone.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional ByVal TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Start Of Search Routines

    Overloads Sub SearchByKey0(ByVal sGUID As String, ByVal dtEventDateTime As Double)
    Overloads Sub SearchByGUIDtEventDateTime(ByVal sGUID As String, ByVal dtEventDateTime As Double)
    ''' <summary>
    ''' Has no parameters, unlike the two searches above, so any key 0 values it sets cannot come
    ''' from arguments.
    ''' </summary>
    Overloads Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 swaps the GUID for the user name and keeps the event date and time as its second part.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal sUserName As String, ByVal dtEventDateTime As Double)
    Overloads Sub SearchByUserNametEventDateTime(ByVal sUserName As String, ByVal dtEventDateTime As Double)
    Overloads Sub PopulateKey1()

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
    Function InsertFromSimilarTable(ByVal Table As MTCSLOG) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
