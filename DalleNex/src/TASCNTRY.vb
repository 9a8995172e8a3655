' Maps the countries table. CountryRecord reads and writes the fields of one 300-byte buffer at
' fixed offsets, and CountryFile binds that buffer to the table and builds search keys for indexes
' 0 to 4 in a separate key buffer. CountryFile creates its record in Init before the table is
' opened. Every opening path except the default constructor then seeds the index 0 key from that
' record's code. Keys come either from explicit values or from CurrentRecord through the
' *FromRecord methods, with Put* forwarding to Write*. ReIndex rebuilds the table through
' CompactInto into a second CountryFile opened on a separate file name.
Option Strict On
Option Explicit On

''' <summary>Class to represent a record of the countries table</summary>
Friend NotInheritable Class CountryRecord : Inherits RecordBase : Implements IMTACNTRYRecord

    Public Sub New()
        ' The buffer is 300 bytes, but the mapped fields end at offset 87; no property here
        ' reaches bytes 88 to 299.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287121128), 300)
    End Sub

#Region "Table Fields"
    ''' <summary>
    ''' Fields sit back to back with no gaps: code 0-2, EC code 3-4, IS code 5-6, name 7-36, notes
    ''' 37-66, VAT mask 67-86 and member state flag 87.
    ''' </summary>
    Public Property sCode() As String Implements IMTACNTRYRecord.sCode
        Get
            sCode = _recordBuffer2.ReadStringRaw(0, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 0, 3)
        End Set
    End Property

    Public Property sECCode() As String Implements IMTACNTRYRecord.sECCode
        Get
            sECCode = _recordBuffer2.ReadStringRaw(3, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 3, 2)
        End Set
    End Property

    Public Property sISCode() As String Implements IMTACNTRYRecord.sISCode
        Get
            sISCode = _recordBuffer2.ReadStringRaw(5, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 5, 2)
        End Set
    End Property

    Public Property sName() As String Implements IMTACNTRYRecord.sName
        Get
            sName = _recordBuffer2.ReadStringRaw(7, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 7, 30)
        End Set
    End Property

    Public Property sNotes() As String Implements IMTACNTRYRecord.sNotes
        Get
            sNotes = _recordBuffer2.ReadStringRaw(37, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 37, 30)
        End Set
    End Property

    Public Property sVATNoMask() As String Implements IMTACNTRYRecord.sVATNoMask
        Get
            sVATNoMask = _recordBuffer2.ReadStringRaw(67, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 67, 20)
        End Set
    End Property

    Public Property sECMemberState() As String Implements IMTACNTRYRecord.sECMemberState
        Get
            sECMemberState = _recordBuffer2.ReadStringRaw(87, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 87, 1)
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>Make a copy of this country record, and return it</summary>
    ''' <returns>A cloned copy of this record</returns>
    ''' <remarks></remarks>
    Public Function Clone() As IMTACNTRYRecord Implements IMTACNTRYRecord.Clone
        Dim orec As New CountryRecord
        ' The copy gets its own buffer from its constructor, and CopyFrom fills that buffer from
        ' this record, so the clone is a separate CountryRecord object rather than this one.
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

''' <summary>Class for handling the countries file</summary>
Friend NotInheritable Class CountryFile
    Inherits TableBase

    ''' <summary>The country record</summary>
    ''' <remarks></remarks>
    Private moRec As CountryRecord
    ''' <summary>Default constructor</summary>
    ''' <remarks></remarks>
    Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121094)
        ' The table is not opened and no key is seeded here; the other constructors or
        ' OpenWithTransaction do both.
        Init(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121094)
        Init(sPath, btrOpen.Normal)
        ' Init must run first so the folder path, open mode, record buffer and key buffer are set
        ' before OpenTable is called.
        OpenTable()
        ' This seeds index 0 with the code from the record Init just created, not from any row of
        ' the table.
        WriteCountryCodeFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287121094)
        Init(sPath, eOpenMode)
        OpenTable()
        WriteCountryCodeFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="sPrefix">prefix for table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        ' An empty prefix keeps the default table name, and a Nothing prefix raises a
        ' NullReferenceException on Length.
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287121094)
        End If
        Init(sPath, eOpenMode)
        OpenTable()
        WriteCountryCodeFromRecord()
    End Sub
    ''' <summary>Return the record table name used to configure this object</summary>
    ''' <value></value>
    ''' <returns>The table name</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name even when a prefix replaced _fileName in a constructor or
            ' in OpenWithTransaction.
            TableName = ResourceStrings.Lookup(1287121094)
        End Get
    End Property
    ''' <summary>Rebuild the table and its indexes</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ReIndex() As Boolean
        ' The existing file is zapped only when its name starts with the looked-up string. A file
        ' is then created under a second name, and the result is CompactInto's result for this
        ' table and a new CountryFile on that name with the same folder and open mode.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287121111))
        'Re-index the table
        ReIndex = CompactInto(Me, New CountryFile(GetFolderPath(), ResourceStrings.Lookup(1287121111), _openMode), ResourceStrings.Lookup(1287121111))
    End Function
#Region "Private Functions"
    ''' <summary>Init table variables</summary>
    ''' <param name="sArgPath">The full path to the file</param>
    ''' <param name="btOpen">How to open the table</param>
    ''' <remarks></remarks>
    Private Sub Init(ByVal sArgPath As String, ByVal btOpen As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287121058)
        moRec = New CountryRecord
        RecordBuffer = moRec._recordBuffer2
        ' Sized at 3 bytes to match index 0, the country code; SetIndex receives each index's own
        ' length later.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 3) 'Create simple key def
        SetFolderPath(sArgPath)
        _openMode = btOpen
    End Sub
#End Region
#Region "Public Meths"
    ''' <summary>Open the table within a transaction</summary>
    Friend Function OpenWithTransaction(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
        ' The suffix is added only if it is missing, so a path that already ends with it is not
        ' doubled.
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287121094)
        End If
        Init(sPath, eOpenMode)
        ' The index 0 key is seeded even when the open fails, because the return value is only
        ' assigned here and not checked.
        OpenWithTransaction = OpenWithModeAndTransaction(eOpenMode, eTrxID)
        WriteCountryCodeFromRecord()
    End Function

    Public Sub WriteCountryCode(ByVal sCode As String)
        ' Index 0 keys on the 3-character code, the same width as the record field at offset 0.
        SetIndex(0S, 3L)
        KeyBuffer.WriteStringRaw(sCode, 0, 3)
    End Sub

    Public Sub PutCountryCode(ByVal sCode As String)
        WriteCountryCode(sCode)
    End Sub

    Public Sub WriteCountryCodeFromRecord()
        WriteCountryCode(CurrentRecord().sCode)
    End Sub

    Public Sub WriteECCode(ByVal sECCode As String)
        ' Indexes 1 and 2 are each 2 bytes wide, matching the EC code and IS code fields.
        SetIndex(1S, 2L)
        KeyBuffer.WriteStringRaw(sECCode, 0, 2)
    End Sub

    Public Sub PutECCode(ByVal sECCode As String)
        WriteECCode(sECCode)
    End Sub

    Public Sub WriteECCodeFromRecord()
        WriteECCode(CurrentRecord().sECCode)
    End Sub

    Public Sub WriteISCode(ByVal sISCode As String)
        SetIndex(2S, 2L)
        KeyBuffer.WriteStringRaw(sISCode, 0, 2)
    End Sub

    Public Sub PutISCode(ByVal sISCode As String)
        WriteISCode(sISCode)
    End Sub

    Public Sub WriteISCodeFromRecord()
        WriteISCode(CurrentRecord().sISCode)
    End Sub

    Public Sub WriteCountryName(ByVal sName As String)
        ' Index 3 uses the full 30-byte name field.
        SetIndex(3S, 30L)
        KeyBuffer.WriteStringRaw(sName, 0, 30)
    End Sub

    Public Sub PutCountryName(ByVal sName As String)
        WriteCountryName(sName)
    End Sub

    Public Sub WriteCountryNameFromRecord()
        WriteCountryName(CurrentRecord().sName)
    End Sub

    Public Sub WriteECMemberStateAndISCode(ByVal sECMemberState As String, ByVal sISCode As String)
        ' Index 4 packs two fields into 3 bytes: the member state flag at key offset 0 and the IS
        ' code at 1-2. For example, flag "Y" with code "FR" gives the key bytes Y, F, R.
        SetIndex(4S, 3L)
        KeyBuffer.WriteStringRaw(sECMemberState, 0, 1)
        KeyBuffer.WriteStringRaw(sISCode, 1, 2)
    End Sub

    Public Sub PutECMemberStateAndISCode(ByVal sECMemberState As String, ByVal sISCode As String)
        WriteECMemberStateAndISCode(sECMemberState, sISCode)
    End Sub

    Public Sub WriteECMemberStateAndISCodeFromRecord()
        ' Both values come from the same record object, so the key reflects whatever was last set
        ' on it.
        WriteECMemberStateAndISCode(CurrentRecord().sECMemberState, CurrentRecord().sISCode)
    End Sub

    ''' <summary>Access the file record for creating and appending records</summary>
    Public Function CurrentRecord() As IMTACNTRYRecord
        ' Returns the owned record itself, so its setters write straight into the buffer bound as
        ' RecordBuffer.
        CurrentRecord = moRec
    End Function

    Public Sub SetRecord(ByVal Value As IMTACNTRYRecord)
        ' Any record that is not a CountryRecord makes CType throw InvalidCastException.
        ' RecordBuffer is rebound so the table reads and writes the new record's buffer.
        ' OpenWithTransaction's call to Init later replaces this record.
        moRec = CType(Value, CountryRecord)
        RecordBuffer = moRec._recordBuffer2
    End Sub
#End Region

End Class
