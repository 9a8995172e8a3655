Option Strict On

''' <summary>
''' Table view of the line detail file, with a single index: Key 0 on lID then lLine, marked
''' primary. Because lID is the leading segment, all lines of one lID sit together in key order.
''' FindNext from the first of them until lID changes reads them in lLine order.
''' </summary>
Public Interface IMTARBL

    '***
    '*     Interface:        IMTARBLRecord
    '*     FileName:         MTARBL
    '*     Description:      Line Detail
    '***

    '*** ID
    Property lID() As Integer

    '*** Line No
    Property lLine() As Integer

    '*** N/Acc
    Property lNLAcct() As Integer

    '*** N/Dept
    Property sNLDept() As String

    '*** Type
    Property sType() As String

    '*** Analysis Desc
    Property sDesc() As String

    '*** Amount
    Property cAmt() As Decimal

    '*** Remaining Balance
    Property cRBal() As Decimal

    '*** Unused
    Property sUnused() As String

    '** End of Fields. **

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTARBL
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '* Search by Index
    '* Key 0 ( Primary )
    '*     ID + LINE

    '*** Search by key for Key0
    Sub SearchByKey0(ByVal lID As Integer, ByVal lLine As Integer)

    '*** Search By Parameters for Key0
    Sub SearchByIDLine(ByVal lID As Integer, ByVal lLine As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey0()

    ''' <summary>
    ''' The find members take only LockType and use the search fields set by SearchByKey0,
    ''' SearchByIDLine or PopulateKey0.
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
    Function InsertFromSimilarTable(ByVal Table As MTARBL) As Boolean
    Function Zap() As Boolean

End Interface
