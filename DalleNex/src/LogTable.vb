''' <summary>
''' Opens and keys the table file whose records are ArchiveLogRecord entries, handed out as
''' IMTARLOGRecord. Init creates the record, binds RecordBuffer to its buffer and builds a 10-byte
''' key buffer. Three keys combine source, reference code, date and a done flag, and each Save
''' method copies the matching fields out of the current record. The constructors that open the
''' table, and OpenTransaction, build index 0, and ReIndex compacts the file into a fresh copy.
''' </summary>
Friend NotInheritable Class LogTable
    Inherits TableBase

    Private _record As ArchiveLogRecord

    Public Sub New()
        _fileName = ResourceStrings.Lookup(1287125805)
        ' Only the buffers are set up, and the table is left unopened.
        Call Init(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal FileName As String)
        _fileName = ResourceStrings.Lookup(1287125805)
        Call Init(FileName, DalleNex.btrOpen.Normal)
        Call Me.OpenTable()
        Call Me.SaveSourceRef()

    End Sub

    Public Sub New(ByVal FileName As String, ByVal intOpenMode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287125805)
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveSourceRef()
    End Sub

    Public Sub New(ByVal FileName As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen)
        ' A non-empty name overrides the default, as ReIndex does when it opens its target.
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125805)
        End If
        Call Init(FileName, intOpenMode)
        Call Me.OpenTable()
        Call Me.SaveSourceRef()
    End Sub
    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287125805)
        End Get
    End Property

    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only for file names starting with the looked-up prefix.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Zap()
        End If
        ' CreateFile precedes the target constructor, because that constructor opens the file.
        Call CreateFile(ResourceStrings.Lookup(1287125821))
        Return CompactInto(Me, New LogTable(GetFolderPath(), ResourceStrings.Lookup(1287125821), _openMode), ResourceStrings.Lookup(1287125821))

    End Function

    Private Sub Init(ByVal strFile As String, ByVal intOpenMode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287125771)
        _record = New ArchiveLogRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' 10 bytes is the length of key index 0. Indexes 1 and 2 pass 16 to SetIndex instead.
        Me.KeyBuffer = New RecordBuffer(_keyPrefix & 0, 10)
        Call SetFolderPath(strFile)
        _openMode = intOpenMode
    End Sub

    Friend Function OpenTransaction(ByVal strFile As String, ByVal strUniqueFilename As String, ByVal intOpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is appended only when strFile does not already end with it (a case-sensitive
        ' check).
        If strFile.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then strFile = strFile & ResourceStrings.Lookup(1287122108)
        If strUniqueFilename.Length > 0 Then
            _fileName = strUniqueFilename
        Else
            _fileName = ResourceStrings.Lookup(1287125805)
        End If
        Call Init(strFile, intOpenMode)
        OpenTransaction = OpenWithModeAndTransaction(intOpenMode, TrxID)
        ' The key comes from the freshly created record, since Init just replaced _record.
        Call Me.SaveSourceRef()
    End Function

    Public Sub WriteSourceRef(ByVal sSource As String, ByVal sRefCode As String)
        ' Index 0 layout is the source in bytes 0–1 and the reference code in bytes 2–9.
        Call SetIndex(0, 10)
        KeyBuffer.WriteStringRaw(sSource, 0, 2)
        KeyBuffer.WriteStringRaw(sRefCode, 2, 8)
    End Sub

    Public Sub SetSourceRef(ByVal sSource As String, ByVal sRefCode As String)
        Call WriteSourceRef(sSource, sRefCode)
    End Sub

    Public Sub SaveSourceRef()
        Call WriteSourceRef(GetRecord().sSource, GetRecord().sRefCode)
    End Sub


    Public Sub WriteSourceRefDate(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Integer)
        ' Index 1 repeats index 0's source and reference, then puts the date at 12–15. Nothing is
        ' written to bytes 10 and 11.
        Call SetIndex(1, 16)
        KeyBuffer.WriteStringRaw(sSource, 0, 2)
        KeyBuffer.WriteStringRaw(sRefCode, 2, 8)
        KeyBuffer.WriteInt32(dDate, 12)
    End Sub

    Public Sub SetSourceRefDate(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Integer)
        Call WriteSourceRefDate(sSource, sRefCode, dDate)
    End Sub


    Public Sub SaveSourceRefDate()
        Call WriteSourceRefDate(GetRecord().sSource, GetRecord().sRefCode, GetRecord().dDate)
    End Sub

    Public Sub WriteFullKey(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Integer, ByVal sRefCode As String)
        ' Index 2 orders fields differently: source 0–1, done flag 2, byte 3 not written, date 4–7
        ' and reference 8–15. For example, SetFullKey("AB", "Y", 500, "REF1") writes AB, Y, 500
        ' and REF1 at those offsets.
        Call SetIndex(2, 16)
        KeyBuffer.WriteStringRaw(sSource, 0, 2)
        KeyBuffer.WriteStringRaw(sDone, 2, 1)
        KeyBuffer.WriteInt32(dDate, 4)
        KeyBuffer.WriteStringRaw(sRefCode, 8, 8)
    End Sub

    Public Sub SetFullKey(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Integer, ByVal sRefCode As String)
        Call WriteFullKey(sSource, sDone, dDate, sRefCode)
    End Sub

    Public Sub SaveCompletion()
        ' This fills index 2 from the record's sSource, sDone, dDate and sRefCode.
        Call WriteFullKey(GetRecord().sSource, GetRecord().sDone, GetRecord().dDate, GetRecord().sRefCode)
    End Sub



    ''' <summary>Represents a Business Object containing the record data with business properties.</summary>
    Public Function GetRecord() As DalleNex.IMTARLOGRecord
        GetRecord = _record
    End Function

    Public Sub SetRecord(ByVal Current As DalleNex.IMTARLOGRecord)

        ' CType throws InvalidCastException for any IMTARLOGRecord that is not an
        ' ArchiveLogRecord, and the concrete type is needed for _recordBuffer2.
        Me._record = CType(Current, ArchiveLogRecord)
        Me.RecordBuffer = _record._recordBuffer2

    End Sub

End Class
