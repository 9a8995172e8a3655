' Wraps a cash-flow table and the record it currently holds, so callers can read and write fields
' through typed properties, pick one of five keys, move between rows, and insert or update rows.
' New creates the table and takes its record. A SearchBy or PopulateKey call puts key values on
' the table, and a Find call then positions it. Each Find re-reads the table's record into
' _cashFlowRecord, so the properties show the row that was reached. Insert hands the table a copy
' of a record before writing, while Update sends nothing and writes whatever record the table
' already holds.
Option Strict Off
Option Explicit On

Public Class MTACFLOW

    ''' <summary>
    ''' Created once in New and never reassigned in this class, so every key, Find and write call on
    ''' one instance goes to the same table object.
    ''' </summary>
    Private _cashFlowTable As CashFlowTable

    ''' <summary>
    ''' Friend so that Clone and InsertFromSimilarTable can reach another instance's record. It is
    ''' replaced after every Find and Insert, so a reference taken earlier may not be the one the
    ''' properties now use.
    ''' </summary>
    Friend _cashFlowRecord As CashFlowRecord

    Public Sub New()

        ' A failure while creating the table or reading its record is passed on to the caller, so
        ' New either sets both fields or throws.
        Try

            _cashFlowTable = New CashFlowTable
            _cashFlowRecord = _cashFlowTable.GetRecord

        Catch myErr As Exception

            Throw myErr

        End Try

    End Sub

    Public Property lUniqueID() As Integer
        Get

            ' Backed by the record's Number accessors; SearchByKey0 takes the same value as its
            ' key.
            lUniqueID = _cashFlowRecord.GetNumber()

        End Get
        Set(ByVal Value As Integer)

            Call _cashFlowRecord.SetNumber(Value)

        End Set
    End Property

    Public Property sCode() As String
        Get

            sCode = _cashFlowRecord.GetCode()

        End Get
        Set(ByVal Value As String)

            Call _cashFlowRecord.SetCode(Value)

        End Set
    End Property

    Public Property lTrxType() As Integer
        Get

            ' Backed by the record's Quantity accessors rather than by a member of the same name,
            ' so code that reads Quantity on this record sees this value.
            lTrxType = _cashFlowRecord.GetQuantity()

        End Get
        Set(ByVal Value As Integer)

            Call _cashFlowRecord.SetQuantity(Value)

        End Set
    End Property

    Public Property dDueDate() As Integer
        Get

            ' Held as an Integer rather than a Date and stored through the record's Order
            ' accessors. SearchByKey1, SearchByKey3 and SearchByKey4 all take this value as a key
            ' part.
            dDueDate = _cashFlowRecord.GetOrder()

        End Get
        Set(ByVal Value As Integer)

            Call _cashFlowRecord.SetOrder(Value)

        End Set
    End Property

    Public Property sDescription() As String
        Get

            sDescription = _cashFlowRecord.GetDescription()

        End Get
        Set(ByVal Value As String)

            Call _cashFlowRecord.SetDescription(Value)

        End Set
    End Property

    Public Property cAmt() As Decimal
        Get

            ' Typed Decimal on both sides of this property, so no numeric conversion happens in
            ' this wrapper.
            cAmt = _cashFlowRecord.GetAmount()

        End Get
        Set(ByVal Value As Decimal)

            Call _cashFlowRecord.SetAmount(Value)

        End Set
    End Property

    Public Property lOrdNum() As Integer
        Get

            ' Stored through the record's Flags accessors; SearchByKey2 takes this value as its
            ' key.
            lOrdNum = _cashFlowRecord.GetFlags()

        End Get
        Set(ByVal Value As Integer)

            Call _cashFlowRecord.SetFlags(Value)

        End Set
    End Property

    Public Property sTrxRef() As String
        Get

            sTrxRef = _cashFlowRecord.GetReference()

        End Get
        Set(ByVal Value As String)

            Call _cashFlowRecord.SetReference(Value)

        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean

        ' True only when the table's Length equals the record's GetPosition. For example, a Length
        ' of 64 with a position of 64 gives True, and a position of 60 gives False.
        RecordLengthIsValid = (_cashFlowTable.Length = _cashFlowRecord.GetPosition())

    End Function

    Public Function GetLastError() As Integer

        GetLastError = _cashFlowTable.GetLastError()

    End Function

    Public Function Clone() As MTACFLOW

        ' The new wrapper runs New and so gets its own table object; only its record is then
        ' swapped for the copy made by the record's Clone.
        Clone = New MTACFLOW

        Clone._cashFlowRecord = _cashFlowRecord.Clone()

    End Function

    Public Function CRC() As Integer

        ' Reads the record's GetChecksum only; no table call is made.
        CRC = _cashFlowRecord.GetChecksum()

    End Function

    '=========================================
    ' Table Info
    '=========================================
    Public ReadOnly Property TableName() As String
        Get

            TableName = _cashFlowTable.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get

            Count = _cashFlowTable.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get

            Length = _cashFlowTable.Length

        End Get
    End Property

    Public Function ReIndex() As Boolean

        ReIndex = _cashFlowTable.ReIndex

    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean

        ' All four parameters pass through unchanged, so the table receives the defaults here
        ' (empty file name, btrOpen.Normal, TransactionIds.eTrxNone) whenever a caller omits them.
        Open = _cashFlowTable.OpenTableFile(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean

        Close = _cashFlowTable.Close

    End Function

    '=========================================
    ' Key 0 Index
    ' Unique ID
    '=========================================
    Public Sub SearchByKey0(ByVal lUniqueID As Integer)

        ' Only sets key values on the table and reads no row. The Find methods take no key
        ' arguments, so one of them must follow to reach a matching row.
        Call _cashFlowTable.SetKeyOne(lUniqueID)

    End Sub

    ' Alias
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer)

        ' Makes the same call as SearchByKey0, so the two names can be used interchangeably.
        Call _cashFlowTable.SetKeyOne(lUniqueID)

    End Sub

    Public Sub PopulateKey0()

        ' Fills key one from the record the table holds instead of from arguments.
        Call _cashFlowTable.SetKeyOneFromRecord()

    End Sub

    '=========================================
    ' Key 1 Index
    ' Trx Type Due Date
    '=========================================
    Public Sub SearchByKey1(ByVal lTrxType As Integer, ByVal dDueDate As Integer)

        ' Key two is compound: the transaction type comes first and the due date second, matching
        ' the argument order.
        Call _cashFlowTable.SetKeyTwo(lTrxType, dDueDate)

    End Sub

    ' Alias
    Public Sub SearchByTrxTypeDueDate(ByVal lTrxType As Integer, ByVal dDueDate As Integer)

        Call _cashFlowTable.SetKeyTwo(lTrxType, dDueDate)

    End Sub

    Public Sub PopulateKey1()

        Call _cashFlowTable.SetKeyTwoFromRecord()

    End Sub

    '=========================================
    ' Key 2 Index
    ' Order Number
    '=========================================
    Public Sub SearchByKey2(ByVal lOrdNum As Integer)

        Call _cashFlowTable.SetKeyThree(lOrdNum)

    End Sub

    ' Alias
    Public Sub SearchByOrdNum(ByVal lOrdNum As Integer)

        Call _cashFlowTable.SetKeyThree(lOrdNum)

    End Sub

    Public Sub PopulateKey2()

        Call _cashFlowTable.SetKeyThreeFromRecord()

    End Sub

    '=========================================
    ' Key 3 Index
    ' Due Date
    '=========================================
    Public Sub SearchByKey3(ByVal dDueDate As Integer)

        Call _cashFlowTable.SetKeyFour(dDueDate)

    End Sub

    ' Alias
    Public Sub SearchByDueDate(ByVal dDueDate As Integer)

        Call _cashFlowTable.SetKeyFour(dDueDate)

    End Sub

    Public Sub PopulateKey3()

        Call _cashFlowTable.SetKeyFourFromRecord()

    End Sub

    '=========================================
    ' Key 4 Index
    ' Code Due Date
    '=========================================
    Public Sub SearchByKey4(ByVal sCode As String, ByVal dDueDate As Integer)

        ' Key five combines a string code with the Integer due date, in that order.
        Call _cashFlowTable.SetKeyNameNumber(sCode, dDueDate)

    End Sub

    ' Alias
    Public Sub SearchByCodeDueDate(ByVal sCode As String, ByVal dDueDate As Integer)

        Call _cashFlowTable.SetKeyNameNumber(sCode, dDueDate)

    End Sub

    Public Sub PopulateKey4()

        Call _cashFlowTable.SetKeyNameNumberFromRecord()

    End Sub

    '=========================================
    ' BOUND FUNCTIONS
    '=========================================
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        ' The Boolean is the table's own result. The record is re-read even when the result is
        ' False, so after a failed find the properties show whatever record the table then holds.
        FindLessOrEqual = _cashFlowTable.FindLessOrEqual(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindLessThan = _cashFlowTable.FindLessThan(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindLast = _cashFlowTable.FindLast(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindPrevious = _cashFlowTable.FindPrevious(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindExact = _cashFlowTable.FindExact(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindNext = _cashFlowTable.FindNext(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindFirst = _cashFlowTable.FindFirst(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindNearest = _cashFlowTable.FindNearest(LockType)
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function Update() As Boolean

        ' Passes no record and does not refresh _cashFlowRecord, unlike Insert, so what gets
        ' written is the record the table holds at that moment.
        Update = _cashFlowTable.Update()

    End Function

    Public Function Insert() As Boolean

        ' Goes through the cross-instance path with Me as the source, so this instance's record is
        ' cloned and handed to its own table.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACFLOW) As Boolean

        ' The source record is cloned first, so the table does not take the other instance's
        ' record object. A Table of Nothing fails here with a NullReferenceException.
        Call _cashFlowTable.SetRecord(Table._cashFlowRecord.Clone())
        InsertFromSimilarTable = _cashFlowTable.Insert()
        ' Read back after the insert, whether or not Insert returned True, so this instance's
        ' properties show the table's record.
        _cashFlowRecord = _cashFlowTable.GetRecord

    End Function

    Public Function Zap() As Boolean

        ' Returns the table's Zap result and leaves _cashFlowRecord as it was.
        Zap = _cashFlowTable.Zap

    End Function

End Class
