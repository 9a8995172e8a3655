''' <summary>
''' Declares a table object over fourteen-field records with Single quantities and Integer dates,
''' plus the usual open, search, find and write members. It has four keys, and every one includes
''' lSONum: key 0 puts sCCode before it, key 1 puts sPCode, key 3 puts dSODate, and key 2 is lSONum
''' alone. Each key has a numbered Search sub, a named twin with identical parameters, and a
''' PopulateKey sub that takes no arguments.
''' </summary>
Public Interface ISalesOrderLineTable

    Property lSONum() As Integer
    Property sCCode() As String
    Property sName() As String
    Property sPCode() As String
    Property dSODate() As Integer
    Property sSODesc() As String
    Property sngQty() As Single
    Property sCustOrd() As String
    Property sngBOQty() As Single
    Property sngShipQty() As Single
    Property sngInvdQty() As Single
    Property sDesc() As String
    Property dDateSent() As Integer
    Property lBatch() As Integer
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As ISalesOrderLineTable
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    ''' <summary>
    ''' Only DataPath is required; the other parameters have defaults.
    ''' </summary>
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''' <summary>
    ''' SearchByKey0("A1", 100) and SearchByCCodeSONum("A1", 100) pass the same pair; a String leads
    ''' in keys 0 and 1, and the Integer dSODate leads in key 3.
    ''' </summary>
    Sub SearchByKey0(ByVal sCCode As String, ByVal lSONum As Integer)
    Sub SearchByCCodeSONum(ByVal sCCode As String, ByVal lSONum As Integer)
    Sub PopulateKey0()
    Sub SearchByKey1(ByVal sPCode As String, ByVal lSONum As Integer)
    Sub SearchByPCodeSONum(ByVal sPCode As String, ByVal lSONum As Integer)
    Sub PopulateKey1()
    Sub SearchByKey2(ByVal lSONum As Integer)
    Sub SearchBySONum(ByVal lSONum As Integer)
    Sub PopulateKey2()
    Sub SearchByKey3(ByVal dSODate As Integer, ByVal lSONum As Integer)
    Sub SearchBySODateSONum(ByVal dSODate As Integer, ByVal lSONum As Integer)
    Sub PopulateKey3()
    ''' <summary>
    ''' Every Find function takes an optional btrLock, with btrLock.None as the default, and returns
    ''' just a Boolean.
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
    ''' <summary>
    ''' Takes the concrete MILANIX541 class, not an interface.
    ''' </summary>
    Function InsertFromSimilarTable(ByVal Table As MILANIX541) As Boolean
    Function Zap() As Boolean

End Interface
