' Maps fixed-layout Btrieve records onto typed properties and wraps each data file in a table
' object that builds index keys. Each record class owns one RecordBuffer and reads and writes
' fields at fixed byte offsets within it. Each table class points the base TableBase.RecordBuffer
' at its current record's buffer, so property writes land directly in the bytes the base class
' exchanges with the file. The GetBy methods only select an index and fill KeyBuffer with bytes
' that mirror the matching record fields. MyInit must run before OpenTable, because it sets the
' buffers, the folder and the open mode that opening relies on.
Option Explicit On
Option Strict On

#Region " Btrieve Structure Classes "

''' <summary>
''' Base class for the typed records; each subclass constructor must assign _recordBuffer2, because
''' nothing here creates it.
''' </summary>
Friend MustInherit Class RecordBase
    ''' <summary>
    ''' Friend so that the table classes can bind TableBase.RecordBuffer to this same instance
    ''' instead of a copy.
    ''' </summary>
    Friend _recordBuffer2 As RecordBuffer

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Returns the length that the record's own buffer reports.
    ''' </summary>
    Friend Function GetPosition() As Integer
        Return _recordBuffer2.GetLength()
    End Function
End Class

''' <summary>
''' Lays out a 1010-byte record: sType 0–1, sCode 2–11, sProdCode 12–31, lNLAcct 32–35 and sNLDept
''' 36–38, then the amount grid from offset 40, which leaves byte 39 unmapped.
''' </summary>
Friend NotInheritable Class BudgetRecord
    Inherits RecordBase
    Implements IMTABUDRecord

    Public Sub New()
        ' The buffer size passed here fixes the record length at 1010 bytes, which the offsets
        ' below must stay within.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121932), 1010)
    End Sub


    Public Property sType As String Implements IMTABUDRecord.sType
        Get
            Return _recordBuffer2.ReadStringRaw(0, 2)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 2)
        End Set
    End Property


    Public Property sCode As String Implements IMTABUDRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(2, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 2, 10)
        End Set
    End Property


    Public Property sProdCode As String Implements IMTABUDRecord.sProdCode
        Get
            Return _recordBuffer2.ReadStringRaw(12, 20)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 12, 20)
        End Set
    End Property


    Public Property lNLAcct As Integer Implements IMTABUDRecord.lNLAcct
        Get
            Return _recordBuffer2.ReadInt32(32)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 32)
        End Set
    End Property


    Public Property sNLDept As String Implements IMTABUDRecord.sNLDept
        Get
            Return _recordBuffer2.ReadStringRaw(36, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 36, 3)
        End Set
    End Property


    ''' <summary>
    ''' Two-dimensional amount grid starting at offset 40; the getter and setter pass identical
    ''' bound arguments (0–5 and 0–14), so a read and a write with the same indexes address the same
    ''' cell.
    ''' </summary>
    Public Property cAmt(periodIndex As Int32, budgetIndex As Int32) As Decimal
        Get
            Return _recordBuffer2.ReadDecimalAt(40, periodIndex, budgetIndex, 6, "cMaxPeriodsA", 0, 5, "cMaxBudgetsA", 0, 14)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 40, periodIndex, budgetIndex, 6, "cMaxPeriodsA", 0, 5, "cMaxBudgetsA", 0, 14)
        End Set
    End Property


    ''' <summary>
    ''' The new record allocates its own buffer in its constructor and is then filled from this one,
    ''' so the clone and the original never share a RecordBuffer instance.
    ''' </summary>
    Public Function Clone() As IMTABUDRecord Implements IMTABUDRecord.Clone
        Dim MyClone As New BudgetRecord
        MyClone._recordBuffer2.CopyFrom(_recordBuffer2)
        Return MyClone
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' The fields are packed with no gaps and fill the 532 bytes exactly: four Int32 values at 0–15,
''' strings of 2, 10, 1 and 3 bytes at 16–31, notes at 32–331 and the trailing block at 332–531.
''' </summary>
Friend NotInheritable Class CallRecord
    Inherits RecordBase
    Implements IMTACALLRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122388), 532)
    End Sub


    Public Property lCallID As Integer Implements IMTACALLRecord.lCallID
        Get
            Return _recordBuffer2.ReadInt32(0)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 0)
        End Set
    End Property


    Public Property dDate As Integer Implements IMTACALLRecord.dDate
        Get
            Return _recordBuffer2.ReadInt32(4)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 4)
        End Set
    End Property


    Public Property tTime As Integer Implements IMTACALLRecord.tTime
        Get
            Return _recordBuffer2.ReadInt32(8)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 8)
        End Set
    End Property


    Public Property lBatch As Integer Implements IMTACALLRecord.lBatch
        Get
            Return _recordBuffer2.ReadInt32(12)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 12)
        End Set
    End Property


    Public Property sCallType As String Implements IMTACALLRecord.sCallType
        Get
            Return _recordBuffer2.ReadStringRaw(16, 2)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 16, 2)
        End Set
    End Property


    Public Property sCode As String Implements IMTACALLRecord.sCode
        Get
            Return _recordBuffer2.ReadStringRaw(18, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 18, 10)
        End Set
    End Property


    Public Property sMethodType As String Implements IMTACALLRecord.sMethodType
        Get
            Return _recordBuffer2.ReadStringRaw(28, 1)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 28, 1)
        End Set
    End Property


    Public Property [Operator] As String Implements IMTACALLRecord.[Operator]
        Get
            Return _recordBuffer2.ReadStringRaw(29, 3)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 29, 3)
        End Set
    End Property


    ''' <summary>
    ''' Notes occupy 300 bytes, 32 to 331, so any text longer than 300 characters cannot fit in this
    ''' field.
    ''' </summary>
    Public Property sNotes As String Implements IMTACALLRecord.sNotes
        Get
            Return _recordBuffer2.ReadStringRaw(32, 300)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 32, 300)
        End Set
    End Property


    Public Property sUnused As String Implements IMTACALLRecord.sUnused
        Get
            Return _recordBuffer2.ReadStringRaw(332, 200)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 332, 200)
        End Set
    End Property


    Public Function Clone() As IMTACALLRecord Implements IMTACALLRecord.Clone
        Dim MyClone As New CallRecord
        MyClone._recordBuffer2.CopyFrom(_recordBuffer2)
        Return MyClone
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' Lays out a 1350-byte record: three strings at 0–59, then two decimal grids, two year-to-date
''' totals and a customer count; bytes after 1119 have no property.
''' </summary>
Friend NotInheritable Class CategoryRecord4
    Inherits RecordBase
    Implements IMTACCATRecord

    Public Sub New()
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122320), 1350)
    End Sub


    Public Property sParent As String Implements IMTACCATRecord.sParent
        Get
            Return _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 10)
        End Set
    End Property


    Public Property Category As String Implements IMTACCATRecord.Category
        Get
            Return _recordBuffer2.ReadStringRaw(10, 10)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 10, 10)
        End Set
    End Property


    Public Property sDesc As String Implements IMTACCATRecord.sDesc
        Get
            Return _recordBuffer2.ReadStringRaw(20, 40)
        End Get
        Set(value As String)
            _recordBuffer2.WriteStringRaw(value, 20, 40)
        End Set
    End Property


    ''' <summary>
    ''' The grid runs from 60 to the cost grid at 580, which is 520 bytes, matching 5 years (0–4) ×
    ''' 13 periods (1–13) × 8 bytes. The 8-byte gap between the two YTD totals confirms the 8-byte
    ''' decimal width.
    ''' </summary>
    Public Property cSales(Year As tasAccountingYear, Period As tasAccountingPeriod) As Decimal
        Get
            Return _recordBuffer2.ReadDecimalAt(60, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 60, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property


    ''' <summary>
    ''' Same shape as cSales, but it starts at 580 and ends at 1100, where the year-to-date sales
    ''' begin.
    ''' </summary>
    Public Property cCost(Year As tasAccountingYear, Period As tasAccountingPeriod) As Decimal Implements IMTACCATRecord.cCost
        Get
            Return _recordBuffer2.ReadDecimalAt(580, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 580, CInt(Year), CInt(Period), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property


    ''' <summary>
    ''' Sits right after the cost grid; cYTDCost follows at 1108 and lCustomers at 1116, each 8
    ''' bytes apart for the decimals.
    ''' </summary>
    Public Property cYTDSales As Decimal Implements IMTACCATRecord.cYTDSales
        Get
            Return _recordBuffer2.ReadDecimal(1100)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1100)
        End Set
    End Property


    Public Property cYTDCost As Decimal Implements IMTACCATRecord.cYTDCost
        Get
            Return _recordBuffer2.ReadDecimal(1108)
        End Get
        Set(value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1108)
        End Set
    End Property


    Public Property lCustomers As Integer Implements IMTACCATRecord.lCustomers
        Get
            Return _recordBuffer2.ReadInt32(1116)
        End Get
        Set(value As Integer)
            _recordBuffer2.WriteInt32(value, 1116)
        End Set
    End Property


    Public Function Clone() As IMTACCATRecord Implements IMTACCATRecord.Clone
        Dim MyClone As New CategoryRecord4
        MyClone._recordBuffer2.CopyFrom(_recordBuffer2)
        Return MyClone
    End Function

    Public Function GetRecordLength() As Integer
        Return _recordBuffer2.ComputeChecksum()
    End Function
End Class

#End Region

#Region " Btrieve File Collection Classes "

''' <summary>
''' Table wrapper for the TABUD file, keyed three ways: type+code (key 0), type+product (key 1) and
''' account+department (key 2).
''' </summary>
Friend NotInheritable Class BudgetTable
    Inherits TableBase

    ''' <summary>
    ''' The record whose buffer is currently bound to the base RecordBuffer; SetCurrentRecord keeps
    ''' the two in step.
    ''' </summary>
    Private _currentRecord As BudgetRecord

    '
    ' The various constructors allow you to specify more how
    ' the object will be used. If not specified, it will be
    ' opened in normal mode.
    '
    Public Sub New()
        ' The parameterless form only initialises the object and does not open the file, so the
        ' caller must open it later.
        _fileName = "TABUD"
        MyInit(String.Empty, btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens the file and then primes key 0 from the freshly created, unfilled record, so no user
    ''' value goes into the key.
    ''' </summary>
    Public Sub New(ByVal DatabaseName As String)
        _fileName = "TABUD"
        MyInit(DatabaseName, btrOpen.Normal)
        OpenTable()
        GetByCurrentCode()
    End Sub

    Public Sub New(ByVal DatabaseName As String, ByVal Accessmode As btrOpen)
        _fileName = "TABUD"
        MyInit(DatabaseName, Accessmode)
        OpenTable()
        GetByCurrentCode()
    End Sub

    ''' <summary>
    ''' An empty TableName falls back to the default file name; a non-empty one, such as a
    ''' compaction target, replaces it.
    ''' </summary>
    Public Sub New(ByVal DatabaseName As String, ByVal TableName As String, ByVal AccessMode As btrOpen)
        If TableName.Length > 0 Then
            _fileName = TableName
        Else
            _fileName = "TABUD"
        End If
        MyInit(DatabaseName, AccessMode)
        OpenTable()
        GetByCurrentCode()
    End Sub

    ''' <summary>
    ''' Always reports the default name, even when a constructor opened a different file through
    ''' _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName As String
        Get
            Return "TABUD"
        End Get
    End Property

    ''' <summary>
    ''' A table whose file name starts with "Temporary" is emptied first. A target file is then
    ''' created and this table's rows are compacted into a new BudgetTable opened on that file in
    ''' the same folder and open mode; the result is what CompactInto returns.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith("Temporary") Then
            Me.Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287122423))
        Return CompactInto(Me, New BudgetTable(GetFolderPath(), ResourceStrings.Lookup(1287122423), _openMode), ResourceStrings.Lookup(1287122423))

    End Function

    ''' <summary>
    ''' Replaces _currentRecord with a new empty record, so calling this again discards any current
    ''' record data.
    ''' </summary>
    Private Sub MyInit(ByVal DatabaseName As String, ByVal AccessMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122372)
        Me._currentRecord = New BudgetRecord()
        ' Binds the base class's buffer to the record's own instance, so property writes go
        ' straight into the bytes used for file I/O.
        RecordBuffer = _currentRecord._recordBuffer2
        ' A 12-byte key buffer, the length of key 0 (2 + 10).
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 12)
        SetFolderPath(DatabaseName)
        _openMode = AccessMode
    End Sub

    ''' <summary>
    ''' Appends the required suffix to DatabaseName when it is missing, then opens inside the given
    ''' transaction. The return value is the open result, and key 0 is primed afterwards whether or
    ''' not the open succeeded.
    ''' </summary>
    Friend Function OpenInTransaction(ByVal DatabaseName As String, ByVal TableName As String, ByVal AccessMode As btrOpen, ByVal TransactionID As TransactionIds) As Boolean
        If DatabaseName.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then
            DatabaseName &= ResourceStrings.Lookup(1287122108)
        End If
        If TableName.Length > 0 Then
            _fileName = TableName
        Else
            _fileName = "TABUD"
        End If
        MyInit(DatabaseName, AccessMode)
        OpenInTransaction = Me.OpenWithModeAndTransaction(AccessMode, TransactionID)
        Me.GetByCurrentCode()
    End Function

    ''' <summary>
    ''' Only selects index 0 with length 12 and fills the key with the same bytes as record offsets
    ''' 0–11; it does not read a record.
    ''' </summary>
    Public Sub GetByTypeCode(ByVal sType As String, ByVal sCode As String)

        Me.SetIndex(0, 12)
        Me.KeyBuffer.WriteStringRaw(sType, 0, 2)
        Me.KeyBuffer.WriteStringRaw(sCode, 2, 10)

    End Sub

    ''' <summary>
    ''' Identical to GetByTypeCode.
    ''' </summary>
    Public Sub FindByTypeCode(ByVal sType As String, ByVal sCode As String)

        Me.GetByTypeCode(sType, sCode)

    End Sub

    Public Sub GetByCurrentCode()

        Me.GetByTypeCode(CurrentRecord().sType, CurrentRecord().sCode)

    End Sub

    ''' <summary>
    ''' Key 1 is 22 bytes: type at 0–1 and product at 2–21, mirroring record offsets 0–1 and 12–31.
    ''' </summary>
    Public Sub GetByTypeProduct(ByVal sType As String, ByVal sProdCode As String)

        Me.SetIndex(1, 22)
        Me.KeyBuffer.WriteStringRaw(sType, 0, 2)
        Me.KeyBuffer.WriteStringRaw(sProdCode, 2, 20)

    End Sub

    Public Sub FindByTypeProduct(ByVal sType As String, ByVal sProdCode As String)

        Me.GetByTypeProduct(sType, sProdCode)

    End Sub

    Public Sub GetByCurrentProduct()

        Me.GetByTypeProduct(CurrentRecord().sType, CurrentRecord().sProdCode)

    End Sub

    ''' <summary>
    ''' Key 2 is 7 bytes: the account as Int32 at 0–3 and the department at 4–6, mirroring record
    ''' offsets 32–38.
    ''' </summary>
    Public Sub GetByNlAccount(ByVal lNLAcct As Integer, ByVal sNLDept As String)

        Me.SetIndex(2, 7)
        Me.KeyBuffer.WriteInt32(lNLAcct, 0)
        Me.KeyBuffer.WriteStringRaw(sNLDept, 4, 3)

    End Sub

    Public Sub FindByNlAccount(ByVal lNLAcct As Integer, ByVal sNLDept As String)

        Me.GetByNlAccount(lNLAcct, sNLDept)

    End Sub

    Public Sub GetByCurrentNlAccount()

        Me.GetByNlAccount(CurrentRecord().lNLAcct, CurrentRecord().sNLDept)

    End Sub

    ''' <summary>
    ''' Returns the live record, so changes made through it alter the bound buffer directly.
    ''' </summary>
    Public Function CurrentRecord() As IMTABUDRecord
        Return Me._currentRecord
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException unless the argument is a BudgetRecord; rebinding
    ''' RecordBuffer keeps later base-class I/O on the new record.
    ''' </summary>
    Public Sub SetCurrentRecord(ma_Rec As IMTABUDRecord)
        _currentRecord = DirectCast(ma_Rec, BudgetRecord)
        'Set the base class buffer to the new structure
        RecordBuffer = _currentRecord._recordBuffer2

    End Sub

End Class

''' <summary>
''' Table wrapper for the call file, keyed by call id (key 0), type+code+date+time (key 1) and
''' batch+date+time (key 2).
''' </summary>
Friend NotInheritable Class CallTable
    Inherits TableBase

    Private _currentRecord As CallRecord

    '
    ' The various constructors allow you to specify more how
    ' the object will be used. If not specified, it will be
    ' opened in normal mode.
    '
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287122341)
        MyInit(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal DatabaseName As String)
        _fileName = ResourceStrings.Lookup(1287122341)
        MyInit(DatabaseName, btrOpen.Normal)
        OpenTable()
        GetByCurrentCallId()
    End Sub

    Public Sub New(ByVal DatabaseName As String, ByVal Accessmode As btrOpen)
        _fileName = ResourceStrings.Lookup(1287122341)
        MyInit(DatabaseName, Accessmode)
        OpenTable()
        GetByCurrentCallId()
    End Sub

    Public Sub New(ByVal DatabaseName As String, ByVal TableName As String, ByVal AccessMode As btrOpen)
        If TableName.Length > 0 Then
            _fileName = TableName
        Else
            _fileName = ResourceStrings.Lookup(1287122341)
        End If
        MyInit(DatabaseName, AccessMode)
        OpenTable()
        GetByCurrentCallId()
    End Sub

    Public Overrides ReadOnly Property TableName As String
        Get
            Return ResourceStrings.Lookup(1287122341)
        End Get
    End Property

    ''' <summary>
    ''' Follows the same temporary-file, create-then-compact pattern as BudgetTable.ReIndex, using a
    ''' CallTable target.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith("Temporary") Then
            Me.Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287122357))
        Return CompactInto(Me, New CallTable(GetFolderPath(), ResourceStrings.Lookup(1287122357), _openMode), ResourceStrings.Lookup(1287122357))

    End Function

    Private Sub MyInit(ByVal DatabaseName As String, ByVal AccessMode As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122307)
        Me._currentRecord = New CallRecord()
        RecordBuffer = _currentRecord._recordBuffer2
        ' A 4-byte key buffer, the length of key 0, the Int32 call id.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(DatabaseName)
        _openMode = AccessMode
    End Sub

    ''' <summary>
    ''' Same suffix handling, open and key priming as BudgetTable.OpenInTransaction; the call id key
    ''' is primed even when the open fails.
    ''' </summary>
    Friend Function OpenCallInTransaction(ByVal DatabaseName As String, ByVal TableName As String, ByVal AccessMode As btrOpen, ByVal TransactionID As TransactionIds) As Boolean
        If DatabaseName.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then
            DatabaseName &= ResourceStrings.Lookup(1287122108)
        End If
        If TableName.Length > 0 Then
            _fileName = TableName
        Else
            _fileName = ResourceStrings.Lookup(1287122341)
        End If
        MyInit(DatabaseName, AccessMode)
        OpenCallInTransaction = Me.OpenWithModeAndTransaction(AccessMode, TransactionID)
        Me.GetByCurrentCallId()
    End Function

    ''' <summary>
    ''' Selects index 0 and writes the id at key offset 0, matching record offset 0; it does not
    ''' fetch.
    ''' </summary>
    Public Sub GetByCallId(ByVal lCallID As Integer)

        Me.SetIndex(0, 4)
        Me.KeyBuffer.WriteInt32(lCallID, 0)

    End Sub

    Public Sub FindByCallId(ByVal lCallID As Integer)

        Me.GetByCallId(lCallID)

    End Sub

    Public Sub GetByCurrentCallId()

        Me.GetByCallId(CurrentCallRecord().lCallID)

    End Sub

    ''' <summary>
    ''' Key 1 is 20 bytes: type 0–1, code 2–11, date 12–15 and time 16–19, mirroring record offsets
    ''' 16–27 for the strings and 4–11 for date and time.
    ''' </summary>
    Public Sub GetByCallKey(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer)

        Me.SetIndex(1, 20)
        Me.KeyBuffer.WriteStringRaw(sCallType, 0, 2)
        Me.KeyBuffer.WriteStringRaw(sCode, 2, 10)
        Me.KeyBuffer.WriteInt32(dDate, 12)
        Me.KeyBuffer.WriteInt32(tTime, 16)

    End Sub

    Public Sub FindByCallKey(ByVal sCallType As String, ByVal sCode As String, ByVal dDate As Integer, ByVal tTime As Integer)

        Me.GetByCallKey(sCallType, sCode, dDate, tTime)

    End Sub

    Public Sub GetByCurrentCallKey()

        Me.GetByCallKey(CurrentCallRecord().sCallType, CurrentCallRecord().sCode, CurrentCallRecord().dDate, CurrentCallRecord().tTime)

    End Sub

    ''' <summary>
    ''' Key 2 is 12 bytes: batch 0–3, date 4–7 and time 8–11, taken from record offsets 12, 4 and 8.
    ''' </summary>
    Public Sub GetByBatchDateTime(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer)

        Me.SetIndex(2, 12)
        Me.KeyBuffer.WriteInt32(lBatch, 0)
        Me.KeyBuffer.WriteInt32(dDate, 4)
        Me.KeyBuffer.WriteInt32(tTime, 8)

    End Sub

    Public Sub FindByBatchDateTime(ByVal lBatch As Integer, ByVal dDate As Integer, ByVal tTime As Integer)

        Me.GetByBatchDateTime(lBatch, dDate, tTime)

    End Sub

    Public Sub GetByCurrentBatchDateTime()

        Me.GetByBatchDateTime(CurrentCallRecord().lBatch, CurrentCallRecord().dDate, CurrentCallRecord().tTime)

    End Sub

    ''' <summary>
    ''' Returns the live record bound to RecordBuffer, not a copy.
    ''' </summary>
    Public Function CurrentCallRecord() As IMTACALLRecord
        Return Me._currentRecord
    End Function

    ''' <summary>
    ''' Rebinds RecordBuffer so that base-class I/O uses the new record; DirectCast throws
    ''' InvalidCastException unless the argument is a CallRecord.
    ''' </summary>
    Public Sub SetCurrentCallRecord(ma_Rec As IMTACALLRecord)
        _currentRecord = DirectCast(ma_Rec, CallRecord)
        'Set the base class buffer to the new structure
        RecordBuffer = _currentRecord._recordBuffer2

    End Sub

End Class

#End Region
