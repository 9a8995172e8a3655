''' <summary>
''' Extends the TableBase class for the PDEL table
''' </summary>
Friend NotInheritable Class DeletionTable
    Inherits TableBase

#Region " Internal record storage... "
    ''' <summary>
    ''' The single key 0 is built from this record's sType, sDCode and sSuppCode.
    ''' </summary>
    Private mPDELRecord As DeliveryRecord
#End Region

#Region " Constructor "
    ''' <summary>
    ''' This constructor does not open the file. The Friend OpenTable overload opens it later with a
    ''' transaction id.
    ''' </summary>
    Public Sub New()
        MyBase._fileName = ResourceStrings.Lookup(1287126365)
        Call Me.CommonInit(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    Public Sub New(ByVal CommissionNumber As String)
        MyBase._fileName = ResourceStrings.Lookup(1287126365)
        Call Me.CommonInit(CommissionNumber, DalleNex.btrOpen.Normal)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        ' Primes key 0 from the new record's three fields before the first file operation.
        Me.WriteTypeDCodeSuppCode()
    End Sub

    Public Sub New(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        MyBase._fileName = ResourceStrings.Lookup(1287126365)
        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteTypeDCodeSuppCode()
    End Sub

    '  This constructor is used when we want to open multiple
    '  Pdel files on different databases
    Public Sub New(ByVal CommissionNumber As String, ByVal psDSNName As String, ByVal Mode As btrOpen)
        ' An empty name falls back to the default file name. Nothing throws
        ' NullReferenceException.
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287126365)
        End If
        Call Me.CommonInit(CommissionNumber, Mode)
        '  Call the pervasive to set up the file once opened
        MyBase.OpenTable()
        Me.WriteTypeDCodeSuppCode()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126365)
        End Get
    End Property
    Public Overrides Function ReIndex() As Boolean
        'Reindexes the database
        If MyBase._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        Call Me.CreateFile(ResourceStrings.Lookup(1287126317))
        Return Me.CompactInto(Me, New DeletionTable(Me.GetFolderPath(), ResourceStrings.Lookup(1287126317), MyBase._openMode), ResourceStrings.Lookup(1287126317))
    End Function
    Private Sub CommonInit(ByVal CommissionNumber As String, ByVal Mode As btrOpen)
        '  Set up local members
        MyBase._keyPrefix = ResourceStrings.Lookup(1287126331)
        Me.mPDELRecord = New DeliveryRecord
        '  Set up our base members to point to our record
        '  just for easy access.
        MyBase.RecordBuffer = Me.mPDELRecord._recordBuffer2
        ' The buffer is 21 bytes from the start, because the only key is 1 + 10 + 10 = 21 bytes.
        MyBase.KeyBuffer = New RecordBuffer(MyBase._keyPrefix & 0, 21)
        '  Set the commission
        Call MyBase.SetFolderPath(CommissionNumber)
        MyBase._openMode = Mode
    End Sub
#End Region

#Region " Local routines to retrieve and save SOP Data... "

    Friend Overloads Function OpenTable(ByVal CommissionNumber As String, _
                            ByVal psDSNName As String, _
                            ByVal Mode As DalleNex.btrOpen, _
                            ByVal eTrxId As TransactionIds) As Boolean

        ' The suffix is appended only when missing.
        If Not CommissionNumber.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            CommissionNumber += ResourceStrings.Lookup(1287122108)
        End If

        '  If a dsn has been passed then use it as the
        '   file name, else use the pre-defined tablename
        If psDSNName.Length > 0 Then
            MyBase._fileName = psDSNName
        Else
            MyBase._fileName = ResourceStrings.Lookup(1287126365)
        End If

        Me.CommonInit(CommissionNumber, Mode)
        OpenTable = Me.OpenWithModeAndTransaction(Mode, eTrxId)
        Me.WriteTypeDCodeSuppCode()
    End Function

    Public Sub PutTypeDCodeSuppCode(ByVal Type As String, ByVal DCode As String, ByVal SuppCode As String)
        MyBase.SetIndex(0, 21)
        ' Type goes at 0, DCode at 1-10 and SuppCode at 11-20, packed with no gaps.
        MyBase.KeyBuffer.WriteStringRaw((Type), 0, 1)
        MyBase.KeyBuffer.WriteStringRaw((DCode), 1, 10)
        MyBase.KeyBuffer.WriteStringRaw((SuppCode), 11, 10)
    End Sub

    Public Sub StoreTypeDCodeSuppCode(ByVal Type As String, ByVal DCode As String, ByVal SuppCode As String)
        Me.PutTypeDCodeSuppCode(Type, DCode, SuppCode)
    End Sub

    Public Sub WriteTypeDCodeSuppCode()
        Me.PutTypeDCodeSuppCode(Me.GetRecord.sType, Me.GetRecord.sDCode, Me.GetRecord.sSuppCode)
    End Sub

    Public Function GetRecord() As IMTAPDELRecord
        Return Me.mPDELRecord
    End Function

    Public Sub SetRecord(ByVal PDELRecord As IMTAPDELRecord)
        'Populates the record with data
        Me.mPDELRecord = CType(PDELRecord, DeliveryRecord)
        MyBase.RecordBuffer = Me.mPDELRecord._recordBuffer2
    End Sub


#End Region

End Class
