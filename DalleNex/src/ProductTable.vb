' Runs a product table that keeps one current record and nine search keys, numbered 0 to 8. Each
' Write* method selects an index with SetIndex, passing that key's byte length, and lays
' fixed-width fields into KeyBuffer. The Put* methods forward unchanged, and the *FromRecord
' variants take their values from the current record. The constructors and OpenWithTransaction
' bind RecordBuffer to a fresh record through Initialize. Each one that opens the file then seeds
' the index-0 category key from that record.
#Region "MTAPROD Table"
Friend NotInheritable Class ProductTable
    Inherits TableBase

    ''' <summary>
    ''' The record whose bytes the table reads and writes; Initialize and SetRecord keep it paired
    ''' with RecordBuffer.
    ''' </summary>
    Private _record As ProductRecord

#Region " System-defined Constructors "
    ''' <summary>
    ''' Neither opens the file nor seeds a key, unlike the three constructors below.
    ''' </summary>
    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287126953)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287126953)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteCategoryFromRecord()
    End Sub

    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287126953)
        Initialize(folder, mode)
        OpenTable()
        WriteCategoryFromRecord()
    End Sub

    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        ' An empty name selects the default; Nothing throws on .Length.
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287126953)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteCategoryFromRecord()
    End Sub
#End Region

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126953)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only for names starting with the looked-up prefix. A file is then created under the
    ''' alternate name, a second ProductTable opens it in the same folder and mode, and
    ''' CompactInto's result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287126969))
        ReIndex = CompactInto(Me, New ProductTable(GetFolderPath(), ResourceStrings.Lookup(1287126969), _openMode), ResourceStrings.Lookup(1287126969))
    End Function

    ''' <summary>
    ''' Starts from a new record, so the key seeded after opening is built from that record's
    ''' initial contents.
    ''' </summary>
    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126935)
        _record = New ProductRecord()
        RecordBuffer = _record._recordBuffer2
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 20)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' Appends the separator to folder when it is missing, then opens with mode and transaction id;
    ''' the category key is written whatever the open returns.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287126953)
        End If
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteCategoryFromRecord()
    End Function

    ''' <summary>
    ''' Index 0: the category alone, 20 characters at key offset 0.
    ''' </summary>
    Public Sub WriteCategory(ByVal category As String)
        SetIndex(0, 20)
        KeyBuffer.WriteStringRaw(category, 0, 20)
    End Sub

    Public Sub PutCategory(ByVal category As String)
        WriteCategory(category)
    End Sub

    Public Sub WriteCategoryFromRecord()
        WriteCategory(CurrentRecord().sCategory)
    End Sub

    ''' <summary>
    ''' Index 1: the code alone, also 20 characters from offset 0.
    ''' </summary>
    Public Sub WriteCode(ByVal code As String)
        SetIndex(1, 20)
        KeyBuffer.WriteStringRaw(code, 0, 20)
    End Sub

    Public Sub PutCode(ByVal code As String)
        WriteCode(code)
    End Sub

    Public Sub WriteCodeFromRecord()
        WriteCode(CurrentRecord().sCode)
    End Sub

    ''' <summary>
    ''' Index 2 concatenates the category (bytes 0–19) and the code (20–39), 40 bytes in all.
    ''' </summary>
    Public Sub WriteCategoryAndCode(ByVal category As String, ByVal code As String)
        SetIndex(2, 40)
        KeyBuffer.WriteStringRaw(category, 0, 20)
        KeyBuffer.WriteStringRaw(code, 20, 20)
    End Sub

    Public Sub PutCategoryAndCode(ByVal category As String, ByVal code As String)
        WriteCategoryAndCode(category, code)
    End Sub

    Public Sub WriteCategoryAndCodeFromRecord()
        WriteCategoryAndCode(CurrentRecord().sCategory, CurrentRecord().sCode)
    End Sub

    ''' <summary>
    ''' Index 3 uses the first 40 key bytes for the description.
    ''' </summary>
    Public Sub WriteDescription(ByVal description As String)
        SetIndex(3, 40)
        KeyBuffer.WriteStringRaw(description, 0, 40)
    End Sub

    Public Sub PutDescription(ByVal description As String)
        WriteDescription(description)
    End Sub

    Public Sub WriteDescriptionFromRecord()
        WriteDescription(CurrentRecord().sDesc)
    End Sub

    ''' <summary>
    ''' Index 4: a 10-character bin number.
    ''' </summary>
    Public Sub WriteBinNo(ByVal binNo As String)
        SetIndex(4, 10)
        KeyBuffer.WriteStringRaw(binNo, 0, 10)
    End Sub

    Public Sub PutBinNo(ByVal binNo As String)
        WriteBinNo(binNo)
    End Sub

    Public Sub WriteBinNoFromRecord()
        WriteBinNo(CurrentRecord().sBinNo)
    End Sub

    ''' <summary>
    ''' Index 5: the sANACode value, 20 characters.
    ''' </summary>
    Public Sub WriteAnaCode(ByVal anaCode As String)
        SetIndex(5, 20)
        KeyBuffer.WriteStringRaw(anaCode, 0, 20)
    End Sub

    Public Sub PutAnaCode(ByVal anaCode As String)
        WriteAnaCode(anaCode)
    End Sub

    Public Sub WriteAnaCodeFromRecord()
        WriteAnaCode(CurrentRecord().sANACode)
    End Sub

    ''' <summary>
    ''' Index 6 is 21 bytes: a one-character type at offset 0, then the 20-character code from
    ''' offset 1.
    ''' </summary>
    Public Sub WriteTypeAndCode(ByVal productType As String, ByVal code As String)
        SetIndex(6, 21)
        KeyBuffer.WriteStringRaw(productType, 0, 1)
        KeyBuffer.WriteStringRaw(code, 1, 20)
    End Sub

    Public Sub PutTypeAndCode(ByVal productType As String, ByVal code As String)
        WriteTypeAndCode(productType, code)
    End Sub

    Public Sub WriteTypeAndCodeFromRecord()
        WriteTypeAndCode(CurrentRecord().sType, CurrentRecord().sCode)
    End Sub

    ''' <summary>
    ''' Index 7 is the only integer key in this class: 4 bytes at offset 0.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal uniqueId As Integer)
        SetIndex(7, 4)
        KeyBuffer.WriteInt32(uniqueId, 0)
    End Sub

    Public Sub PutUniqueId(ByVal uniqueId As Integer)
        WriteUniqueId(uniqueId)
    End Sub

    Public Sub WriteUniqueIdFromRecord()
        WriteUniqueId(CurrentRecord().lUniqueID)
    End Sub

    ''' <summary>
    ''' Index 8 is 30 bytes: supplier code in bytes 0–9 and code in 10–29.
    ''' </summary>
    Public Sub WriteSupplierAndCode(ByVal supplierCode As String, ByVal code As String)
        SetIndex(8, 30)
        KeyBuffer.WriteStringRaw(supplierCode, 0, 10)
        KeyBuffer.WriteStringRaw(code, 10, 20)
    End Sub

    Public Sub PutSupplierAndCode(ByVal supplierCode As String, ByVal code As String)
        WriteSupplierAndCode(supplierCode, code)
    End Sub

    Public Sub WriteSupplierAndCodeFromRecord()
        WriteSupplierAndCode(CurrentRecord().sSuppCode, CurrentRecord().sCode)
    End Sub

    ''' <summary>
    ''' Returns the live record, not a copy.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTAPRODRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' Rebinds RecordBuffer to the new record; the argument must be a ProductRecord, or CType
    ''' throws InvalidCastException.
    ''' </summary>
    Public Sub SetRecord(ByVal record As DalleNex.IMTAPRODRecord)
        _record = CType(record, ProductRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
#End Region
