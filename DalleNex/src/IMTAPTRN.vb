Option Strict On

''' <summary>
''' Table view of the card payment transaction file. Key 0 on lUniqueID is unique. Key 1 on lBatch,
''' and Key 2 on lResultCode then lBatch, allow duplicates, so one batch holds many rows. A Key 2
''' find with a result code set lets FindNext walk that code's rows batch by batch.
''' </summary>
Public Interface IMTAPTRN

    '***
    '*     Interface:        IMTAPTRNRecord
    '*     FileName:         MTAPTRN
    '*     Description:      Card Payment Transaction Data
    '***

    '*** Unique ID
    Property lUniqueID() As Integer

    '*** Batch
    Property lBatch() As Integer

    '*** Result Code
    Property lResultCode() As Integer

    '*** Card No
    Property sCardNo() As String

    '*** Card Type
    Property sCardType() As String

    '*** Vendor Tx GUID
    Property sVendorTrxGUID() As String

    '*** Auth Code
    Property sAuthCode() As String

    '*** Status
    Property sStatus() As String

    '*** Transaction Date Time
    Property dtTrxDateTime() As Double

    '*** Workstation ID
    Property sWorkstationID() As String

    '*** User Code
    Property sUserCode() As String

    '*** Protx Tx GUID
    Property sProtxTrxGUID() As String

    '** End of Fields. **

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPTRN
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '* Search by Index
    '* Key 0 ( Primary, NoDups )
    '*     Unique ID

    '*** Search by key for Key0
    Sub SearchByKey0(ByVal lUniqueID As Integer)

    '*** Search By Parameters for Key0
    Sub SearchByUniqueID(ByVal lUniqueID As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey0()


    '* Search by Index
    '* Key 1 ( Dups  )
    '*     Batch

    '*** Search by key for Key1
    Sub SearchByKey1(ByVal lBatch As Integer)

    '*** Search By Parameters for Key1
    Sub SearchByBatch(ByVal lBatch As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey1()


    '* Search by Index
    '* Key 2 ( Dups , Segmented  )
    '*     ResultCode+Batch

    '*** Search by key for Key2
    Sub SearchByKey2(ByVal lResultCode As Integer, ByVal lBatch As Integer)

    '*** Search By Parameters for Key2
    Sub SearchByResultCodeBatch(ByVal lResultCode As Integer, ByVal lBatch As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey2()


    '* Search by Index
    '* Key 3 ( Dups  )
    '*     User+TrxDateTime

    '*** Search by key for Key3
    Sub SearchByKey3(ByVal sUserCode As String, ByVal dtTrxDateTime As Double)

    '*** Search By Parameters for Key3
    Sub SearchByUserCodetTrxDateTime(ByVal sUserCode As String, ByVal dtTrxDateTime As Double)

    '*** Populate Search fields from current record.
    Sub PopulateKey3()

    ''' <summary>
    ''' Key 3 pairs sUserCode with dtTrxDateTime, which is a Double, so an exact find needs the
    ''' identical stored Double. The find members take only LockType and use the search fields set
    ''' by the last SearchBy or PopulateKey call.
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
    ''' InsertFromSimilarTable takes the concrete MTAPTRN class, not this interface.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    '* Insert & Update records from another table.
    Function InsertFromSimilarTable(ByVal Table As MTAPTRN) As Boolean
    Function Zap() As Boolean

End Interface
