Option Strict On

''' <summary>
''' Table view of the product sales summary file, with one row per product and period start date
''' under Key 0, which is primary with no duplicates. Keys 1 to 3 reorder the same three fields so a
''' scan can run by category, or by date first. For example, Key 2 with dPerStDate set, followed by
''' FindNext, walks every category and product for that date before moving to the next date.
''' </summary>
Public Interface IMTAPRSUM

    '***
    '*     Interface:        IMTAPRSUMRecord
    '*     FileName:         MTAPRSUM
    '*     Description:      Summary Of Product Sales Activity
    '***

    '*** Category
    Property sCategory() As String

    '*** Product Code
    Property sPCode() As String

    '*** Start Date
    Property dPerStDate() As Integer

    '*** Sales
    Property cSales(ByVal x As Integer) As Decimal

    '*** Costs of Sales
    Property cCosts(ByVal x As Integer) As Decimal

    '*** Budget
    Property cBudget() As Decimal

    '*** Work Days
    Property iWorkDays() As Short

    '** End of Fields. **

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IMTAPRSUM
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    '* Search by Index
    '* Key 0 ( Primary, NoDups )
    '*     PCode + Start Date

    '*** Search by key for Key0
    Sub SearchByKey0(ByVal sPCode As String, ByVal dPerStDate As Integer)

    '*** Search By Parameters for Key0
    Sub SearchByPCodePerStDate(ByVal sPCode As String, ByVal dPerStDate As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey0()


    '* Search by Index
    '* Key 1
    '*     Category + PCode + Start Date

    '*** Search by key for Key1
    Sub SearchByKey1(ByVal sCategory As String, ByVal sPCode As String, ByVal dPerStDate As Integer)

    '*** Search By Parameters for Key1
    Sub SearchByCategoryPCodePerStDate(ByVal sCategory As String, ByVal sPCode As String, _
                                  ByVal dPerStDate As Integer)

    '*** Populate Search fields from current record.
    Sub PopulateKey1()


    '* Search by Index
    '* Key 2
    '*     Start Date + Category + PCode

    '*** Search by key for Key2
    Sub SearchByKey2(ByVal dPerStDate As Integer, ByVal sCategory As String, ByVal sPCode As String)

    '*** Search By Parameters for Key2
    Sub SearchByPerStDateCategoryPCode(ByVal dPerStDate As Integer, ByVal sCategory As String, _
                                  ByVal sPCode As String)

    '*** Populate Search fields from current record.
    Sub PopulateKey2()


    '* Search by Index
    '* Key 3
    '*     Per St Date + Pcode

    '*** Search by key for Key3
    Sub SearchByKey3(ByVal dPerStDate As Integer, ByVal sPCode As String)

    '*** Search By Parameters for Key3
    Sub SearchByPerStDatePCode(ByVal dPerStDate As Integer, ByVal sPCode As String)

    '*** Populate Search fields from current record.
    Sub PopulateKey3()

    ''' <summary>
    ''' The find members take only LockType. Set the search fields with a SearchBy or PopulateKey
    ''' member first; the member called also picks the index.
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
    ''' Update and Insert take no arguments and write the fields currently set on this object. Key 0
    ''' is unique, so two rows cannot share the same product and start date.
    ''' </summary>
    Function Update() As Boolean
    Function Insert() As Boolean
    '* Insert & Update records from another table.
    Function InsertFromSimilarTable(ByVal Table As MTAPRSUM) As Boolean
    Function Zap() As Boolean

End Interface
