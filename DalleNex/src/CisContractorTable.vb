' <summary>
' Table of CIS subcontractors
' </summary>
Friend NotInheritable Class CisContractorTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current contractor record, and its buffer is also the table's RecordBuffer.
    ''' </summary>
    Private m_IMTACISSCRecord As CisContractorRecord

#Region " Constructors and other methods "

    Public Sub New()
        ' This constructor neither opens the file nor seeds the key.
        Me._fileName = ResourceStrings.Lookup(1287122582)
        Me.PrivInit(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal PervasivePath As String)
        Me._fileName = ResourceStrings.Lookup(1287122582)
        Me.PrivInit(PervasivePath, btrOpen.Normal)

        MyBase.OpenTable()
        ' Key 0 is seeded from the freshly built record's lNamID.
        Me.SeekCurrentNamId()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._fileName = ResourceStrings.Lookup(1287122582)
        Me.PrivInit(PervasivePath, OpenMode)

        MyBase.OpenTable()
        Me.SeekCurrentNamId()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal PervasiveName As String, ByVal OpenMode As btrOpen)
        ' An empty name falls back to the default; a Nothing name throws on .Length.
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122582)
        End If

        Me.PrivInit(PervasivePath, OpenMode)

        MyBase.OpenTable()
        Me.SeekCurrentNamId()
    End Sub

    ' <summary>
    ' gets name of the underlying table
    ' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name even when _fileName holds a PervasiveName.
            Return ResourceStrings.Lookup(1287122582)
        End Get
    End Property

    ' <summary>
    ' Creates a new file and copies the records into it
    ' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only for file names starting with the looked-up prefix string.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) = True Then
            Me.Zap()
        End If

        ' The target file is created before the target table is built, because that table's
        ' constructor opens it at once.
        MyBase.CreateFile(ResourceStrings.Lookup(1287122535))
        Return MyBase.CompactInto(Me, New CisContractorTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287122535), Me._openMode), ResourceStrings.Lookup(1287122535))
    End Function

    ' <summary>
    ' Sets up the record and key buffers, folder and open mode
    ' </summary>
    Private Sub PrivInit(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287122546)
        m_IMTACISSCRecord = New CisContractorRecord
        Me.RecordBuffer = m_IMTACISSCRecord._recordBuffer2
        ' The key buffer is created at 4 bytes, the key 0 length; keys 1 and 2 select 10 and 11
        ' bytes.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        Me.SetFolderPath(PervasivePath)
        Me._openMode = OpenMode
    End Sub

    Friend Overloads Function OpenWithTransaction(ByVal PervasivePath As String, ByVal PervasiveName As String, _
     ByVal OpenMode As btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' The suffix is added only here, never in the constructors. PrivInit then replaces any
        ' record set earlier, and the seek runs regardless of the open's result.
        If PervasivePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then PervasivePath += ResourceStrings.Lookup(1287122108)
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122582)
        End If

        Me.PrivInit(PervasivePath, OpenMode)

        OpenWithTransaction = MyBase.OpenWithModeAndTransaction(OpenMode, TrxID)

        Me.SeekCurrentNamId()
    End Function

#End Region

#Region " NamID key methods "

    Public Sub FindByNamId(ByVal lNamID As Integer)
        ' Key 0 is the 4-byte lNamID at offset 0.
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32(lNamID, 0)
    End Sub

    Public Sub FindByNamIdValue(ByVal lNamID As Integer)
        Me.FindByNamId(lNamID)
    End Sub

    Public Sub SeekCurrentNamId()
        Me.FindByNamId(Me.CurrentContractorRecord().lNamID)
    End Sub

#End Region

#Region " PLCode key methods "

    Public Sub FindByPlCode(ByVal sPLCode As String)
        ' Key 1 is sPLCode written raw across bytes 0-9.
        MyBase.SetIndex(1, 10)
        MyBase.KeyBuffer.WriteStringRaw(sPLCode, 0, 10)
    End Sub

    Public Sub FindByPlCodeValue(ByVal sPLCode As String)
        Me.FindByPlCode(sPLCode)
    End Sub

    Public Sub SeekCurrentPlCode()
        Me.FindByPlCode(Me.CurrentContractorRecord().sPLCode)
    End Sub

#End Region

#Region " VerificationStatus and PLCode key methods "

    Public Sub FindByVerificationPlCode(ByVal sVerificationStatus As String, _
     ByVal sPLCode As String)
        ' Key 2 is 11 bytes: status as one raw character at byte 0, then the code across bytes
        ' 1-10. For example, status "V" with code "ABC" puts "V" at byte 0 and "ABC" from byte 1.
        MyBase.SetIndex(2, 11)
        MyBase.KeyBuffer.WriteStringRaw(sVerificationStatus, 0, 1)
        MyBase.KeyBuffer.WriteStringRaw(sPLCode, 1, 10)
    End Sub

    Public Sub FindByVerificationPlCodeValue(ByVal sVerificationStatus As String, _
     ByVal sPLCode As String)
        Me.FindByVerificationPlCode(sVerificationStatus, sPLCode)
    End Sub

    Public Sub SeekCurrentVerificationPlCode()
        Me.FindByVerificationPlCode(Me.CurrentContractorRecord().sVerificationStatus, Me.CurrentContractorRecord().sPLCode)
    End Sub

#End Region

#Region " Record methods "

    Public Function CurrentContractorRecord() As IMTACISSCRecord
        ' Returns the live record, not a copy.
        Return m_IMTACISSCRecord
    End Function

    Public Sub SetCurrentRecord(ByVal Value As IMTACISSCRecord)
        ' DirectCast throws for another IMTACISSCRecord type; a Nothing value fails on the next
        ' line.
        m_IMTACISSCRecord = DirectCast(Value, CisContractorRecord)
        ' The table now shares the caller's buffer. The key stays stale until a Seek method runs.
        Me.RecordBuffer = m_IMTACISSCRecord._recordBuffer2
    End Sub

#End Region

End Class
