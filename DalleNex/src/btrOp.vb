''' <summary>
''' This class contains the Btrieve API Function
''' code definitions.
''' </summary>
Public Enum btrOp

#Region "Btrieve API Functions"
    ''' <summary>
    ''' Values are explicit and skip 8, 16 to 18 and 29 to 32, so each new member needs its number
    ''' set by hand. btrSave reuses Insert and Update.
    ''' </summary>
    Open = 0
    Close = 1
    Insert = 2
    Update = 3
    Delete = 4
    GetEqual = 5
    GetNext = 6
    GetPrevious = 7

    GetNearest = 9
    GetLessThan = 10
    GetLessThanOrEqual = 11
    GetFirst = 12
    GetLast = 13
    Create = 14
    GetStat = 15

    BeginTransaction = 19
    EndTransaction = 20
    AbortTransaction = 21
    GetPosition = 22
    GetDirect = 23
    StepNext = 24
    StopEngine = 25
    BTRVersion = 26
    Unlock = 27
    Reset = 28

    StepFirst = 33
    StepLast = 34
    StepPrevious = 35
    GetNextExtended = 36
#End Region

End Enum 'btrOp
