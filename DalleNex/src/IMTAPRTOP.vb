Option Strict On

''' <summary>
''' Table view of the top product sales file. Key 0 on sPRCode is primary. Keys 1 to 4 are marked as
''' allowing duplicates, so several products can share one YTD or lifetime figure; after a find on
''' one of those keys, FindNext continues through the rows in key order.
''' </summary>
Public Interface IMTAPRTOP

    '***
    '*     Interface:        IMTAPRTOPRecord
    '*     FileName:         MTAPRTOP
    '*     Description:      Top Product Sales
    '***

    '*** PR Code
    Property sPRCode() As String

    '*** YTD QTY
    Property sngYTDQty() As Single

    '*** YTD Value
    Property cYTDValue() As Decimal

    '*** Lifetime Qty
    Property sngLifetimeQty() As Single

    '*** Lifetime Value
    Property cLifetimeValue() As Decimal

    '*** Unused
    Property sUnused() As String

    '** End of Fields. **

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPRTOP
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '* Search by Index
    '* Key 0 ( Primary )
    '*     PR Code

    '*** Search by key for Key0
    Sub SearchByKey0(ByVal sPRCode As String)

    '*** Search By Parameters for Key0
    Sub SearchByPRCode(ByVal sPRCode As String)

    '*** Populate Search fields from current record.
    Sub PopulateKey0()


    '* Search by Index
    '* Key 1 ( Dups  )
    '*     YTD Qty

    '*** Search by key for Key1
    Sub SearchByKey1(ByVal sngYTDQty As Single)

    '*** Search By Parameters for Key1
    Sub SearchByngYTDQty(ByVal sngYTDQty As Single)

    '*** Populate Search fields from current record.
    Sub PopulateKey1()


    '* Search by Index
    '* Key 2 ( Dups  )
    '*     YTD Value

    '*** Search by key for Key2
    Sub SearchByKey2(ByVal cYTDValue As Decimal)

    '*** Search By Parameters for Key2
    Sub SearchByYTDValue(ByVal cYTDValue As Decimal)

    '*** Populate Search fields from current record.
    Sub PopulateKey2()


    '* Search by Index
    '* Key 3 ( Dups  )
    '*     Lifetime Qty

    '*** Search by key for Key3
    Sub SearchByKey3(ByVal sngLifetimeQty As Single)

    '*** Search By Parameters for Key3
    Sub SearchByngLifetimeQty(ByVal sngLifetimeQty As Single)

    '*** Populate Search fields from current record.
    Sub PopulateKey3()


    '* Search by Index
    '* Key 4 ( Dups  )
    '*     Lifetime Value

    '*** Search by key for Key4
    Sub SearchByKey4(ByVal cLifetimeValue As Decimal)

    '*** Search By Parameters for Key4
    Sub SearchByLifetimeValue(ByVal cLifetimeValue As Decimal)

    '*** Populate Search fields from current record.
    Sub PopulateKey4()

    ''' <summary>
    ''' Keys 1 and 3 are Single, while keys 2 and 4 are Decimal. An exact find on a Single key needs
    ''' the very same stored Single, since a value like 0.1 is not held exactly.
    ''' </summary>
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    ''' <summary>
    ''' Update and Insert take no arguments and write the fields currently held on this object.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    '* Insert & Update records from another table.
    Function InsertFromSimilarTable(ByVal Table As MTAPRTOP) As Boolean
    Function Zap() As Boolean

End Interface
