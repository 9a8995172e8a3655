''' <summary>
''' Wraps the CIS submission table file with three indexes: a 4-byte unique ID, a tax year and month
''' pair, and a 32-character correlation ID. PrivInit makes a new record's buffer the table's
''' RecordBuffer, so property values and base-class reads share bytes. Opening constructors and
''' OpenWithTransaction open the file and then seek on the unique ID. Find methods set the index
''' with SetIndex and write key fields into KeyBuffer.
''' </summary>
Friend NotInheritable Class CisSubmissionTable
    Inherits TableBase

    ''' <summary>
    ''' This is the current submission record, and its buffer doubles as RecordBuffer.
    ''' </summary>
    Private m_IMTACISSSRecord As CisSubmissionRecord

#Region " Constructors and other methods "

    Public Sub New()
        ' This constructor does not open the file or seed the key.
        Me._fileName = ResourceStrings.Lookup(1287122526)
        Me.PrivInit(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal PervasivePath As String)
        Me._fileName = ResourceStrings.Lookup(1287122526)
        Me.PrivInit(PervasivePath, btrOpen.Normal)

        MyBase.OpenTable()
        ' Key 0 is seeded from the new record's lUniqueID.
        Me.SeekCurrentUniqueId()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._fileName = ResourceStrings.Lookup(1287122526)
        Me.PrivInit(PervasivePath, OpenMode)

        MyBase.OpenTable()
        Me.SeekCurrentUniqueId()
    End Sub

    Public Sub New(ByVal PervasivePath As String, ByVal PervasiveName As String, ByVal OpenMode As btrOpen)
        ' An empty name uses the default; a Nothing name throws on .Length.
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122526)
        End If

        Me.PrivInit(PervasivePath, OpenMode)

        MyBase.OpenTable()
        Me.SeekCurrentUniqueId()
    End Sub

    ' <summary>
    ' gets name of the underlying table
    ' </summary>
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name regardless of a PervasiveName held in _fileName.
            Return ResourceStrings.Lookup(1287122526)
        End Get
    End Property

    ' <summary>
    ' Creates a new file and copies the records into it
    ' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the file name starts with the looked-up prefix string.
        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) = True Then
            Me.Zap()
        End If

        ' The target is created first, since the target table's constructor opens its file
        ' straight away.
        MyBase.CreateFile(ResourceStrings.Lookup(1287122479))
        Return MyBase.CompactInto(Me, New CisSubmissionTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287122479), Me._openMode), ResourceStrings.Lookup(1287122479))
    End Function

    ' <summary>
    ' Sets up the record and key buffers, folder and open mode
    ' </summary>
    Private Sub PrivInit(ByVal PervasivePath As String, ByVal OpenMode As btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287122490)
        m_IMTACISSSRecord = New CisSubmissionRecord
        Me.RecordBuffer = m_IMTACISSSRecord._recordBuffer2
        ' The key buffer starts at 4 bytes, the key 0 length; key 2 selects 32 bytes.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 4)
        Me.SetFolderPath(PervasivePath)
        Me._openMode = OpenMode
    End Sub

    Friend Overloads Function OpenWithTransaction(ByVal PervasivePath As String, ByVal PervasiveName As String, _
     ByVal OpenMode As btrOpen, ByVal TrxID As TransactionIds) As Boolean
        ' Only this path gets the suffix appended. PrivInit drops any earlier record, and the seek
        ' runs whatever the open returns.
        If PervasivePath.EndsWith(ResourceStrings.Lookup(1287122108)) = False Then PervasivePath += ResourceStrings.Lookup(1287122108)
        If PervasiveName.Length > 0 Then
            Me._fileName = PervasiveName
        Else
            Me._fileName = ResourceStrings.Lookup(1287122526)
        End If

        Me.PrivInit(PervasivePath, OpenMode)

        OpenWithTransaction = MyBase.OpenWithModeAndTransaction(OpenMode, TrxID)

        Me.SeekCurrentUniqueId()
    End Function

#End Region

#Region " UniqueID key methods "

    Public Sub FindByUniqueId(ByVal lUniqueID As Integer)
        ' Key 0 is the 4-byte unique ID at offset 0.
        MyBase.SetIndex(0, 4)
        MyBase.KeyBuffer.WriteInt32(lUniqueID, 0)
    End Sub

    Public Sub FindByUniqueIdValue(ByVal lUniqueID As Integer)
        Me.FindByUniqueId(lUniqueID)
    End Sub

    Public Sub SeekCurrentUniqueId()
        Me.FindByUniqueId(Me.CurrentSubmissionRecord().lUniqueID)
    End Sub

#End Region

#Region " TaxYear and TaxMonth key methods "

    Public Sub FindByTaxYearMonth(ByVal iTaxYear As Short, _
     ByVal iTaxMonth As Short)
        ' Key 1 is 4 bytes: tax year at 0-1 and month at 2-3. For example, year 12 and month 3
        ' place 12 at offset 0 and 3 at offset 2.
        MyBase.SetIndex(1, 4)
        MyBase.KeyBuffer.WriteInt16(iTaxYear, 0)
        MyBase.KeyBuffer.WriteInt16(iTaxMonth, 2)
    End Sub

    Public Sub FindByTaxYearMonthValue(ByVal iTaxYear As Short, _
     ByVal iTaxMonth As Short)
        Me.FindByTaxYearMonth(iTaxYear, iTaxMonth)
    End Sub

    Public Sub SeekCurrentTaxYearMonth()
        Me.FindByTaxYearMonth(Me.CurrentSubmissionRecord().iTaxYear, _
         Me.CurrentSubmissionRecord().iTaxMonth)
    End Sub

#End Region

#Region " CorrelationID key methods "

    Public Sub FindByCorrelationId(ByVal sCorrelationID As String)
        ' Key 2 is the correlation ID written raw across all 32 bytes.
        MyBase.SetIndex(2, 32)
        MyBase.KeyBuffer.WriteStringRaw(sCorrelationID, 0, 32)
    End Sub

    Public Sub FindByCorrelationIdValue(ByVal sCorrelationID As String)
        Me.FindByCorrelationId(sCorrelationID)
    End Sub

    Public Sub SeekCurrentCorrelationId()
        Me.FindByCorrelationId(Me.CurrentSubmissionRecord().sCorrelationID)
    End Sub

#End Region

#Region " Record methods "

    Public Function CurrentSubmissionRecord() As IMTACISSSRecord
        ' Returns the live record, not a copy.
        Return m_IMTACISSSRecord
    End Function

    Public Sub SetCurrentRecord(ByVal Value As IMTACISSSRecord)
        ' DirectCast throws for another IMTACISSSRecord type; a Nothing value fails on the next
        ' line.
        m_IMTACISSSRecord = DirectCast(Value, CisSubmissionRecord)
        ' The key buffer is not refreshed here; call a Seek method afterwards.
        Me.RecordBuffer = m_IMTACISSSRecord._recordBuffer2
    End Sub

#End Region

End Class
