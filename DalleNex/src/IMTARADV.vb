Option Strict On

''' <summary>
''' Table view of the remaining aged debt file. Key 0 is sCode plus iLine and is unique, so each
''' account numbers its own lines. Key 1 on lBatch allows duplicates, so every line from one run is
''' reached by a Key 1 find followed by FindNext.
''' </summary>
Public Interface IMTARADV

    '***
    '*     Interface:        IMTARADVRecord
    '*     FileName:         MTARADV
    '*     Description:      Remaining Aged Debt
    '***

    '*** A/C
    Property sCode() As String

    '*** Type
    Property sType() As String

    '*** Line
    Property iLine() As Short

    '*** Payment Date
    Property dRemDate() As Integer

    '*** Run No
    Property lBatch() As Integer

    '*** Our Ref
    Property sInvNum() As String

    '*** Doc Date
    Property dInvDate() As Integer

    '*** Disc Due
    Property dDiscDueDate() As Integer

    '*** Disc Taken
    Property cDiscAmt() As Decimal

    '*** Alloc Disc
    Property cAllocDiscAmt() As Decimal

    '*** Alloc Cash
    Property cAllocCashAmt() As Decimal

    '*** Outstanding
    Property cRemBal() As Decimal

    '*** Orig Value
    Property cInvAmt() As Decimal

    '*** VAT Portion
    Property cVATContent() As Decimal

    '*** VAT Rate App
    Property sngVATAppPerc() As Single

    '*** Description
    Property sDesc() As String

    '*** Inputer
    Property sChgWho() As String

    '*** Date Input
    Property dChgDate() As Integer

    '*** Cheque Value
    Property cChqAmt() As Decimal

    '*** Payment Printed
    Property sPrinted() As String

    '*** Bacs Used
    Property sBACS() As String

    '*** Discount Type
    Property sDiscType() As String

    '** End of Fields. **

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTARADV
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '* Search by Index
    '* Key 0 ( Primary, NoDups )
    '*     Code+Line

    '*** Search by key for Key0
    Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Short)

    '*** Search By Parameters for Key0
    Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Short)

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

    ''' <summary>
    ''' iLine is a Short, so line numbers above 32767 cannot be stored or searched.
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
    ''' Finds lock nothing unless LockType says so.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    '* Insert & Update records from another table.
    Function InsertFromSimilarTable(ByVal Table As MTARADV) As Boolean
    Function Zap() As Boolean

End Interface
