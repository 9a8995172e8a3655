' Maps the company nominal table. ChartOfAccountsRecord2 exposes fixed-offset fields and
' year/period amount arrays over one 3784-byte buffer. ChartOfAccountsFile owns one such record,
' binds its buffer as the table's RecordBuffer, and builds keys for indexes 0 to 5 in a separate
' key buffer. Every opening path runs Init, opens the table, and then seeds the index 0 key from
' the category, account and department of the fresh record. The default constructor does not open
' the table. Put* methods forward to Write*, and *FromRecord methods read their values through
' CurrentRecord. ReIndex rebuilds the table by handing it and a second instance to CompactInto.
Option Strict On
Option Explicit On

''' <summary>Class to represent a record of the company nominal file</summary>
Friend NotInheritable Class ChartOfAccountsRecord2
    Inherits RecordBase
    Implements IMTACOARecord

    Public Sub New()
        ' The buffer is 3784 bytes, which holds the header fields in bytes 0-79 and the amount
        ' blocks that start at offsets 80, 680, 1200, 1720 and 2240.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121072), 3784)
    End Sub

#Region "Table Fields"
    Public Property lUniqueID() As Integer Implements IMTACOARecord.lUniqueID
        Get
            ' The unique ID is the Int32 at bytes 0-3, and index 5 keys on it alone.
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
    Public Property Category() As String Implements IMTACOARecord.Category
        Get
            ' Category spans bytes 4-13; bytes 14-15 are not mapped by any property, and lNLAcct
            ' begins at 16.
            Category = _recordBuffer2.ReadStringRaw(4, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 10)
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements IMTACOARecord.lNLAcct
        Get
            lNLAcct = _recordBuffer2.ReadInt32(16)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 16)
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTACOARecord.sNLDept
        Get
            ' The department is bytes 20-22 and the description is bytes 23-62; the
            ' single-character flags then follow at 63, 64 and 65.
            sNLDept = _recordBuffer2.ReadStringRaw(20, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 20, 3)
        End Set
    End Property
    Public Property sDesc() As String Implements IMTACOARecord.sDesc
        Get
            sDesc = _recordBuffer2.ReadStringRaw(23, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 23, 40)
        End Set
    End Property
    Public Property sType() As String Implements IMTACOARecord.sType
        Get
            sType = _recordBuffer2.ReadStringRaw(63, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 63, 1)
        End Set
    End Property
    Public Property DebitCredit() As String Implements IMTACOARecord.DebitCredit
        Get
            DebitCredit = _recordBuffer2.ReadStringRaw(64, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 64, 1)
        End Set
    End Property
    Public Property sClosed() As String Implements IMTACOARecord.sClosed
        Get
            sClosed = _recordBuffer2.ReadStringRaw(65, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 65, 1)
        End Set
    End Property
    Public Property sCSIStatus() As String Implements IMTACOARecord.sCSIStatus
        Get
            ' Byte 66 is not mapped, so sCSIStatus sits at 67 rather than directly after sClosed.
            sCSIStatus = _recordBuffer2.ReadStringRaw(67, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 67, 1)
        End Set
    End Property
    Public Property lAnalType() As Integer Implements IMTACOARecord.lAnalType
        Get
            ' lAnalType occupies bytes 68-71, leaving dtLastUpdate aligned at 72.
            lAnalType = _recordBuffer2.ReadInt32(68)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 68)
        End Set
    End Property
    Public Property dtLastUpdate() As Double Implements IMTACOARecord.dtLastUpdate
        Get
            ' The last-update value is read as an 8-byte Double at bytes 72-79, just before the
            ' first amount block at 80.
            dtLastUpdate = _recordBuffer2.ReadDouble(72)
        End Get
        Set(ByVal Value As Double)
            _recordBuffer2.WriteDouble(Value, 72)
        End Set
    End Property

    ''' <summary>
    ''' cAmt is not part of IMTACOARecord, so it is reachable only through the concrete class. It
    ''' takes plain Integer year and period values and reads a block starting at 80, which is 600
    ''' bytes before the cCrAmt block. The remaining ReadDecimalAt arguments differ from those used
    ''' by the four interface amounts.
    ''' </summary>
    Public Property cAmt(ByVal iYear As Integer, ByVal iPeriod As Integer) As Decimal
        Get
            cAmt = _recordBuffer2.ReadDecimalAt(80, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122163), 0, 4, ResourceStrings.Lookup(1287121948), 0, 14)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 80, iYear, iPeriod, 5, ResourceStrings.Lookup(1287122163), 0, 4, ResourceStrings.Lookup(1287121948), 0, 14)
        End Set
    End Property

    ''' <summary>
    ''' The four interface amounts pass identical extra arguments and differ only in their base
    ''' offset. Their blocks start 520 bytes apart (680, 1200, 1720, 2240), and each year and period
    ''' enum is converted with CInt before indexing.
    ''' </summary>
    Public Property cCrAmt(ByVal iYear As dranovanAccountingYear, ByVal iPeriod As dranovanAccountingPeriod) As Decimal Implements IMTACOARecord.cCrAmt
        Get
            cCrAmt = _recordBuffer2.ReadDecimalAt(680, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 680, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property cDrAmt(ByVal iYear As dranovanAccountingYear, ByVal iPeriod As dranovanAccountingPeriod) As Decimal Implements IMTACOARecord.cDrAmt
        Get
            ' The debit block starts at 1200, that is 680 plus 520.
            cDrAmt = _recordBuffer2.ReadDecimalAt(1200, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 1200, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property cMinAmt(ByVal iYear As dranovanAccountingYear, ByVal iPeriod As dranovanAccountingPeriod) As Decimal Implements IMTACOARecord.cMinAmt
        Get
            ' The minimum block starts at 1720, 520 bytes after the debit block.
            cMinAmt = _recordBuffer2.ReadDecimalAt(1720, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 1720, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    Public Property cMaxAmt(ByVal iYear As dranovanAccountingYear, ByVal iPeriod As dranovanAccountingPeriod) As Decimal Implements IMTACOARecord.cMaxAmt
        Get
            ' The maximum block starts at 2240, the last of the 520-byte-spaced blocks.
            cMaxAmt = _recordBuffer2.ReadDecimalAt(2240, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 2240, CInt(iYear), CInt(iPeriod), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>Make a copy of this record, and return it</summary>
    ''' <returns>A cloned copy of this record</returns>
    ''' <remarks></remarks>
    Public Function Clone() As IMTACOARecord Implements IMTACOARecord.Clone
        Dim orec As New ChartOfAccountsRecord2
        ' The new record builds its own 3784-byte buffer, and CopyFrom fills it from this one, so
        ' the clone is a distinct object.
        orec._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = orec
    End Function
    ''' <summary>Get the record length</summary>
    ''' <remarks></remarks>
    Public Function GetRecordLength() As Integer
        GetRecordLength = _recordBuffer2.ComputeChecksum()
    End Function
#End Region

End Class
''' <summary>Class for handling the company nominal file</summary>
Friend NotInheritable Class ChartOfAccountsFile
    Inherits TableBase

    ''' <summary>The nominal record</summary>
    ''' <remarks></remarks>
    Private moRec As ChartOfAccountsRecord2
    ''' <summary>Default constructor</summary>
    ''' <remarks></remarks>
    Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121024)
        ' The table is not opened and no key is seeded; the caller must open it through another
        ' path before use.
        Init(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121024)
        Init(sPath, btrOpen.Normal)
        ' Init comes first so the path, open mode and buffers exist before OpenTable is called.
        OpenTable()
        ' This seeds the 19-byte index 0 key from the empty record Init just created.
        WriteCategoryAccountDeptFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121024)
        Init(sPath, eOpenMode)
        OpenTable()
        WriteCategoryAccountDeptFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="sPrefix">prefix for table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        ' A non-empty prefix overrides the default name; an empty string keeps the default, and
        ' Nothing throws on Length.
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287121024)
        End If
        Init(sPath, eOpenMode)
        OpenTable()
        WriteCategoryAccountDeptFromRecord()
    End Sub
    ''' <summary>Return the record table name used to configure this object</summary>
    ''' <value></value>
    ''' <returns>The table name</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Independent of _fileName, so a prefixed instance still reports the default name.
            TableName = ResourceStrings.Lookup(1287121024)
        End Get
    End Property
    ''' <summary>Rebuild the table and its indexes</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the current name starts with the looked-up string. The file under the
        ' second name is created before CompactInto receives this table and a new
        ' ChartOfAccountsFile on that name, and CompactInto's result becomes ReIndex's result.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287121043))
        'Re-index the table
        ReIndex = CompactInto(Me, New ChartOfAccountsFile(GetFolderPath(), ResourceStrings.Lookup(1287121043), _openMode), ResourceStrings.Lookup(1287121043))
    End Function
#Region "Private Functions"
    ''' <summary>Init table variables</summary>
    ''' <param name="sArgPath">The full path to the file</param>
    ''' <param name="btOpen">How to open the table</param>
    ''' <remarks></remarks>
    Private Sub Init(ByVal sArgPath As String, ByVal btOpen As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287120992)
        moRec = New ChartOfAccountsRecord2
        RecordBuffer = moRec._recordBuffer2
        ' The 19-byte size matches index 0, the longest key shown here; the other indexes pass
        ' shorter lengths to SetIndex.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 19) 'Create simple key def
        SetFolderPath(sArgPath)
        _openMode = btOpen
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>Open the table within a transaction</summary>
    Friend Function OpenWithTransaction(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
        ' The suffix is appended only when missing, so the same folder results with or without it.
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287121024)
        End If
        Init(sPath, eOpenMode)
        ' The index 0 key is written after the open regardless of the Boolean result.
        OpenWithTransaction = OpenWithModeAndTransaction(eOpenMode, eTrxID)
        WriteCategoryAccountDeptFromRecord()
    End Function

    Public Sub WriteCategoryAccountDept(ByVal sCategory As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
        ' Index 0 mirrors the record layout shifted down by 4 bytes: category at 0-9, bytes 10-11
        ' not written, account at 12-15 and department at 16-18. For example, category "SALES",
        ' account 4000 and department "001" fill offsets 0, 12 and 16.
        SetIndex(0S, 19L)
        KeyBuffer.WriteStringRaw(sCategory, 0, 10)
        KeyBuffer.WriteInt32(lNLAcct, 12)
        KeyBuffer.WriteStringRaw(sNLDept, 16, 3)
    End Sub

    Public Sub PutCategoryAccountDept(ByVal sCategory As String, ByVal lNLAcct As Integer, ByVal sNLDept As String)
        WriteCategoryAccountDept(sCategory, lNLAcct, sNLDept)
    End Sub

    Public Sub WriteCategoryAccountDeptFromRecord()
        WriteCategoryAccountDept(CurrentRecord().Category, CurrentRecord().lNLAcct, CurrentRecord().sNLDept)
    End Sub

    Public Sub WriteNLAccount(ByVal lNLAcct As Integer)
        ' Index 1 is the 4-byte account number alone.
        SetIndex(1S, 4L)
        KeyBuffer.WriteInt32(lNLAcct, 0)
    End Sub

    Public Sub PutNLAccount(ByVal lNLAcct As Integer)
        WriteNLAccount(lNLAcct)
    End Sub

    Public Sub WriteNLAccountFromRecord()
        WriteNLAccount(CurrentRecord().lNLAcct)
    End Sub

    Public Sub WriteNLAccountAndDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
        ' Index 2 is 7 bytes: the account at 0-3 and the department at 4-6, the same order as
        ' record bytes 16-22.
        SetIndex(2S, 7L)
        KeyBuffer.WriteInt32(lNLAcct, 0)
        KeyBuffer.WriteStringRaw(sNLDept, 4, 3)
    End Sub

    Public Sub PutNLAccountAndDept(ByVal lNLAcct As Integer, ByVal sNLDept As String)
        WriteNLAccountAndDept(lNLAcct, sNLDept)
    End Sub

    Public Sub WriteNLAccountAndDeptFromRecord()
        WriteNLAccountAndDept(CurrentRecord().lNLAcct, CurrentRecord().sNLDept)
    End Sub

    Public Sub WriteDescription(ByVal sDesc As String)
        ' Index 3 uses the full 40-byte description.
        SetIndex(3S, 40L)
        KeyBuffer.WriteStringRaw(sDesc, 0, 40)
    End Sub

    Public Sub PutDescription(ByVal sDesc As String)
        WriteDescription(sDesc)
    End Sub

    Public Sub WriteDescriptionFromRecord()
        WriteDescription(CurrentRecord().sDesc)
    End Sub

    Public Sub WriteDeptAndNLAccount(ByVal sNLDept As String, ByVal lNLAcct As Integer)
        ' Index 4 reverses index 2 into 8 bytes: the department at 0-2, byte 3 not written, and
        ' the account at 4-7. For example, "001" and 4000 land at offsets 0 and 4.
        SetIndex(4S, 8L)
        KeyBuffer.WriteStringRaw(sNLDept, 0, 3)
        KeyBuffer.WriteInt32(lNLAcct, 4)
    End Sub

    Public Sub PutDeptAndNLAccount(ByVal sNLDept As String, ByVal lNLAcct As Integer)
        WriteDeptAndNLAccount(sNLDept, lNLAcct)
    End Sub

    Public Sub WriteDeptAndNLAccountFromRecord()
        WriteDeptAndNLAccount(CurrentRecord().sNLDept, CurrentRecord().lNLAcct)
    End Sub

    Public Sub WriteUniqueID(ByVal lUniqueID As Integer)
        ' Index 5 is the 4-byte unique ID.
        SetIndex(5S, 4L)
        KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub

    Public Sub PutUniqueID(ByVal lUniqueID As Integer)
        WriteUniqueID(lUniqueID)
    End Sub

    Public Sub WriteUniqueIDFromRecord()
        WriteUniqueID(CurrentRecord().lUniqueID)
    End Sub

    ''' <summary>Access the file record for creating and appending records</summary>
    Public Function CurrentRecord() As IMTACOARecord
        ' Returns the owned record itself, so changes made through the interface go straight into
        ' the table's RecordBuffer.
        CurrentRecord = moRec
    End Function

    Public Sub SetRecord(ByVal Value As IMTACOARecord)
        ' CType throws InvalidCastException for any other IMTACOARecord implementation, and a
        ' Nothing value fails on the next line. Rebinding RecordBuffer keeps the table on the new
        ' record's buffer until a later Init replaces it.
        moRec = CType(Value, ChartOfAccountsRecord2)
        RecordBuffer = moRec._recordBuffer2
    End Sub
#End Region

End Class
