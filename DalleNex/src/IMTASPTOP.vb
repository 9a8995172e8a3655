''' <summary>
''' Declares a table object holding one code string, sSlsPCode, four Decimal totals and a spare
''' sUnused string, with open and close, five keys, navigation and write members. Key 0 is on the
''' code, and keys 1 to 4 each sit on one Decimal total. Each SearchByKeyN has a named twin with the
''' same parameter list. PopulateKeyN takes no arguments, so whatever it builds can come only from
''' the object's current state.
''' </summary>
Public Interface IMTASPTOP

    ' Fields
    Property sSlsPCode() As String
    Property cYTDSales() As Decimal
    Property cYTDMargin() As Decimal
    Property cLifetimeSales() As Decimal
    Property cLifetimeMargin() As Decimal
    Property sUnused() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTASPTOP
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal sSlsPCode As String)
    Sub SearchBySlsPCode(ByVal sSlsPCode As String)
    Sub PopulateKey0()

    ''' <summary>
    ''' Keys 1 to 4 each take one Decimal and nothing else. Because the Find methods take no key
    ''' value, the amount passed here is what a later Find must work from.
    ''' </summary>
    Sub SearchByKey1(ByVal cYTDSales As Decimal)
    Sub SearchByYTDSales(ByVal cYTDSales As Decimal)
    Sub PopulateKey1()

    Sub SearchByKey2(ByVal cYTDMargin As Decimal)
    Sub SearchByYTDMargin(ByVal cYTDMargin As Decimal)
    Sub PopulateKey2()

    Sub SearchByKey3(ByVal cLifetimeSales As Decimal)
    Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal)
    Sub PopulateKey3()

    Sub SearchByKey4(ByVal cLifetimeMargin As Decimal)
    Sub SearchByLifetimeMargin(ByVal cLifetimeMargin As Decimal)
    Sub PopulateKey4()

    ' Methods
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ' Methods
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As MTASPTOP) As Boolean
    Function Zap() As Boolean

End Interface
