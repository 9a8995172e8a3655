' Declares the contract for a table object whose records hold an Integer date, an Integer batch, a
' type and a description. Four keys are built from date, batch and type in different orders.
' Callers open the table, set a key with a numbered or named search or PopulateKey, and position
' with a Find command, then use Insert, Update or Zap.
Option Explicit On
Option Strict On

Public Interface IMTAVEXC

    ' Properties

    Property dDate() As Integer
    Property lBatch() As Integer
    Property sType() As String
    Property sDesc() As String


    ' File Specific Methods
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAVEXC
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

    Overloads Sub SearchByKey0(ByVal dDate As Integer, ByVal lBatch As Integer)
    Overloads Sub SearchByDateBatch(ByVal dDate As Integer, ByVal lBatch As Integer)
    Overloads Sub PopulateKey0()

    ''' <summary>
    ''' Key 1 is the batch alone.
    ''' </summary>
    Overloads Sub SearchByKey1(ByVal lBatch As Integer)
    Overloads Sub SearchByBatch(ByVal lBatch As Integer)
    Overloads Sub PopulateKey1()

    Overloads Sub SearchByKey2(ByVal dDate As Integer, ByVal lBatch As Integer, ByVal sType As String)
    Overloads Sub SearchByDateBatchType(ByVal dDate As Integer, ByVal lBatch As Integer, ByVal sType As String)
    Overloads Sub PopulateKey2()

    ''' <summary>
    ''' Key 3 puts type first and date second, where key 2 has date before type.
    ''' </summary>
    Overloads Sub SearchByKey3(ByVal sType As String, ByVal dDate As Integer)
    Overloads Sub SearchByTypeDate(ByVal sType As String, ByVal dDate As Integer)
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
    Function InsertFromSimilarTable(ByVal Table As MTAVEXC) As Boolean

    ' Delete Commands
    Function Zap() As Boolean

End Interface
