' Defines fixed-layout record classes and table classes derived from TableBase. Each record class
' maps named fields onto byte offsets in a RecordBuffer. Each table pairs one such record with a
' KeyBuffer. A table's Initialise builds a fresh record, points RecordBuffer at that record's
' buffer and creates KeyBuffer; the opening constructors or OpenWithTransaction then open the file
' and build the index-0 key from the current record. Each WriteKey method selects an index and its
' key length through SetIndex, then writes the key parts at fixed offsets. The Put methods forward
' to them, and the WriteCurrent methods take the parts from the current record. ReIndex creates a
' temporary file, opens a second instance of the same table on it and hands both to CompactInto.
#Region "Level IA - otherwise known as special files"
''' <summary>
''' Table over purchase-order detail rows with five keys: the order number; order number plus line;
''' a one-byte sComplete plus a 20-byte sPCode; sPCode plus a 4-byte integer; and sPCode alone. It
''' owns one PurchaseOrderDetailRecord as its current record.
''' </summary>
Friend NotInheritable Class PurchaseOrderDetailTable
    Inherits TableBase 'inherits from TableBase
#Region "File Specific variable declarations"
    ''' <summary>
    ''' The current record. Initialise and SetCurrentRecord replace it, and each time RecordBuffer
    ''' is reassigned to its buffer, so the base class and this record work on the same bytes.
    ''' </summary>
    Private PrimaryBuff As PurchaseOrderDetailRecord
#End Region

#Region "File Creators"
    ''' <summary>
    ''' Builds buffers and an empty folder path but, unlike the other constructors, neither opens
    ''' the table nor builds a key. Such an instance can still be opened later through
    ''' OpenWithTransaction.
    ''' </summary>
    Public Sub New() 'creates the instance with an empty file name
        MyBase.New()
        ' The default table name goes into _fileName before Initialise runs; Initialise never
        ' touches _fileName, so the name set here stays in force.
        Me._fileName = ResourceStrings.Lookup(1287126625)
        Me.Initialise(String.Empty, DalleNex.btrOpen.Normal) 'initialise the file
    End Sub
    ''' <summary>
    ''' Opens in Normal mode straight away, then builds the index-0 key from the record that
    ''' Initialise has just created.
    ''' </summary>
    Public Sub New(ByVal AFileName As String) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287126625)
        Me.Initialise(AFileName, DalleNex.btrOpen.Normal) 'initialise the file
        ' OpenTable takes no arguments, so it must work from the state Initialise has just stored;
        ' that is why it comes second.
        Me.OpenTable()
        ' The key is built from the new record's order number, so its value is whatever that fresh
        ' buffer holds until a row is read or set.
        Me.WriteCurrentKey()
    End Sub
    ''' <summary>
    ''' Same sequence as the one-argument form, except that the caller picks the open mode.
    ''' Initialise keeps that mode in _openMode, and ReIndex later reuses it.
    ''' </summary>
    Public Sub New(ByVal AFileName As String, ByVal aMode As DalleNex.btrOpen) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287126625)
        Me.Initialise(AFileName, aMode) 'initialise the file
        Me.OpenTable()
        Me.WriteCurrentKey()
    End Sub
    ''' <summary>
    ''' Lets the caller choose the table name. An empty ATableName falls back to the default; a
    ''' Nothing value throws on the Length check. No MyBase.New is written, so the base class's
    ''' parameterless constructor runs implicitly before this body. ReIndex uses this overload to
    ''' open its temporary table.
    ''' </summary>
    Public Sub New(ByVal AFileName As String, ByVal ATableName As String, ByVal aMode As DalleNex.btrOpen)
        If ATableName.Length > 0 Then
            Me._fileName = ATableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287126625)
        End If
        Me.Initialise(AFileName, aMode)
        Me.OpenTable()
        Me.WriteCurrentKey()
    End Sub
#End Region

#Region "Base Class Overrides"

    ''' <summary>
    ''' Returns the default name even when a constructor or OpenWithTransaction has stored a
    ''' different table name in _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126625)
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds the table by compacting it into a temporary table of the same class in the same
    ''' folder. It returns whatever CompactInto reports.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the stored table name begins with the looked-up prefix; for every
        ' other name this step is skipped.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        ' The temporary file is created before the instance below is built, because that
        ' constructor opens its table at once.
        Me.CreateFile(ResourceStrings.Lookup(1287126641))
        ' The temporary instance shares this table's folder and _openMode. The same looked-up name
        ' serves as its file and table name and is passed on to CompactInto, so all three refer to
        ' one temporary table.
        Dim ATempFile As New PurchaseOrderDetailTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287126641), Me._openMode)
        Return Me.CompactInto(Me, ATempFile, ResourceStrings.Lookup(1287126641))
    End Function
#End Region

#Region "File Specific Routines"
    ''' <summary>
    ''' Resets the per-instance state for an open. Calling it again, as OpenWithTransaction does,
    ''' discards any record installed earlier through SetCurrentRecord.
    ''' </summary>
    Private Sub Initialise(ByVal aFilename As String, ByVal aMode As DalleNex.btrOpen)
        'Initialise local variables
        Me._keyPrefix = ResourceStrings.Lookup(1287126607)
        Me.PrimaryBuff = New PurchaseOrderDetailRecord
        ' RecordBuffer and PrimaryBuff now share one buffer object. Bytes moved through
        ' RecordBuffer therefore show up in the record's properties, and property writes show up
        ' in RecordBuffer.
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
        ' The key buffer is named from the key prefix followed by 0. It starts at 4 bytes, the
        ' length of index 0; each WriteKey method calls SetIndex with its own length before
        ' writing.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        ' The first argument is handed to SetFolderPath; ReIndex reads it back with GetFolderPath
        ' when it builds the temporary table.
        Me.SetFolderPath(aFilename)
        Me._openMode = aMode

    End Sub
    ''' <summary>
    ''' Opens the table under a caller-supplied transaction id and returns whatever
    ''' OpenWithModeAndTransaction returns.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal aFolderPath As String, ByVal aTableName As String, ByVal aMode As DalleNex.btrOpen, ByVal aTrxID As DalleNex.TransactionIds) As Boolean
        ' Appends the extension only when it is missing. A Nothing aFolderPath throws here.
        If Not aFolderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then aFolderPath += ResourceStrings.Lookup(1287122108)
        If aTableName.Length > 0 Then
            ' The aTableName argument goes into _fileName, the table name. An empty value restores
            ' the default name.
            Me._fileName = aTableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287126625)
        End If
        ' Initialise runs only after the suffix check, so SetFolderPath receives the completed
        ' path.
        Me.Initialise(aFolderPath, aMode)
        ' Assigning to the function name sets the return value without leaving the function. The
        ' key write below therefore runs whether the open reported True or False.
        OpenWithTransaction = Me.OpenWithModeAndTransaction(aMode, aTrxID)
        Me.WriteCurrentKey()
    End Function
#End Region

#Region "Primary Routines"
    ''' <summary>
    ''' Builds the index-0 key. SetIndex(0, 4) selects the index and a 4-byte key length, then the
    ''' order number fills bytes 0 to 3.
    ''' </summary>
    Public Sub WriteKeyPoNumber(ByVal lPONum As Integer)
        Me.SetIndex(0, 4) 'index 0 is an index on lPONum
        Me.KeyBuffer.WriteInt32(lPONum, 0)
    End Sub
    ''' <summary>
    ''' Put methods are plain aliases that forward to the matching WriteKey method with the same
    ''' arguments.
    ''' </summary>
    Public Sub PutPoNumber(ByVal lPONum As Integer)
        Me.WriteKeyPoNumber(lPONum)
    End Sub
    ''' <summary>
    ''' Builds the index-0 key from the current record. The opening constructors and
    ''' OpenWithTransaction all call it as their last step.
    ''' </summary>
    Public Sub WriteCurrentKey()
        Me.WriteKeyPoNumber(Me.CurrentRecord().lPONum)
    End Sub
    Public Sub WriteKeyPoNumberLine(ByVal lPONum As Integer, ByVal iLine As Short)
        Me.SetIndex(1, 6) 'index 1 is an index on lPONum+iLine
        Me.KeyBuffer.WriteInt32(lPONum, 0)
        Me.KeyBuffer.WriteInt16(iLine, 4)
    End Sub
    Public Sub PutPoNumberLine(ByVal lPONum As Integer, ByVal iLine As Short)
        Me.WriteKeyPoNumberLine(lPONum, iLine)
    End Sub
    ''' <summary>
    ''' Builds the index-1 key from the current record's order number and line.
    ''' </summary>
    Public Sub PutCurrentKeyLine()
        Me.WriteKeyPoNumberLine(Me.CurrentRecord().lPONum, Me.CurrentRecord().iLine)
    End Sub
    ''' <summary>
    ''' The index-2 key is 21 bytes: one byte of sComplete at offset 0, then 20 bytes of sPCode from
    ''' offset 1, so 1 + 20 = 21.
    ''' </summary>
    Public Sub WriteKeyCompletePCode(ByVal sComplete As String, ByVal sPCode As String)
        Me.SetIndex(2, 21) 'index 2 is an index on sComplete+sPCode
        Me.KeyBuffer.WriteStringRaw(sComplete, 0, 1)
        Me.KeyBuffer.WriteStringRaw(sPCode, 1, 20)
    End Sub
    Public Sub PutCompletePCode(ByVal sComplete As String, ByVal sPCode As String)
        Me.WriteKeyCompletePCode(sComplete, sPCode)
    End Sub
    ''' <summary>
    ''' Builds the index-2 key from the current record's sComplete and sPCode.
    ''' </summary>
    Public Sub WriteCurrentCompletePCode()
        Me.WriteKeyCompletePCode(Me.CurrentRecord().sComplete, Me.CurrentRecord().sPCode)
    End Sub
    ''' <summary>
    ''' The index-3 key is 24 bytes. sPCode fills bytes 0 to 19 and the 32-bit integer fills bytes
    ''' 20 to 23.
    ''' </summary>
    Public Sub WriteKeyPCodeNumber(ByVal sPCode As String, ByVal lNumber As Integer)
        Me.SetIndex(3, 24)
        Me.KeyBuffer.WriteStringRaw(sPCode, 0, 20)
        Me.KeyBuffer.WriteInt32(lNumber, 20)
    End Sub
    Public Sub PutPCodeNumber(ByVal sPCode As String, ByVal lNumber As Integer)
        Me.WriteKeyPCodeNumber(sPCode, lNumber)
    End Sub
    ''' <summary>
    ''' Fills the index-3 key from the current record's sPCode and dPODate; the date goes into the
    ''' integer slot at offset 20.
    ''' </summary>
    Public Sub WriteCurrentPCodeDate()
        Me.WriteKeyPCodeNumber(Me.CurrentRecord().sPCode, Me.CurrentRecord().dPODate)
    End Sub
    ''' <summary>
    ''' The index-4 key is the 20-byte sPCode alone, which is the same leading part that index 3
    ''' begins with.
    ''' </summary>
    Public Sub WriteKeyPCode(ByVal sPCode As String)
        Me.SetIndex(4, 20) 'index 4 is an index on sPCode
        Me.KeyBuffer.WriteStringRaw(sPCode, 0, 20)
    End Sub
    Public Sub PutPCode(ByVal sPCode As String)
        Me.WriteKeyPCode(sPCode)
    End Sub
    Public Sub WriteCurrentPCode()
        Me.WriteKeyPCode(Me.CurrentRecord().sPCode)
    End Sub
#End Region
    '
    Public Function CurrentRecord() As DalleNex.IMTAPOBDRecord
        ' Returns the record object itself, not a copy. Setting its properties changes the bytes
        ' in RecordBuffer directly.
        Return Me.PrimaryBuff
    End Function
    '
    Public Sub SetCurrentRecord(ByVal aPrimaryBuff As DalleNex.IMTAPOBDRecord)
        ' Installs a caller's record as the current one. Both fields must change together; if only
        ' PrimaryBuff changed, RecordBuffer would still point at the old buffer.
        Me.PrimaryBuff = aPrimaryBuff
        ' Reading _recordBuffer2 needs a real record, so a Nothing argument throws here.
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
    End Sub
End Class

''' <summary>
''' Table over purchase-order header rows with eight keys. Index 0 is a 10-byte sCode. Indexes 1, 6
''' and 7 are a 10-byte code plus an integer at offset 12. Index 2 is a status byte plus the order
''' number. Indexes 3 and 4 are single integers, and index 5 is a 3-byte sOrderedBy.
''' </summary>
Friend NotInheritable Class PurchaseOrderHeaderTable
    Inherits TableBase 'inherits from TableBase
#Region "File Specific variable declarations"
    ''' <summary>
    ''' The current header record. It is always paired with RecordBuffer through Initialise or
    ''' SetCurrentRecord.
    ''' </summary>
    Private PrimaryBuff As PurchaseOrderHeaderRecord
#End Region

#Region "File Creators"
    ''' <summary>
    ''' Prepares buffers only; it does not open the table or build a key.
    ''' </summary>
    Public Sub New() 'creates the instance with an empty file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287126573)
        Me.Initialise(String.Empty, DalleNex.btrOpen.Normal) 'initialise the file
    End Sub
    ''' <summary>
    ''' Opens in Normal mode, then builds the index-0 code key from the freshly created record.
    ''' </summary>
    Public Sub New(ByVal AFileName As String) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287126573)
        Me.Initialise(AFileName, DalleNex.btrOpen.Normal) 'initialise the file
        Me.OpenTable()
        Me.WriteCurrentCode()
    End Sub
    ''' <summary>
    ''' Same as the one-argument form, but with the caller's open mode, which is kept in _openMode
    ''' for ReIndex.
    ''' </summary>
    Public Sub New(ByVal AFileName As String, ByVal aMode As DalleNex.btrOpen) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287126573)
        Me.Initialise(AFileName, aMode) 'initialise the file
        Me.OpenTable()
        Me.WriteCurrentCode()
    End Sub
    ''' <summary>
    ''' An empty ATableName restores the default name, and a Nothing value throws on Length. The
    ''' base class's parameterless constructor still runs implicitly. ReIndex opens its temporary
    ''' table through this overload.
    ''' </summary>
    Public Sub New(ByVal AFileName As String, ByVal ATableName As String, ByVal aMode As DalleNex.btrOpen)
        If ATableName.Length > 0 Then
            Me._fileName = ATableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287126573)
        End If
        Me.Initialise(AFileName, aMode)
        Me.OpenTable()
        Me.WriteCurrentCode()
    End Sub
#End Region

#Region "Base Class Overrides"
    ''' <summary>
    ''' Returns the default name regardless of any table name stored in _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126573)
        End Get
    End Property
    ''' <summary>
    ''' Compacts this table into a temporary header table in the same folder and returns
    ''' CompactInto's result.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' Zap applies only when the stored table name starts with the looked-up prefix.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        ' The file must exist first, because the constructor on the next step opens it
        ' immediately.
        Me.CreateFile(ResourceStrings.Lookup(1287126589))
        ' The temporary instance reuses this table's folder and open mode, and the same looked-up
        ' name is passed to CompactInto.
        Dim ATempFile As New PurchaseOrderHeaderTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287126589), Me._openMode)
        Return Me.CompactInto(Me, ATempFile, ResourceStrings.Lookup(1287126589))
    End Function
#End Region

#Region "File Specific Routines"
    ''' <summary>
    ''' Starts a fresh record and key buffer; any record set through SetCurrentRecord is dropped.
    ''' </summary>
    Private Sub Initialise(ByVal aFilename As String, ByVal aMode As DalleNex.btrOpen)
        'Initialise local variables
        Me._keyPrefix = ResourceStrings.Lookup(1287126539)
        Me.PrimaryBuff = New PurchaseOrderHeaderRecord
        ' Shares the record's buffer with the base class, so reads and writes through either side
        ' see the same bytes.
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
        ' The key buffer starts at 10 bytes, the length of the code key on index 0; longer keys
        ' are sized by SetIndex.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 10)
        ' The folder path stored here is what ReIndex reads back through GetFolderPath.
        Me.SetFolderPath(aFilename)
        Me._openMode = aMode
    End Sub
    ''' <summary>
    ''' Adds the looked-up suffix when it is missing, sets the table name (an empty name means the
    ''' default), reinitialises and opens under the given transaction id.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal aFolderPath As String, ByVal aTableName As String, ByVal aMode As DalleNex.btrOpen, ByVal aTrxID As DalleNex.TransactionIds) As Boolean
        If Not aFolderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then aFolderPath += ResourceStrings.Lookup(1287122108)
        If aTableName.Length > 0 Then
            Me._fileName = aTableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287126573)
        End If
        Me.Initialise(aFolderPath, aMode)
        ' The open result becomes the return value, but the key write below runs either way.
        OpenWithTransaction = Me.OpenWithModeAndTransaction(aMode, aTrxID)
        Me.WriteCurrentCode()
    End Function
#End Region

#Region "Primary Routines"
    ''' <summary>
    ''' The index-0 key is 10 bytes of sCode at offset 0.
    ''' </summary>
    Public Sub WriteKeyCode(ByVal sCode As String)
        Me.SetIndex(0, 10) 'index 0 is an index on sCode
        Me.KeyBuffer.WriteStringRaw(sCode, 0, 10)
    End Sub
    Public Sub PutCode(ByVal sCode As String)
        Me.WriteKeyCode(sCode)
    End Sub
    ''' <summary>
    ''' Builds the index-0 key from the current record. It runs after every open in this class.
    ''' </summary>
    Public Sub WriteCurrentCode()
        Me.WriteKeyCode(Me.CurrentRecord().sCode)
    End Sub
    ''' <summary>
    ''' The index-1 key is 16 bytes. sCode fills bytes 0 to 9 and the integer goes at offset 12, so
    ''' bytes 10 and 11 are not written by this method.
    ''' </summary>
    Public Sub WriteKeyCodePoNumber(ByVal sCode As String, ByVal lNumber As Integer)
        Me.SetIndex(1, 16)
        Me.KeyBuffer.WriteStringRaw(sCode, 0, 10)
        Me.KeyBuffer.WriteInt32(lNumber, 12)
    End Sub
    Public Sub PutCodePoNumber(ByVal sCode As String, ByVal lNumber As Integer)
        Me.WriteKeyCodePoNumber(sCode, lNumber)
    End Sub
    ''' <summary>
    ''' Fills the index-1 key from the current record, placing dPODate in the integer slot at offset
    ''' 12.
    ''' </summary>
    Public Sub PutCurrentCodeDate()
        Me.WriteKeyCodePoNumber(Me.CurrentRecord().sCode, Me.CurrentRecord().dPODate)
    End Sub
    ''' <summary>
    ''' The index-2 key is 8 bytes: the status byte at offset 0 and the order number at offset 4.
    ''' For status S and order 5001, byte 0 holds S, bytes 4 to 7 hold 5001, and bytes 1 to 3 are
    ''' left as they were.
    ''' </summary>
    Public Sub WriteKeyStatusPoNumber(ByVal sStatus As String, ByVal lPONum As Integer)
        Me.SetIndex(2, 8) 'index 2 is an index on sStatus+lPONum
        Me.KeyBuffer.WriteStringRaw(sStatus, 0, 1)
        Me.KeyBuffer.WriteInt32(lPONum, 4)
    End Sub
    Public Sub PutStatusPoNumber(ByVal sStatus As String, ByVal lPONum As Integer)
        Me.WriteKeyStatusPoNumber(sStatus, lPONum)
    End Sub
    ''' <summary>
    ''' Builds the index-2 key from the current record's status and order number.
    ''' </summary>
    Public Sub WriteCurrentStatusPoNumber()
        Me.WriteKeyStatusPoNumber(Me.CurrentRecord().sStatus, Me.CurrentRecord().lPONum)
    End Sub
    ''' <summary>
    ''' The index-3 key is the order number alone, in bytes 0 to 3.
    ''' </summary>
    Public Sub WriteKeyPoNumber(ByVal lPONum As Integer)
        Me.SetIndex(3, 4) 'index 3 is an index on lPONum
        Me.KeyBuffer.WriteInt32(lPONum, 0)
    End Sub
    Public Sub PutPoNumber(ByVal lPONum As Integer)
        Me.WriteKeyPoNumber(lPONum)
    End Sub
    Public Sub WriteCurrentPoNumber()
        Me.WriteKeyPoNumber(Me.CurrentRecord().lPONum)
    End Sub
    ''' <summary>
    ''' The index-4 key is the date held as a 4-byte integer at offset 0.
    ''' </summary>
    Public Sub WriteKeyDate(ByVal dPODate As Integer)
        Me.SetIndex(4, 4) 'index 4 is an index on dPODate
        Me.KeyBuffer.WriteInt32(dPODate, 0)
    End Sub
    Public Sub PutDate(ByVal dPODate As Integer)
        Me.WriteKeyDate(dPODate)
    End Sub
    Public Sub WriteCurrentDate()
        Me.WriteKeyDate(Me.CurrentRecord().dPODate)
    End Sub
    ''' <summary>
    ''' The index-5 key is 3 bytes of sOrderedBy.
    ''' </summary>
    Public Sub WriteKeyOrderedBy(ByVal sOrderedBy As String)
        Me.SetIndex(5, 3) 'index 5 is an index on sOrderedBy
        Me.KeyBuffer.WriteStringRaw(sOrderedBy, 0, 3)
    End Sub
    Public Sub PutOrderedBy(ByVal sOrderedBy As String)
        Me.WriteKeyOrderedBy(sOrderedBy)
    End Sub
    Public Sub WriteCurrentOrderedBy()
        Me.WriteKeyOrderedBy(Me.CurrentRecord().sOrderedBy)
    End Sub
    ''' <summary>
    ''' Writes the same byte layout as index 1 (code at 0, order number at 12, 16 bytes in all);
    ''' only the index chosen through SetIndex differs.
    ''' </summary>
    Public Sub WriteKeyCodeNumber(ByVal sCode As String, ByVal lPONum As Integer)
        Me.SetIndex(6, 16) 'index 6 is an index on sCode+lPONum
        Me.KeyBuffer.WriteStringRaw(sCode, 0, 10)
        Me.KeyBuffer.WriteInt32(lPONum, 12)
    End Sub
    Public Sub PutCodeNumber(ByVal sCode As String, ByVal lPONum As Integer)
        Me.WriteKeyCodeNumber(sCode, lPONum)
    End Sub
    Public Sub WriteCurrentCodeNumber()
        Me.WriteKeyCodeNumber(Me.CurrentRecord().sCode, Me.CurrentRecord().lPONum)
    End Sub
    ''' <summary>
    ''' Index 7 uses that layout too, with sSuppOrd in the code position and the order number at
    ''' offset 12.
    ''' </summary>
    Public Sub WriteKeySuppliedCodeNumber(ByVal sSuppOrd As String, ByVal lPONum As Integer)
        Me.SetIndex(7, 16) 'index 7 is an index on sSuppOrd+lPONum
        Me.KeyBuffer.WriteStringRaw(sSuppOrd, 0, 10)
        Me.KeyBuffer.WriteInt32(lPONum, 12)
    End Sub
    Public Sub PutSuppliedCodeNumber(ByVal sSuppOrd As String, ByVal lPONum As Integer)
        Me.WriteKeySuppliedCodeNumber(sSuppOrd, lPONum)
    End Sub
    ''' <summary>
    ''' Builds the index-7 key from the current record's sSuppOrd and order number.
    ''' </summary>
    Public Sub WriteCurrentSupplierNumber()
        Me.WriteKeySuppliedCodeNumber(Me.CurrentRecord().sSuppOrd, Me.CurrentRecord().lPONum)
    End Sub
#End Region
    '
    Public Function CurrentRecord() As DalleNex.IMTAPOHDRecord
        ' Returns the live record that shares RecordBuffer, so changes to it act on the table's
        ' buffer.
        Return Me.PrimaryBuff
    End Function
    '
    Public Sub SetCurrentRecord(ByVal aPrimaryBuff As DalleNex.IMTAPOHDRecord)
        ' PrimaryBuff and RecordBuffer must be switched together so that the record and the base
        ' class keep sharing one buffer.
        Me.PrimaryBuff = aPrimaryBuff
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
    End Sub
End Class

''' <summary>
''' Fixed 3444-byte record holding a user code, a form name, a one-byte sRemember and four 50-entry
''' arrays: control names, control types, control indexes and control values.
''' </summary>
Friend NotInheritable Class FormProfileRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPRFRecord

    Public Sub New()
        MyBase.New()
        ' The buffer is named from a looked-up string and sized at 3444 bytes; every offset used
        ' below falls inside it.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126552), 3444)
    End Sub

    ''' <summary>
    ''' Bytes 0 to 2.
    ''' </summary>
    Public Property sUserCode() As String Implements DalleNex.IMTAPRFRecord.sUserCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 0, 3)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 3 to 22, directly after the user code.
    ''' </summary>
    Public Property sFormName() As String Implements DalleNex.IMTAPRFRecord.sFormName
        Get
            Return Me._recordBuffer2.ReadStringRaw(3, 20)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 3, 20)
        End Set
    End Property

    ''' <summary>
    ''' An array of 20-byte strings starting at offset 23, with bounds 0 and 49 passed in. Fifty
    ''' entries take 1000 bytes, ending at byte 1022, just before sRemember.
    ''' </summary>
    Public Property sControlName(ByVal sIndex As Integer) As String Implements DalleNex.IMTAPRFRecord.sControlName
        Get
            Return Me._recordBuffer2.ReadStringField(23, sIndex, 20, ResourceStrings.Lookup(1287122163), 0, 49)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringField(Value, 23, sIndex, 20, ResourceStrings.Lookup(1287122163), 0, 49)
        End Set
    End Property
    ''' <summary>
    ''' A single byte at 1023, between the name array and the first integer array.
    ''' </summary>
    Public Property sRemember() As String Implements DalleNex.IMTAPRFRecord.sRemember
        Get
            Return Me._recordBuffer2.ReadStringRaw(1023, 1)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 1023, 1)
        End Set
    End Property

    ''' <summary>
    ''' An integer array from offset 1024 with bounds 0 to 49. The next array begins 200 bytes
    ''' later, at 1224, which is 50 entries of 4 bytes.
    ''' </summary>
    Public Property lControlType(ByVal lIndex As Integer) As Integer Implements DalleNex.IMTAPRFRecord.lControlType
        Get
            Return Me._recordBuffer2.ReadIntField(1024, lIndex, _
                                                  ResourceStrings.Lookup(1287122163), 0, 49)
        End Get
        Set(ByVal Value As Integer)
            Me._recordBuffer2.WriteIntField(Value, 1024, lIndex, _
                                            ResourceStrings.Lookup(1287122163), 0, 49)
        End Set
    End Property

    ''' <summary>
    ''' The second integer array, covering bytes 1224 to 1423 with the same bounds.
    ''' </summary>
    Public Property lControlIndex(ByVal lIndex As Integer) As Integer Implements DalleNex.IMTAPRFRecord.lControlIndex
        Get
            Return Me._recordBuffer2.ReadIntField(1224, lIndex, _
                                                  ResourceStrings.Lookup(1287122163), 0, 49)
        End Get
        Set(ByVal Value As Integer)
            Me._recordBuffer2.WriteIntField(Value, 1224, lIndex, _
                                            ResourceStrings.Lookup(1287122163), 0, 49)
        End Set
    End Property

    ''' <summary>
    ''' Mirrors sControlName: 50 entries of 20 bytes from offset 1424, ending at 2423. Bytes from
    ''' there to 3443 are not reached by any property in this class.
    ''' </summary>
    Public Property sControlValue(ByVal sIndex As Integer) As String Implements DalleNex.IMTAPRFRecord.sControlValue
        Get
            Return Me._recordBuffer2.ReadStringField(1424, sIndex, 20, ResourceStrings.Lookup(1287122163), 0, 49)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringField(Value, 1424, sIndex, 20, ResourceStrings.Lookup(1287122163), 0, 49)
        End Set
    End Property

    ''' <summary>
    ''' The constructor gives the new record its own buffer, and CopyFrom fills that buffer from
    ''' this one. The clone therefore does not share this record's buffer object.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPRFRecord Implements DalleNex.IMTAPRFRecord.Clone
        Dim r As New FormProfileRecord
        r._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return r
    End Function

    Public Function GetRecordSize() As Integer
        Return Me._recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' 135-byte record with iNum, a one-byte sBASDACode, a Single rate, lNLAcct, sNLDept, a 20-byte
''' description and two one-byte flags. All mapped fields lie within bytes 0 to 36.
''' </summary>
Friend NotInheritable Class VatRateRecord
    Inherits RecordBase           'Register the class
    Implements DalleNex.IMTAVATRRecord

    Public Sub New()       'Register the constructor
        MyBase.New()
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123263), 135)
    End Sub

    ''' <summary>
    ''' Bytes 0 and 1. This is also the only key of VatRateTable.
    ''' </summary>
    Public Property iNum() As Short Implements DalleNex.IMTAVATRRecord.iNum
        Get
            Return Me._recordBuffer2.ReadInt16(0)
        End Get
        Set(ByVal Value As Short)
            Me._recordBuffer2.WriteInt16(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' Byte 2. Byte 3 is left unmapped, so sngRate starts at offset 4.
    ''' </summary>
    Public Property sBASDACode() As String Implements DalleNex.IMTAVATRRecord.sBASDACode
        Get
            Return Me._recordBuffer2.ReadStringRaw(2, 1)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 2, 1)
        End Set
    End Property

    ''' <summary>
    ''' A 4-byte Single in bytes 4 to 7.
    ''' </summary>
    Public Property sngRate() As Single Implements DalleNex.IMTAVATRRecord.sngRate
        Get
            Return Me._recordBuffer2.ReadSingle(4)
        End Get
        Set(ByVal Value As Single)
            Me._recordBuffer2.WriteSingle(Value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 8 to 11.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements DalleNex.IMTAVATRRecord.lNLAcct
        Get
            Return Me._recordBuffer2.ReadInt32(8)
        End Get
        Set(ByVal Value As Integer)
            Me._recordBuffer2.WriteInt32(Value, 8)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 12 to 14.
    ''' </summary>
    Public Property sNLDept() As String Implements DalleNex.IMTAVATRRecord.sNLDept
        Get
            Return Me._recordBuffer2.ReadStringRaw(12, 3)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 12, 3)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 15 to 34.
    ''' </summary>
    Public Property sDesc() As String Implements DalleNex.IMTAVATRRecord.sDesc
        Get
            Return Me._recordBuffer2.ReadStringRaw(15, 20)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 15, 20)
        End Set
    End Property

    ''' <summary>
    ''' Byte 35.
    ''' </summary>
    Public Property sIrlResale() As String Implements DalleNex.IMTAVATRRecord.sIrlResale
        Get
            Return Me._recordBuffer2.ReadStringRaw(35, 1)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 35, 1)
        End Set
    End Property

    ''' <summary>
    ''' Byte 36 is the last mapped byte; bytes 37 to 134 are not reached by these properties.
    ''' </summary>
    Public Property sInUse() As String Implements DalleNex.IMTAVATRRecord.sInUse
        Get
            Return Me._recordBuffer2.ReadStringRaw(36, 1)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 36, 1)
        End Set
    End Property

    ''' <summary>
    ''' Returns a record with its own buffer, filled from this one through CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAVATRRecord Implements DalleNex.IMTAVATRRecord.Clone
        Dim r As New VatRateRecord
        r._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return r
    End Function

    Public Function GetRecordSize() As Integer
        Return Me._recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' Table of VatRateRecord rows keyed only by the 16-bit iNum. It follows the same open, key and
''' reindex pattern as the other tables here.
''' </summary>
Friend NotInheritable Class VatRateTable
    Inherits TableBase                                  'inherits from TableBase
#Region "File Specific Variable Declarations"
    Private PrimaryBuff As VatRateRecord
#End Region

#Region "File Creators"
    ''' <summary>
    '''     Default to instantiate a blank file.
    ''' </summary>
    '''
    Public Sub New()                                        'creates the instance with an empty file name
        ' Prepares buffers only; it does not open the table or build a key.
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123212)
        Me.Initialise(String.Empty, DalleNex.btrOpen.Normal)                    'initialise the file
    End Sub

    ''' <summary>
    '''     Instantiate a file class
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    '''
    Public Sub New(ByVal aFileName As String)               'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123212)
        Me.Initialise(aFileName, DalleNex.btrOpen.Normal)                       'initialise the file
        ' Opening happens after Initialise has stored the folder path and mode.
        Me.OpenTable()
        ' The single key is built from the new record's iNum once the table is open.
        Me.WriteCurrentNumber()
    End Sub

    ''' <summary>
    '''     Instantiate a file class
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    ''' <param name="aMode">Mode by which to open the file</param>
    '''
    Public Sub New(ByVal aFileName As String, ByVal aMode As DalleNex.btrOpen)                 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123212)
        ' The caller's mode is kept in _openMode, where ReIndex picks it up for its temporary
        ' table.
        Me.Initialise(aFileName, aMode)          'initialise the file
        Me.OpenTable()
        Me.WriteCurrentNumber()
    End Sub

    ''' <summary>
    '''     Instantiate a file class
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    ''' <param name="ATableName">Table name to use instead of the default</param>
    ''' <param name="aMode">Mode by which to open the file</param>
    '''
    Public Sub New(ByVal aFileName As String, ByVal ATableName As String, ByVal aMode As DalleNex.btrOpen)
        ' An empty ATableName restores the default name, and a Nothing value throws here. The base
        ' class's parameterless constructor still runs implicitly.
        If ATableName.Length > 0 Then
            Me._fileName = ATableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287123212)
        End If
        Me.Initialise(aFileName, aMode)
        Me.OpenTable()
        Me.WriteCurrentNumber()
    End Sub
#End Region

#Region "Base Class Overrides"
    ''' <summary>
    ''' Always returns the default name, whatever table name _fileName holds.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287123212)
        End Get
    End Property

    ''' <summary>
    '''     ReIndex the current file
    ''' </summary>
    '''
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the stored table name starts with the looked-up prefix.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        ' Created before the temporary instance is constructed, because that constructor opens the
        ' table at once.
        Me.CreateFile(ResourceStrings.Lookup(1287123228))
        Dim ATempFile As New VatRateTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287123228), Me._openMode)      'new empty class
        ' The result of CompactInto becomes ReIndex's result.
        Return Me.CompactInto(Me, ATempFile, ResourceStrings.Lookup(1287123228))
    End Function
#End Region

#Region "File Specific Routines"

    ''' <summary>
    '''     Initialise a File
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    ''' <param name="aMode">Mode by which to open the file</param>
    '''
    Private Sub Initialise(ByVal aFileName As String, ByVal aMode As DalleNex.btrOpen)
        ' Reinitialising here drops any record installed through SetCurrentRecord.
        Me._keyPrefix = ResourceStrings.Lookup(1287123690)
        Me.PrimaryBuff = New VatRateRecord                  'instantiate a record class
        ' From now on the base class and PrimaryBuff share one buffer object.
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2     'set the record buffer to the record class buffer
        ' The key buffer is 2 bytes, which is the full length of this table's one key.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 2)
        Me.SetFolderPath(aFileName)                                 'filename inc path
        Me._openMode = aMode
    End Sub

    Friend Overloads Function OpenWithTransaction(ByVal aFolderPath As String, ByVal aTableName As String, ByVal aMode As DalleNex.btrOpen, ByVal aTrxID As DalleNex.TransactionIds) As Boolean
        ' Adds the looked-up suffix only when the path does not already end with it; a Nothing
        ' path throws.
        If Not aFolderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then aFolderPath += ResourceStrings.Lookup(1287122108)

        ' A non-empty aTableName replaces the table name, and an empty one restores the default.
        If aTableName.Length > 0 Then
            Me._fileName = aTableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287123212)
        End If

        Me.Initialise(aFolderPath, aMode)
        ' Assigning to the function name sets the return value, so the key write below runs
        ' whether or not the open succeeded.
        OpenWithTransaction = Me.OpenWithModeAndTransaction(aMode, aTrxID)
        Me.WriteCurrentNumber()
    End Function
#End Region

#Region "Primary Access Routines"
    ''' <summary>
    '''     Write the key for a primary row
    ''' </summary>
    ''' <param name="iNum">TaxCode</param>
    '''
    Public Sub WriteKeyNumber(ByVal iNum As Short)
        ' Selects index 0 with a 2-byte key and writes iNum as a 16-bit value at offset 0.
        Me.SetIndex(0, 2)
        Me.KeyBuffer.WriteInt16(iNum, 0)
    End Sub

    Public Sub PutNumber(ByVal iNum As Short)
        Me.WriteKeyNumber(iNum)
    End Sub

    ''' <summary>
    ''' Builds the key from the current record's iNum. It runs after every open in this class.
    ''' </summary>
    Public Sub WriteCurrentNumber()
        Me.WriteKeyNumber(Me.CurrentRecord().iNum)
    End Sub
#End Region

    Public Function CurrentRecord() As DalleNex.IMTAVATRRecord
        ' Returns the live record, so property changes go straight into RecordBuffer.
        Return Me.PrimaryBuff
    End Function

    Public Sub SetCurrentRecord(ByVal aPrimaryBuff As DalleNex.IMTAVATRRecord)
        ' Both fields change together so the record and the base class keep sharing one buffer; a
        ' Nothing argument throws.
        Me.PrimaryBuff = aPrimaryBuff
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
    End Sub

End Class

''' <summary>
''' 512-byte record whose fields are reached through getter functions and Set methods rather than
''' properties. It implements no interface of its own. The mapped fields run from offset 0 to 391.
''' </summary>
Friend NotInheritable Class ControlSettingsRecord
    Inherits RecordBase

    Public Sub New()
        MyBase.New()
        ' The buffer is named from a looked-up string and sized at 512 bytes.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123707), 512)
    End Sub

    ''' <summary>
    ''' Bytes 0 to 3. ControlSettingsTable keys index 0 on this value.
    ''' </summary>
    Public Function RecordId() As Integer
        Return Me._recordBuffer2.ReadInt32(0)
    End Function
    Public Sub SetRecordId(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 0)
    End Sub

    ''' <summary>
    ''' Bytes 4 to 15. This 12-byte code is the key for index 1 and the first part of index 2.
    ''' </summary>
    Public Function Code() As String
        Return Me._recordBuffer2.ReadStringRaw(4, 12)
    End Function
    Public Sub SetCode(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 4, 12)
    End Sub

    ''' <summary>
    ''' Bytes 16 to 19.
    ''' </summary>
    Public Function Quantity() As Integer
        Return Me._recordBuffer2.ReadInt32(16)
    End Function
    Public Sub SetQuantity(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 16)
    End Sub

    ''' <summary>
    ''' Byte 20. Index 2 of the table appends it after the code.
    ''' </summary>
    Public Function Flag() As String
        Return Me._recordBuffer2.ReadStringRaw(20, 1)
    End Function
    Public Sub SetFlag(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 20, 1)
    End Sub

    ''' <summary>
    ''' Bytes 21 to 23.
    ''' </summary>
    Public Function Currency() As String
        Return Me._recordBuffer2.ReadStringRaw(21, 3)
    End Function
    Public Sub SetCurrency(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 21, 3)
    End Sub

    ''' <summary>
    ''' Bytes 24 to 27.
    ''' </summary>
    Public Function Sequence() As Integer
        Return Me._recordBuffer2.ReadInt32(24)
    End Function
    Public Sub SetSequence(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 24)
    End Sub

    ''' <summary>
    ''' Bytes 28 to 31.
    ''' </summary>
    Public Function Period() As Integer
        Return Me._recordBuffer2.ReadInt32(28)
    End Function
    Public Sub SetPeriod(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 28)
    End Sub

    ''' <summary>
    ''' A Decimal array from offset 32 with bounds 1 and 9. Balance starts 72 bytes later, at 104,
    ''' which is nine slots of 8 bytes each.
    ''' </summary>
    Public Function Amount(ByVal aIndex As Integer) As Decimal
        Return Me._recordBuffer2.ReadDecimalField(32, aIndex, ResourceStrings.Lookup(1287122163), 1, 9)
    End Function
    Public Sub SetAmount(ByVal aIndex As Integer, ByVal Value As Decimal)
        Me._recordBuffer2.WriteDecimalField(Value, 32, aIndex, ResourceStrings.Lookup(1287122163), 1, 9)
    End Sub

    ''' <summary>
    ''' Bytes 104 to 175, with the same bounds of 1 to 9.
    ''' </summary>
    Public Function Balance(ByVal aIndex As Integer) As Decimal
        Return Me._recordBuffer2.ReadDecimalField(104, aIndex, ResourceStrings.Lookup(1287122163), 1, 9)
    End Function
    Public Sub SetBalance(ByVal aIndex As Integer, ByVal Value As Decimal)
        Me._recordBuffer2.WriteDecimalField(Value, 104, aIndex, ResourceStrings.Lookup(1287122163), 1, 9)
    End Sub

    ''' <summary>
    ''' Bytes 176 to 247; Memo follows directly at 248.
    ''' </summary>
    Public Function Total(ByVal aIndex As Integer) As Decimal
        Return Me._recordBuffer2.ReadDecimalField(176, aIndex, ResourceStrings.Lookup(1287122163), 1, 9)
    End Function
    Public Sub SetTotal(ByVal aIndex As Integer, ByVal Value As Decimal)
        Me._recordBuffer2.WriteDecimalField(Value, 176, aIndex, ResourceStrings.Lookup(1287122163), 1, 9)
    End Sub

    ''' <summary>
    ''' 52 bytes, from 248 to 299.
    ''' </summary>
    Public Function Memo() As String
        Return Me._recordBuffer2.ReadStringRaw(248, 52)
    End Function
    Public Sub SetMemo(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 248, 52)
    End Sub

    ''' <summary>
    ''' Bytes 300 to 303.
    ''' </summary>
    Public Function Level() As Integer
        Return Me._recordBuffer2.ReadInt32(300)
    End Function
    Public Sub SetLevel(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 300)
    End Sub

    ''' <summary>
    ''' Bytes 304 to 307.
    ''' </summary>
    Public Function Rank() As Integer
        Return Me._recordBuffer2.ReadInt32(304)
    End Function
    Public Sub SetRank(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 304)
    End Sub

    ''' <summary>
    ''' A field at offset 308. The one-argument SetIndex below writes this field and is unrelated to
    ''' the two-argument TableBase.SetIndex that the tables use for keys.
    ''' </summary>
    Public Function Index() As Integer
        Return Me._recordBuffer2.ReadInt32(308)
    End Function
    Public Sub SetIndex(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 308)
    End Sub

    ''' <summary>
    ''' The first of four one-byte flags, which occupy bytes 312 to 315.
    ''' </summary>
    Public Function FlagA() As String
        Return Me._recordBuffer2.ReadStringRaw(312, 1)
    End Function
    Public Sub SetFlagA(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 312, 1)
    End Sub

    Public Function FlagB() As String
        Return Me._recordBuffer2.ReadStringRaw(313, 1)
    End Function
    Public Sub SetFlagB(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 313, 1)
    End Sub

    Public Function FlagC() As String
        Return Me._recordBuffer2.ReadStringRaw(314, 1)
    End Function
    Public Sub SetFlagC(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 314, 1)
    End Sub

    Public Function FlagD() As String
        Return Me._recordBuffer2.ReadStringRaw(315, 1)
    End Function
    Public Sub SetFlagD(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 315, 1)
    End Sub

    ''' <summary>
    ''' Bytes 316 to 319.
    ''' </summary>
    Public Function Counter() As Integer
        Return Me._recordBuffer2.ReadInt32(316)
    End Function
    Public Sub SetCounter(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 316)
    End Sub

    ''' <summary>
    ''' A single Decimal at offset 320. Reference starts at 328, which leaves it 8 bytes, the same
    ''' width as each array slot.
    ''' </summary>
    Public Function Rate() As Decimal
        Return Me._recordBuffer2.ReadDecimal(320)
    End Function
    Public Sub SetRate(ByVal Value As Decimal)
        Me._recordBuffer2.WriteDecimal(Value, 320)
    End Sub

    ''' <summary>
    ''' Bytes 328 to 330.
    ''' </summary>
    Public Function Reference() As String
        Return Me._recordBuffer2.ReadStringRaw(328, 3)
    End Function
    Public Sub SetReference(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 328, 3)
    End Sub

    ''' <summary>
    ''' Byte 331.
    ''' </summary>
    Public Function Tag() As String
        Return Me._recordBuffer2.ReadStringRaw(331, 1)
    End Function
    Public Sub SetTag(ByVal Value As String)
        Me._recordBuffer2.WriteStringRaw(Value, 331, 1)
    End Sub

    ''' <summary>
    ''' The first of two 16-bit values, at 332 and 334.
    ''' </summary>
    Public Function ShortA() As Short
        Return Me._recordBuffer2.ReadInt16(332)
    End Function
    Public Sub SetShortA(ByVal Value As Short)
        Me._recordBuffer2.WriteInt16(Value, 332)
    End Sub

    Public Function ShortB() As Short
        Return Me._recordBuffer2.ReadInt16(334)
    End Function
    Public Sub SetShortB(ByVal Value As Short)
        Me._recordBuffer2.WriteInt16(Value, 334)
    End Sub

    ''' <summary>
    ''' Bytes 336 to 339.
    ''' </summary>
    Public Function Sum() As Integer
        Return Me._recordBuffer2.ReadInt32(336)
    End Function
    Public Sub SetSum(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 336)
    End Sub

    ''' <summary>
    ''' Bytes 340 to 343.
    ''' </summary>
    Public Function Ordinal() As Integer
        Return Me._recordBuffer2.ReadInt32(340)
    End Function
    Public Sub SetOrdinal(ByVal Value As Integer)
        Me._recordBuffer2.WriteInt32(Value, 340)
    End Sub

    ''' <summary>
    ''' A two-slot Decimal array with bounds 1 and 2, in bytes 344 to 359.
    ''' </summary>
    Public Function Allocation(ByVal aIndex As Integer) As Decimal
        Return Me._recordBuffer2.ReadDecimalField(344, aIndex, ResourceStrings.Lookup(1287122163), 1, 2)
    End Function
    Public Sub SetAllocation(ByVal aIndex As Integer, ByVal Value As Decimal)
        Me._recordBuffer2.WriteDecimalField(Value, 344, aIndex, ResourceStrings.Lookup(1287122163), 1, 2)
    End Sub

    ''' <summary>
    ''' Bytes 360 to 375, with the same bounds.
    ''' </summary>
    Public Function Adjustment(ByVal aIndex As Integer) As Decimal
        Return Me._recordBuffer2.ReadDecimalField(360, aIndex, ResourceStrings.Lookup(1287122163), 1, 2)
    End Function
    Public Sub SetAdjustment(ByVal aIndex As Integer, ByVal Value As Decimal)
        Me._recordBuffer2.WriteDecimalField(Value, 360, aIndex, ResourceStrings.Lookup(1287122163), 1, 2)
    End Sub

    ''' <summary>
    ''' Bytes 376 to 391 are the last mapped bytes; bytes 392 to 511 are not reached by any accessor
    ''' in this class.
    ''' </summary>
    Public Function Variance(ByVal aIndex As Integer) As Decimal
        Return Me._recordBuffer2.ReadDecimalField(376, aIndex, ResourceStrings.Lookup(1287122163), 1, 2)
    End Function
    Public Sub SetVariance(ByVal aIndex As Integer, ByVal Value As Decimal)
        Me._recordBuffer2.WriteDecimalField(Value, 376, aIndex, ResourceStrings.Lookup(1287122163), 1, 2)
    End Sub

    ''' <summary>
    ''' Works like Clone in the other records but returns the concrete class. The new record owns a
    ''' separate buffer filled from this one.
    ''' </summary>
    Public Function Copy() As ControlSettingsRecord
        Dim r As New ControlSettingsRecord
        r._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return r
    End Function

    Public Function GetRecordSize() As Integer
        Return Me._recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' 269-byte audit entry with an id, a Double timestamp, a user code, a program code, 200 bytes of
''' event text and a one-byte type. These fields occupy bytes 0 to 218.
''' </summary>
Friend NotInheritable Class AuditTrailRecord
    Inherits RecordBase           'Register the class
    Implements DalleNex.IMTAVAUDRecord

    Public Sub New()       'Register the constructor
        MyBase.New()
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123587), 269)
    End Sub

    ''' <summary>
    ''' Bytes 0 to 3. This value is index 0 of AuditTrailTable and the tail of its indexes 1 and 2.
    ''' </summary>
    Public Property Id() As Integer Implements DalleNex.IMTAVAUDRecord.Id
        Get
            Return Me._recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            Me._recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property

    ''' <summary>
    ''' An 8-byte Double in bytes 4 to 11. It is also the entire key of index 3.
    ''' </summary>
    Public Property dtDateTime() As Double Implements DalleNex.IMTAVAUDRecord.dtDateTime
        Get
            Return Me._recordBuffer2.ReadDouble(4)
        End Get
        Set(ByVal Value As Double)
            Me._recordBuffer2.WriteDouble(Value, 4)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 12 to 14. This code forms bytes 1 to 3 of the table's index-1 key.
    ''' </summary>
    Public Property sUserCode() As String Implements DalleNex.IMTAVAUDRecord.sUserCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(12, 3)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 12, 3)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 15 to 17. This code forms bytes 1 to 3 of the table's index-2 key.
    ''' </summary>
    Public Property sProgram() As String Implements DalleNex.IMTAVAUDRecord.sProgram
        Get
            Return Me._recordBuffer2.ReadStringRaw(15, 3)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 15, 3)
        End Set
    End Property

    ''' <summary>
    ''' 200 bytes, from 18 to 217.
    ''' </summary>
    Public Property sEvent() As String Implements DalleNex.IMTAVAUDRecord.sEvent
        Get
            Return Me._recordBuffer2.ReadStringRaw(18, 200)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 18, 200)
        End Set
    End Property

    ''' <summary>
    ''' Byte 218 leads the index-1 and index-2 keys. Bytes 219 to 268 are not mapped.
    ''' </summary>
    Public Property sType() As String Implements DalleNex.IMTAVAUDRecord.sType
        Get
            Return Me._recordBuffer2.ReadStringRaw(218, 1)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 218, 1)
        End Set
    End Property

    ''' <summary>
    ''' Returns an entry with its own buffer, filled from this one through CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAVAUDRecord Implements DalleNex.IMTAVAUDRecord.Clone
        Dim r As New AuditTrailRecord
        r._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return r
    End Function

    Public Function GetRecordSize() As Integer
        Return Me._recordBuffer2.ComputeChecksum()
    End Function
End Class

''' <summary>
''' Table over ControlSettingsRecord rows with three keys: RecordId, the 12-byte Code, and Code
''' followed by Flag. Unlike the other tables, its CurrentRecord and SetCurrentRecord use the
''' concrete record class.
''' </summary>
Friend NotInheritable Class ControlSettingsTable
    Inherits TableBase
#Region "File Specific Variable Declarations"
    Private PrimaryBuff As ControlSettingsRecord
#End Region

#Region "File Creators"
    ''' <summary>
    ''' Prepares buffers only; it does not open the table or build a key.
    ''' </summary>
    Public Sub New() 'creates the instance with an empty file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123657)
        Me.Initialise(String.Empty, DalleNex.btrOpen.Normal) 'initialise the file
    End Sub
    Public Sub New(ByVal AFileName As String) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123657)
        Me.Initialise(AFileName, DalleNex.btrOpen.Normal) 'initialise the file
        ' Opens after Initialise, then builds the id key from the fresh record.
        Me.OpenTable()
        Me.WriteCurrentId()
    End Sub
    Public Sub New(ByVal AFileName As String, ByVal aMode As DalleNex.btrOpen) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123657)
        Me.Initialise(AFileName, aMode) 'initialise the file
        ' The caller's mode is stored by Initialise and reused by ReIndex.
        Me.OpenTable()
        Me.WriteCurrentId()
    End Sub
    Public Sub New(ByVal AFileName As String, ByVal ATableName As String, ByVal aMode As DalleNex.btrOpen)
        ' An empty ATableName restores the default name, and a Nothing value throws. The base
        ' class's parameterless constructor runs implicitly.
        If ATableName.Length > 0 Then
            Me._fileName = ATableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287123657)
        End If
        Me.Initialise(AFileName, aMode)
        Me.OpenTable()
        Me.WriteCurrentId()
    End Sub
#End Region

#Region "Base Class Overrides"
    ''' <summary>
    ''' Returns the default name, even if _fileName was given another.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287123657)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        ' Zap applies only when the stored table name starts with the looked-up prefix.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        ' The file is created first because the constructor on the next step opens it straight
        ' away.
        Me.CreateFile(ResourceStrings.Lookup(1287123622))
        ' The temporary table shares this one's folder and open mode and is then compacted into
        ' through CompactInto.
        Dim ATempFile As New ControlSettingsTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287123622), Me._openMode)
        Return Me.CompactInto(Me, ATempFile, ResourceStrings.Lookup(1287123622))
    End Function
#End Region

#Region "File Specific Routines"
    Private Sub Initialise(ByVal aFilename As String, ByVal aMode As DalleNex.btrOpen)
        'Initialise local variables
        Me._keyPrefix = ResourceStrings.Lookup(1287123637)
        ' A new record replaces any record set through SetCurrentRecord.
        Me.PrimaryBuff = New ControlSettingsRecord
        ' The base class and the record now share one buffer.
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
        ' The key buffer starts at 4 bytes to fit the id key; the 12-byte and 13-byte keys are
        ' sized through SetIndex.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        Me.SetFolderPath(aFilename)
        Me._openMode = aMode
    End Sub
    Friend Overloads Function OpenWithTransaction(ByVal aFolderPath As String, ByVal aTableName As String, ByVal aMode As DalleNex.btrOpen, ByVal aTrxID As DalleNex.TransactionIds) As Boolean
        ' Adds the looked-up suffix when it is missing; a Nothing path throws here.
        If Not aFolderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then aFolderPath += ResourceStrings.Lookup(1287122108)

        If aTableName.Length > 0 Then
            Me._fileName = aTableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287123657)
        End If
        Me.Initialise(aFolderPath, aMode)
        ' The open result becomes the return value, and the id key is written whatever that result
        ' is.
        OpenWithTransaction = Me.OpenWithModeAndTransaction(aMode, aTrxID)
        Me.WriteCurrentId()
    End Function
#End Region

#Region "Primary Routines"
    ''' <summary>
    ''' Index 0: the 4-byte id at offset 0.
    ''' </summary>
    Public Sub WriteKeyId(ByVal aId As Integer)
        Me.SetIndex(0, 4)
        Me.KeyBuffer.WriteInt32(aId, 0)
    End Sub
    Public Sub PutId(ByVal aId As Integer)
        Me.WriteKeyId(aId)
    End Sub
    ''' <summary>
    ''' Reads the id through the RecordId function, since this record exposes functions rather than
    ''' properties.
    ''' </summary>
    Public Sub WriteCurrentId()
        Me.WriteKeyId(Me.CurrentRecord().RecordId())
    End Sub
    ''' <summary>
    ''' Index 1: 12 bytes of code from offset 0.
    ''' </summary>
    Public Sub WriteKeyCode(ByVal aCode As String)
        Me.SetIndex(1, 12)
        Me.KeyBuffer.WriteStringRaw(aCode, 0, 12)
    End Sub
    Public Sub PutCode(ByVal aCode As String)
        Me.WriteKeyCode(aCode)
    End Sub
    Public Sub PutCurrentCode()
        Me.WriteKeyCode(Me.CurrentRecord().Code())
    End Sub
    ''' <summary>
    ''' Index 2 is 13 bytes: the code in bytes 0 to 11 and the flag in byte 12.
    ''' </summary>
    Public Sub WriteKeyCodeFlag(ByVal aCode As String, ByVal aFlag As String)
        Me.SetIndex(2, 13)
        Me.KeyBuffer.WriteStringRaw(aCode, 0, 12)
        Me.KeyBuffer.WriteStringRaw(aFlag, 12, 1)
    End Sub
    Public Sub PutCodeFlag(ByVal aCode As String, ByVal aFlag As String)
        Me.WriteKeyCodeFlag(aCode, aFlag)
    End Sub
    ''' <summary>
    ''' Builds index 2 from the current record's Code and Flag.
    ''' </summary>
    Public Sub PutCurrentCodeFlag()
        Me.WriteKeyCodeFlag(Me.CurrentRecord().Code(), Me.CurrentRecord().Flag())
    End Sub
#End Region

    ''' <summary>
    ''' Returns the live record; setter calls on it change RecordBuffer directly.
    ''' </summary>
    Public Function CurrentRecord() As ControlSettingsRecord
        Return Me.PrimaryBuff
    End Function
    Public Sub SetCurrentRecord(ByVal aPrimaryBuff As ControlSettingsRecord)
        ' Both fields are switched together; a Nothing argument throws when its buffer is read.
        Me.PrimaryBuff = aPrimaryBuff
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
    End Sub
End Class

''' <summary>
''' Table over AuditTrailRecord rows with four keys. Index 0 is the 4-byte id. Indexes 1 and 2 are
''' 8-byte keys of type, a 3-byte code and the id. Index 3 is the 8-byte timestamp.
''' </summary>
Friend NotInheritable Class AuditTrailTable
    Inherits TableBase                                  'inherits from TableBase
#Region "File Specific Variable Declarations"
    Private PrimaryBuff As AuditTrailRecord
#End Region

#Region "File Creators"
    ''' <summary>
    '''     Default to instantiate a blank file.
    ''' </summary>
    '''
    Public Sub New()                                        'creates the instance with an empty file name
        ' Prepares buffers only; it does not open the table or build a key.
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123600)
        Me.Initialise(String.Empty, DalleNex.btrOpen.Normal)                    'initialise the file
    End Sub

    ''' <summary>
    '''     Instantiate a file class
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    '''
    Public Sub New(ByVal aFileName As String)               'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123600)
        Me.Initialise(aFileName, DalleNex.btrOpen.Normal)                       'initialise the file
        ' The open uses the folder path and mode just stored by Initialise.
        Me.OpenTable()
        ' The id key is built from the fresh record after the open.
        Me.WriteCurrentId()
    End Sub

    ''' <summary>
    '''     Instantiate a file class
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    ''' <param name="aMode">Mode by which to open the file</param>
    '''
    Public Sub New(ByVal aFileName As String, ByVal aMode As DalleNex.btrOpen)                 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287123600)
        Me.Initialise(aFileName, aMode)          'initialise the file
        Me.OpenTable()
        Me.WriteCurrentId()
    End Sub

    ''' <summary>
    '''     Instantiate a file class
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    ''' <param name="ATableName">Table name to use instead of the default</param>
    ''' <param name="aMode">Mode by which to open the file</param>
    '''
    Public Sub New(ByVal aFileName As String, ByVal ATableName As String, ByVal aMode As DalleNex.btrOpen)
        ' An empty ATableName restores the default name, and a Nothing value throws on Length.
        If ATableName.Length > 0 Then
            Me._fileName = ATableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287123600)
        End If
        Me.Initialise(aFileName, aMode)
        Me.OpenTable()
        Me.WriteCurrentId()
    End Sub
#End Region

#Region "Base Class Overrides"
    ''' <summary>
    ''' Returns the default name regardless of _fileName.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287123600)
        End Get
    End Property

    ''' <summary>
    '''     ReIndex the current file
    ''' </summary>
    '''
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the stored table name starts with the looked-up prefix.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        ' Created before the temporary instance, whose constructor opens it at once.
        Me.CreateFile(ResourceStrings.Lookup(1287123552))
        Dim ATempFile As New AuditTrailTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287123552), Me._openMode)      'new empty class
        ' CompactInto's result is returned as the outcome of the reindex.
        Return Me.CompactInto(Me, ATempFile, ResourceStrings.Lookup(1287123552))
    End Function
#End Region

#Region "File Specific Routines"

    ''' <summary>
    '''     Initialise a File
    ''' </summary>
    ''' <param name="aFileName">Name of the file</param>
    ''' <param name="aMode">Mode by which to open the file</param>
    '''
    Private Sub Initialise(ByVal aFileName As String, ByVal aMode As DalleNex.btrOpen)
        ' Reinitialising drops any record set through SetCurrentRecord.
        Me._keyPrefix = ResourceStrings.Lookup(1287123582)
        Me.PrimaryBuff = New AuditTrailRecord                  'instantiate a record class
        ' Shares one buffer between the base class and the current record.
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2     'set the record buffer to the record class buffer
        ' The key buffer starts at 4 bytes, the length of index 0. The 8-byte keys get their
        ' length through SetIndex.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        Me.SetFolderPath(aFileName)                                 'filename inc path
        Me._openMode = aMode
    End Sub

    Friend Overloads Function OpenWithTransaction(ByVal aFolderPath As String, ByVal aTableName As String, ByVal aMode As DalleNex.btrOpen, ByVal aTrxID As DalleNex.TransactionIds) As Boolean
        ' Adds the looked-up suffix only when the path lacks it.
        If Not aFolderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then aFolderPath += ResourceStrings.Lookup(1287122108)

        ' A non-empty aTableName replaces the table name, and an empty one restores the default.
        If aTableName.Length > 0 Then
            Me._fileName = aTableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287123600)
        End If

        Me.Initialise(aFolderPath, aMode)
        ' The open's result is returned, and the id key below is written whether it succeeded or
        ' not.
        OpenWithTransaction = Me.OpenWithModeAndTransaction(aMode, aTrxID)
        Me.WriteCurrentId()
    End Function
#End Region

#Region "Primary Access Routines"
    ''' <summary>
    '''     Write the key for a primary row
    ''' </summary>
    ''' <param name="aId">Last Updated Index</param>
    '''
    Public Sub WriteKeyId(ByVal aId As Integer)
        ' Index 0: the 4-byte id at offset 0.
        Me.SetIndex(0, 4)
        Me.KeyBuffer.WriteInt32(aId, 0)
    End Sub

    Public Sub PutId(ByVal aId As Integer)
        Me.WriteKeyId(aId)
    End Sub

    Public Sub WriteCurrentId()
        ' Builds the index-0 key from the current record. It runs after every open in this class.
        Me.WriteKeyId(Me.CurrentRecord().Id)
    End Sub

    ''' <summary>
    '''     Write the key on type, user and index
    ''' </summary>
    ''' <param name="aType">Audit type</param>
    ''' <param name="aUserCode">User code</param>
    ''' <param name="aId">Last Updated Index</param>
    '''
    Public Sub WriteKeyTypeUserCodeId(ByVal aType As String, ByVal aUserCode As String, ByVal aId As Integer)
        ' Index 1 packs 1 + 3 + 4 = 8 bytes: the type at 0, the user code in bytes 1 to 3 and the
        ' id in bytes 4 to 7.
        Me.SetIndex(1, 8)
        Me.KeyBuffer.WriteStringRaw(aType, 0, 1)
        Me.KeyBuffer.WriteStringRaw(aUserCode, 1, 3)
        Me.KeyBuffer.WriteInt32(aId, 4)
    End Sub

    Public Sub PutTypeUserCodeId(ByVal aType As String, ByVal aUserCode As String, ByVal aId As Integer)
        Me.WriteKeyTypeUserCodeId(aType, aUserCode, aId)
    End Sub

    ''' <summary>
    ''' Builds index 1 from all three parts of the current record: type, user code and id.
    ''' </summary>
    Public Sub PutCurrentTypeUserCode()
        Me.WriteKeyTypeUserCodeId(Me.CurrentRecord().sType, Me.CurrentRecord().sUserCode, Me.CurrentRecord().Id)
    End Sub

    ''' <summary>
    '''     Write the key on type, program and index
    ''' </summary>
    ''' <param name="aType">Audit type</param>
    ''' <param name="aProgram">Program code</param>
    ''' <param name="aId">Last Updated Index</param>
    '''
    Public Sub WriteKeyTypeProgramId(ByVal aType As String, ByVal aProgram As String, ByVal aId As Integer)
        ' Index 2 uses the same 8-byte layout, with the program code in bytes 1 to 3 instead of
        ' the user code.
        Me.SetIndex(2, 8)
        Me.KeyBuffer.WriteStringRaw(aType, 0, 1)
        Me.KeyBuffer.WriteStringRaw(aProgram, 1, 3)
        Me.KeyBuffer.WriteInt32(aId, 4)
    End Sub

    Public Sub PutTypeProgramId(ByVal aType As String, ByVal aProgram As String, ByVal aId As Integer)
        Me.WriteKeyTypeProgramId(aType, aProgram, aId)
    End Sub

    ''' <summary>
    ''' Builds index 2 from the current record's type, program and id.
    ''' </summary>
    Public Sub WriteCurrentTypeProgramId()
        Me.WriteKeyTypeProgramId(Me.CurrentRecord().sType, Me.CurrentRecord().sProgram, Me.CurrentRecord().Id)
    End Sub

    ''' <summary>
    ''' Index 3: the 8-byte Double timestamp at offset 0.
    ''' </summary>
    Public Sub WriteKeyDateTime(ByVal aDateTime As Double)
        Me.SetIndex(3, 8)
        Me.KeyBuffer.WriteDouble(aDateTime, 0)
    End Sub

    Public Sub PutDateTime(ByVal aDateTime As Double)
        Me.WriteKeyDateTime(aDateTime)
    End Sub

    Public Sub WriteCurrentDateTime()
        Me.WriteKeyDateTime(Me.CurrentRecord().dtDateTime)
    End Sub
#End Region

    Public Function CurrentRecord() As DalleNex.IMTAVAUDRecord
        ' Returns the live record, which shares RecordBuffer.
        Return Me.PrimaryBuff
    End Function

    Public Sub SetCurrentRecord(ByVal aPrimaryBuff As DalleNex.IMTAVAUDRecord)
        ' Both fields are switched together so the base class keeps reading and writing the
        ' current record's bytes.
        Me.PrimaryBuff = aPrimaryBuff
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
    End Sub

End Class

''' <summary>
''' 264-byte record whose mapped fields fill the buffer exactly. sKey is 0 to 4, VersionCode 5 to 9,
''' two 16-bit numbers sit at 10 and 12, sProd is 14 to 16, and sUnused is 17 to 263, so 17 + 247 =
''' 264.
''' </summary>
Friend NotInheritable Class VersionRecord
    Inherits RecordBase
    Implements DalleNex.IMTAVERRecord

    Public Sub New()
        MyBase.New()
        ' The buffer is named from a looked-up string and sized at 264 bytes.
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287123535), 264)
    End Sub

    Public Property sKey() As String Implements DalleNex.IMTAVERRecord.sKey
        Get
            Return Me._recordBuffer2.ReadStringRaw(0, 5)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 0, 5)
        End Set
    End Property

    Public Property VersionCode() As String Implements DalleNex.IMTAVERRecord.VersionCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(5, 5)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 5, 5)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 10 and 11.
    ''' </summary>
    Public Property iMajorVer() As Short Implements DalleNex.IMTAVERRecord.iMajorVer
        Get
            Return Me._recordBuffer2.ReadInt16(10)
        End Get
        Set(ByVal Value As Short)
            Me._recordBuffer2.WriteInt16(Value, 10)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 12 and 13.
    ''' </summary>
    Public Property iMinorVer() As Short Implements DalleNex.IMTAVERRecord.iMinorVer
        Get
            Return Me._recordBuffer2.ReadInt16(12)
        End Get
        Set(ByVal Value As Short)
            Me._recordBuffer2.WriteInt16(Value, 12)
        End Set
    End Property


    Public Property sProd() As String Implements DalleNex.IMTAVERRecord.sProd
        Get
            Return Me._recordBuffer2.ReadStringRaw(14, 3)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 14, 3)
        End Set
    End Property

    ''' <summary>
    ''' 247 bytes from offset 17, which run to the end of the buffer.
    ''' </summary>
    Public Property sUnused() As String Implements DalleNex.IMTAVERRecord.sUnused
        Get
            Return Me._recordBuffer2.ReadStringRaw(17, 247)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 17, 247)
        End Set
    End Property

    ''' <summary>
    ''' Returns a record with its own buffer, filled from this one through CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAVERRecord Implements DalleNex.IMTAVERRecord.Clone
        Dim r As New VersionRecord
        r._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return r
    End Function

    Public Function GetRecordSize() As Integer
        Return Me._recordBuffer2.ComputeChecksum()
    End Function
End Class


''' <summary>
''' Table over AssetJournalRecord rows with two 4-byte integer keys: index 0 on lUniqueID and index
''' 1 on lAssetID.
''' </summary>
Friend NotInheritable Class FixedAssetTable
    Inherits TableBase


#Region "File Specific Variable Declarations"
    Private PrimaryBuff As AssetJournalRecord
#End Region

#Region "File Creators"
    ''' <summary>
    ''' Prepares buffers only; it does not open the table or build a key.
    ''' </summary>
    Public Sub New() 'creates the instance with an empty file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287121789)
        Me.Initialise(String.Empty, DalleNex.btrOpen.Normal) 'initialise the file
    End Sub
    Public Sub New(ByVal AFileName As String) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287121789)
        Me.Initialise(AFileName, DalleNex.btrOpen.Normal) 'initialise the file
        ' Opens after Initialise, then builds the index-0 key from the fresh record's lUniqueID.
        Me.OpenTable()
        Me.WriteCurrentUniqueId()
    End Sub
    Public Sub New(ByVal AFileName As String, ByVal aMode As DalleNex.btrOpen) 'creates the instance with specified file name
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287121789)
        Me.Initialise(AFileName, aMode) 'initialise the file
        Me.OpenTable()
        Me.WriteCurrentUniqueId()
    End Sub
    Public Sub New(ByVal AFileName As String, ByVal ATableName As String, ByVal aMode As DalleNex.btrOpen)
        ' An empty ATableName restores the default name, and a Nothing value throws. The base
        ' class's parameterless constructor runs implicitly.
        If ATableName.Length > 0 Then
            Me._fileName = ATableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287121789)
        End If
        Me.Initialise(AFileName, aMode)
        Me.OpenTable()
        Me.WriteCurrentUniqueId()
    End Sub

#End Region

#Region "Base Class Overrides"
    ''' <summary>
    ''' Returns the default name whatever _fileName holds.
    ''' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287121789)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        ' Zap applies only when the stored table name starts with the looked-up prefix.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Me.Zap()
        End If
        ' Created ahead of the temporary instance, whose constructor opens it at once.
        Me.CreateFile(ResourceStrings.Lookup(1287121741))
        ' The temporary table reuses this folder and open mode before CompactInto copies into it.
        Dim ATempFile As New FixedAssetTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287121741), Me._openMode)
        Return Me.CompactInto(Me, ATempFile, ResourceStrings.Lookup(1287121741))
    End Function
#End Region

#Region "File Specific Routines"

    Private Sub Initialise(ByVal aFilename As String, ByVal aMode As DalleNex.btrOpen)
        'Initialise local variables
        Me._keyPrefix = ResourceStrings.Lookup(1287121755)
        ' A fresh record replaces any record set through SetCurrentRecord.
        Me.PrimaryBuff = New AssetJournalRecord
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
        ' Both keys are 4 bytes long, so the starting length already fits either index.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        Me.SetFolderPath(aFilename)
        Me._openMode = aMode
    End Sub
    Friend Overloads Function OpenWithTransaction(ByVal aFolderPath As String, ByVal aTableName As String, ByVal aMode As DalleNex.btrOpen, ByVal aTrxID As DalleNex.TransactionIds) As Boolean
        ' Adds the looked-up suffix when it is missing; a Nothing path throws.
        If Not aFolderPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then aFolderPath += ResourceStrings.Lookup(1287122108)

        If aTableName.Length > 0 Then
            Me._fileName = aTableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287121789)
        End If
        Me.Initialise(aFolderPath, aMode)
        ' The open result becomes the return value, and the key write below runs either way.
        OpenWithTransaction = Me.OpenWithModeAndTransaction(aMode, aTrxID)
        Me.WriteCurrentUniqueId()
    End Function
#End Region

#Region "Primary Routines"
    ''' <summary>
    ''' Index 0: lUniqueID in bytes 0 to 3.
    ''' </summary>
    Public Sub WriteKeyUniqueId(ByVal lUniqueID As Integer)
        Me.SetIndex(0, 4)
        Me.KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub
    Public Sub PutUniqueId(ByVal lUniqueID As Integer)
        Me.WriteKeyUniqueId(lUniqueID)
    End Sub
    Public Sub WriteCurrentUniqueId()
        Me.WriteKeyUniqueId(Me.CurrentRecord().lUniqueID)
    End Sub
    ''' <summary>
    ''' Index 1: lAssetID in the same 4 bytes, under a different index number.
    ''' </summary>
    Public Sub WriteKeyAssetId(ByVal lAssetID As Integer)
        Me.SetIndex(1, 4)
        Me.KeyBuffer.WriteInt32(lAssetID, 0)
    End Sub
    Public Sub PutAssetId(ByVal lAssetID As Integer)
        Me.WriteKeyAssetId(lAssetID)
    End Sub
    ''' <summary>
    ''' Builds the index-1 key from the current record's lAssetID.
    ''' </summary>
    Public Sub WriteCurrentAssetId()
        Me.WriteKeyAssetId(Me.CurrentRecord().lAssetID)
    End Sub
#End Region

    Public Function CurrentRecord() As DalleNex.IMTAFARTRecord
        ' Returns the live record, which shares RecordBuffer.
        Return Me.PrimaryBuff
    End Function
    Public Sub SetCurrentRecord(ByVal aPrimaryBuff As DalleNex.IMTAFARTRecord)
        ' PrimaryBuff and RecordBuffer are switched together; a Nothing argument throws on the
        ' next step.
        Me.PrimaryBuff = aPrimaryBuff
        Me.RecordBuffer = Me.PrimaryBuff._recordBuffer2
    End Sub
End Class

''' <summary>
''' 48-byte record of a currency rate change. It holds a 3-byte code, a source byte, four rate
''' Doubles in old-and-new pairs, a change-time Double and a 3-byte ChangedBy, reaching byte 46.
''' </summary>
Friend NotInheritable Class CurrencyRateAuditRecord
    Inherits RecordBase           'Register the class
    Implements DalleNex.IMTAFCAUDRecord

    Public Sub New()       'Register the constructor
        MyBase.New()
        Me._recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121704), 48)
    End Sub

    ''' <summary>
    ''' Bytes 0 to 2.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAFCAUDRecord.sCode
        Get
            Return Me._recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 0, 3)
        End Set
    End Property

    ''' <summary>
    ''' Byte 3, which puts the first Double at offset 4.
    ''' </summary>
    Public Property sSource() As String Implements DalleNex.IMTAFCAUDRecord.sSource
        Get
            Return Me._recordBuffer2.ReadStringRaw(3, 1)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 3, 1)
        End Set
    End Property

    ''' <summary>
    ''' The first of four 8-byte Doubles that run back to back from 4 to 35: old base, new base, old
    ''' euro, new euro.
    ''' </summary>
    Public Property dblOldBaseRate() As Double Implements DalleNex.IMTAFCAUDRecord.dblOldBaseRate
        Get
            Return Me._recordBuffer2.ReadDouble(4)
        End Get
        Set(ByVal Value As Double)
            Me._recordBuffer2.WriteDouble(Value, 4)
        End Set
    End Property

    Public Property dblNewBaseRate() As Double Implements DalleNex.IMTAFCAUDRecord.dblNewBaseRate
        Get
            Return Me._recordBuffer2.ReadDouble(12)
        End Get
        Set(ByVal Value As Double)
            Me._recordBuffer2.WriteDouble(Value, 12)
        End Set
    End Property

    Public Property dblOldEuroRate() As Double Implements DalleNex.IMTAFCAUDRecord.dblOldEuroRate
        Get
            Return Me._recordBuffer2.ReadDouble(20)
        End Get
        Set(ByVal Value As Double)
            Me._recordBuffer2.WriteDouble(Value, 20)
        End Set
    End Property

    Public Property dblNewEuroRate() As Double Implements DalleNex.IMTAFCAUDRecord.dblNewEuroRate
        Get
            Return Me._recordBuffer2.ReadDouble(28)
        End Get
        Set(ByVal Value As Double)
            Me._recordBuffer2.WriteDouble(Value, 28)
        End Set
    End Property

    ''' <summary>
    ''' An 8-byte Double in bytes 36 to 43.
    ''' </summary>
    Public Property dtDateTimeChanged() As Double Implements DalleNex.IMTAFCAUDRecord.dtDateTimeChanged
        Get
            Return Me._recordBuffer2.ReadDouble(36)
        End Get
        Set(ByVal Value As Double)
            Me._recordBuffer2.WriteDouble(Value, 36)
        End Set
    End Property

    ''' <summary>
    ''' Bytes 44 to 46; byte 47 is not mapped.
    ''' </summary>
    Public Property ChangedBy() As String Implements DalleNex.IMTAFCAUDRecord.ChangedBy
        Get
            Return Me._recordBuffer2.ReadStringRaw(44, 3)
        End Get
        Set(ByVal Value As String)
            Me._recordBuffer2.WriteStringRaw(Value, 44, 3)
        End Set
    End Property

    ''' <summary>
    ''' Returns a record with its own buffer, filled from this one through CopyFrom.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAFCAUDRecord Implements DalleNex.IMTAFCAUDRecord.Clone
        Dim r As New CurrencyRateAuditRecord
        r._recordBuffer2.CopyFrom(Me._recordBuffer2)
        Return r
    End Function

    Public Function GetRecordSize() As Integer
        Return Me._recordBuffer2.ComputeChecksum()
    End Function
End Class
#End Region
