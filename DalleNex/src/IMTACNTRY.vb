''' <summary>
''' Declares table access for a record of seven String fields. It defines five keys, four
''' single-field keys over Code, ECCode, ISCode and Name, and one composite of ECMemberState then
''' ISCode. Field properties sit beside the shared Open, Close, Find, Insert, Update and Zap
''' members, and Clone returns IMTACNTRY.
''' </summary>
Public Interface IMTACNTRY
    Property sCode As String
    Property sECCode As String
    Property sISCode As String
    Property sName As String
    Property sNotes As String
    Property sVATNoMask As String
    Property sECMemberState As String
    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTACNTRY
    Function CRC() As Integer
    ReadOnly Property TableName As String
    ReadOnly Property Count As Integer
    ReadOnly Property Length As Integer
    Function ReIndex() As Boolean
    Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean
    ''Index Methods
    Sub SearchByKey0(sCode As String)
    ''' <summary>
    ''' Key 0 is sCode alone.
    ''' </summary>
    Sub SearchByCode(sCode As String)
    Sub PopulateKey0()
    Sub SearchByKey1(sECCode As String)
    ''' <summary>
    ''' Key 1 searches on sECCode alone.
    ''' </summary>
    Sub SearchByECCode(sECCode As String)
    Sub PopulateKey1()
    Sub SearchByKey2(sISCode As String)
    ''' <summary>
    ''' Key 2 is sISCode alone. The same field also appears as the second part of key 4.
    ''' </summary>
    Sub SearchByISCode(sISCode As String)
    Sub PopulateKey2()
    Sub SearchByKey3(sName As String)
    ''' <summary>
    ''' Key 3 uses sName, so this table can be searched by name as well as by code.
    ''' </summary>
    Sub SearchByName(sName As String)
    Sub PopulateKey3()
    Sub SearchByKey4(sECMemberState As String, sISCode As String)
    ''' <summary>
    ''' Key 4 puts sECMemberState ahead of sISCode. Both parameters are Strings, so swapped
    ''' arguments compile and search on the wrong values.
    ''' </summary>
    Sub SearchByECMemberStateISCode(sECMemberState As String, sISCode As String)
    Sub PopulateKey4()
    ''Find Methods
    Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean
    ''Insert, Update And Delete
    Function Update() As Boolean
    Function Insert() As Boolean
    ''' <summary>
    ''' Requires a concrete MTACNTRY instance.
    ''' </summary>
    Function InsertFromSimilarTable(Table As MTACNTRY) As Boolean
    Function Zap() As Boolean
End Interface
