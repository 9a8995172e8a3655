' Declares the contract for a table object over records with three Short key parts, two strings
' and an Integer, all held as settable properties. A caller opens the table with a data path and
' an optional file name, open mode and transaction id, and Close pairs with that Open. Callers
' then use the search, Find, Update, Insert and Zap methods, which report only True or False.
' GetLastError returns an Integer apart from those results. Clone returns the interface type, so a
' copy stays usable through IMTWPRINT.
Imports System.Runtime.InteropServices

''' <summary>
''' IMTWPRINT Data Table Class Interface
''' </summary>
Public Interface IMTWPRINT

    Property iInstance() As Short
    Property iPageNum() As Short
    Property iItemNum() As Short
    Property sItemCode() As String
    Property sText() As String
    Property lData() As Integer

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTWPRINT
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '*** Search Methods By Defined Summary (Keys) from the Btrieve Table Configuration File ***
    Sub SearchByKey0(ByVal iInstance As Short, ByVal iPageNum As Short, ByVal iItemNum As Short)
    ''' <summary>
    ''' Same three Short parameters, in the same order, as SearchByKey0 above.
    ''' </summary>
    Sub SearchByInstancePageNumItemNum(ByVal iInstance As Short, ByVal iPageNum As Short, ByVal iItemNum As Short)
    ''' <summary>
    ''' Has no parameters, so it can only work from state the implementing object already holds,
    ''' such as the properties above.
    ''' </summary>
    Sub PopulateKey0()

    '*** Find Methods for Data Tables not Related to Btrieve ***
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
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
    ''' Takes the concrete MTWPRINT class, not IMTWPRINT, so only that class or types derived from
    ''' it can be passed.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MTWPRINT) As Boolean
    Function Zap() As Boolean

End Interface
