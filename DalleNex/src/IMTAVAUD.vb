' Declares the contract for an audit table object. Each record holds an Integer Id, a date and
' time as a Double, a user code, a program, an event and a type. Four keys are declared, each as a
' numbered search, a named search with the same parameters and a parameterless PopulateKey. After
' a key is set, a Find command positions on a record, and Insert, Update or Zap change the table.
Option Explicit On
Option Strict On

Public Interface IMTAVAUD

    ' Properties

    Property Id() As Integer
    ''' <summary>
    ''' dtDateTime is a Double, the same type key 3 takes.
    ''' </summary>
    Property dtDateTime() As Double
    Property sUserCode() As String
    Property sProgram() As String
    Property sEvent() As String
    Property sType() As String


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAVAUD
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

    Overloads Sub SearchByKey0(ByVal lID As Integer)
    Overloads Sub SearchByID(ByVal lID As Integer)
    Overloads Sub PopulateKey0()

    ''' <summary>
    ''' Keys 1 and 2 both start with sType and end with lID. They differ only in whether the user
    ''' code or the program sits between them.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal sType As String, ByVal sUserCode As String, ByVal lID As Integer)
    Overloads Sub SearchByTypeUserCodeID(ByVal sType As String, ByVal sUserCode As String, ByVal lID As Integer)
    Overloads Sub PopulateKey1()

    Overloads Sub SearchByKey2(ByVal sType As String, ByVal sProgram As String, ByVal lID As Integer)
    Overloads Sub SearchByTypeProgramID(ByVal sType As String, ByVal sProgram As String, ByVal lID As Integer)
    Overloads Sub PopulateKey2()

    ''' <summary>
    ''' Key 3 is the date and time alone.
    ''' </summary>
    Overloads Sub SearchByKey3(ByVal dtDateTime As Double)
    Overloads Sub SearchBytDateTime(ByVal dtDateTime As Double)
    Overloads Sub PopulateKey3()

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
    Function InsertFromSimilarTable(ByVal Table As MTAVAUD) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
