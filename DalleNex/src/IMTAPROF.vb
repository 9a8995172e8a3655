Option Strict On

''' <summary>
''' Table view of the form position file: the same fields as IMTAPROFRecord plus open, key search,
''' navigation and write members. Key 0 is declared primary with no duplicates, so there is one row
''' per user and program pair.
''' </summary>
Public Interface IMTAPROF

    '***
    '*     Interface:        IMTAPROFRecord
    '*     FileName:         MTAPROF
    '*     Description:      Table Of User Form Positions
    '***

    '*** User Code
    Property sUser() As String

    '*** Program No
    Property sProg() As String

    '*** Top Of Window
    Property iTop() As Integer

    '*** Left Of Window
    Property iLeft() As Integer

    '*** Window Width
    Property iWidth() As Short

    '*** Window Height
    Property iHeight() As Short

    '*** Window State
    Property iWindowState() As Short

    '*** Stored Parameters Set
    Property sParmset() As String

    '*** Unused
    Property sUnused() As String

    '*** Last Access Parameter
    Property lLngParm(ByVal x As Integer) As Integer

    '*** Last Access Parameter
    Property sStrParm(ByVal x As Integer) As String

    '** End of Fields. **

    Function RecordLengthIsValid() As Boolean
    ''' <summary>
    ''' The other operations report only True or False. This is the only member here that returns a
    ''' numeric status.
    ''' </summary>
    Function GetLastError() As Integer
    Function Clone() As IMTAPROF
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '* Search by Index
    '* Key 0 ( Primary, NoDups )
    '*     USER + PROG

    '*** Search by key for Key0
    Sub SearchByKey0(ByVal sUser As String, ByVal sProg As String)

    '*** Search By Parameters for Key0
    Sub SearchByUserProg(ByVal sUser As String, ByVal sProg As String)

    '*** Populate Search fields from current record.
    Sub PopulateKey0()

    ''' <summary>
    ''' The find members take no key values, so they act on the search fields set earlier by
    ''' SearchByKey0, SearchByUserProg or PopulateKey0. LockType defaults to btrLock.None, so
    ''' nothing is locked unless asked.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function Update() As Boolean
    Function Insert() As Boolean
    '* Insert & Update records from another table.
    Function InsertFromSimilarTable(ByVal Table As MTAPROF) As Boolean
    Function Zap() As Boolean

End Interface
