#Region "MTAPROJ Record"
''' <summary>
''' Fixed 2040-byte project record. Field offsets run with no gaps from 0 to 2039, and sUnused takes
''' the last 152 bytes.
''' </summary>
Friend NotInheritable Class ProjectRecord
    Inherits RecordBase
    Implements DalleNex.IMTAPROJRecord

#Region " System-defined Constructors "
    ''' <summary>
    ''' This constructor gives each record a new buffer of its own, so two records built this way
    ''' start with separate storage.
    ''' </summary>
    Sub New()
        ' 2040 equals 1888 + 152, the end of sUnused. Widening any field means moving every later
        ' offset and changing this length.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287126816), 2040)
    End Sub
#End Region

#Region " COM Component Property IMTAPROJRecord lUniqueID "
    ''' <summary>
    ''' A 4-byte value at offset 0. ProjectTable index 0 is built from this field.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements DalleNex.IMTAPROJRecord.lUniqueID
        Get
            ' Bytes 0 to 3. WriteUniqueIdFromRecord in ProjectTable reads this getter to fill the
            ' 4-byte index 0 key, so the field and the key have the same width.
            lUniqueID = _recordBuffer2.ReadInt32(0)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 0)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sCode "
    ''' <summary>
    ''' WriteCodeFromRecord in ProjectTable copies this value into the key, so the two lengths must
    ''' stay equal.
    ''' </summary>
    Public Property sCode() As String Implements DalleNex.IMTAPROJRecord.sCode
        Get
            ' 12 bytes at 4-15, the same length as key index 1.
            sCode = _recordBuffer2.ReadStringRaw(4, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 4, 12)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sName "
    ''' <summary>
    ''' 40 bytes at 16 to 55, ending exactly where sDescription begins at 56.
    ''' </summary>
    Public Property sName() As String Implements DalleNex.IMTAPROJRecord.sName
        Get
            sName = _recordBuffer2.ReadStringRaw(16, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 16, 40)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sDescription "
    Public Property sDescription() As String Implements DalleNex.IMTAPROJRecord.sDescription
        Get
            ' 200 bytes at 56-255, which is why lStatusID starts at 256.
            sDescription = _recordBuffer2.ReadStringRaw(56, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 56, 200)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord lStatusID "
    ''' <summary>
    ''' Bytes 256 to 259. WriteStatusIdFromRecord copies this value into the 4-byte index 2 key.
    ''' </summary>
    Public Property lStatusID() As Integer Implements DalleNex.IMTAPROJRecord.lStatusID
        Get
            lStatusID = _recordBuffer2.ReadInt32(256)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 256)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord dStDate "
    ''' <summary>
    ''' Dates are held as plain 4-byte integers and are read and written unchanged.
    ''' </summary>
    Public Property dStDate() As Integer Implements DalleNex.IMTAPROJRecord.dStDate
        Get
            dStDate = _recordBuffer2.ReadInt32(260)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 260)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord dEdDate "
    ''' <summary>
    ''' Bytes 264 to 267, right after dStDate at 260 to 263, and followed by sSLCode at 268.
    ''' </summary>
    Public Property dEdDate() As Integer Implements DalleNex.IMTAPROJRecord.dEdDate
        Get
            dEdDate = _recordBuffer2.ReadInt32(264)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 264)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSLCode "
    ''' <summary>
    ''' WriteSlCodeFromRecord copies this value into index 3, so a change to the 10-byte width also
    ''' means a change to WriteSlCode.
    ''' </summary>
    Public Property sSLCode() As String Implements DalleNex.IMTAPROJRecord.sSLCode
        Get
            ' 10 bytes at 268-277, the same length as key index 3.
            sSLCode = _recordBuffer2.ReadStringRaw(268, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 268, 10)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sCustOrdRef "
    ''' <summary>
    ''' 30 bytes at 278 to 307, so the first analysis field starts at 308.
    ''' </summary>
    Public Property sCustOrdRef() As String Implements DalleNex.IMTAPROJRecord.sCustOrdRef
        Get
            sCustOrdRef = _recordBuffer2.ReadStringRaw(278, 30)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 278, 30)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sAnalysis1 "
    ''' <summary>
    ''' The three analysis fields are 28 bytes each, at 308, 336 and 364. sAnalysis3 ends at 391.
    ''' </summary>
    Public Property sAnalysis1() As String Implements DalleNex.IMTAPROJRecord.sAnalysis1
        Get
            sAnalysis1 = _recordBuffer2.ReadStringRaw(308, 28)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 308, 28)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sAnalysis2 "
    Public Property sAnalysis2() As String Implements DalleNex.IMTAPROJRecord.sAnalysis2
        Get
            sAnalysis2 = _recordBuffer2.ReadStringRaw(336, 28)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 336, 28)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sAnalysis3 "
    Public Property sAnalysis3() As String Implements DalleNex.IMTAPROJRecord.sAnalysis3
        Get
            sAnalysis3 = _recordBuffer2.ReadStringRaw(364, 28)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 364, 28)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord dLastBilled "
    ''' <summary>
    ''' Bytes 392 to 395, filling the space between sAnalysis3, which ends at 391, and the first
    ''' amount at 396.
    ''' </summary>
    Public Property dLastBilled() As Integer Implements DalleNex.IMTAPROJRecord.dLastBilled
        Get
            dLastBilled = _recordBuffer2.ReadInt32(392)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 392)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cBilledNet "
    ''' <summary>
    ''' The amounts are 8 bytes apart (396, 404, 412 and so on), so each stored amount takes 8
    ''' bytes, not the 16 of a .NET Decimal.
    ''' </summary>
    Public Property cBilledNet() As Decimal Implements DalleNex.IMTAPROJRecord.cBilledNet
        Get
            cBilledNet = _recordBuffer2.ReadDecimal(396)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 396)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cBilledVAT "
    Public Property cBilledVAT() As Decimal Implements DalleNex.IMTAPROJRecord.cBilledVAT
        Get
            ' Bytes 404 to 411, the second of the 8-byte amounts.
            cBilledVAT = _recordBuffer2.ReadDecimal(404)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 404)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cBilledTotal "
    ''' <summary>
    ''' Bytes 412 to 419. The setter stores the value as given, and nothing here computes it from
    ''' cBilledNet and cBilledVAT.
    ''' </summary>
    Public Property cBilledTotal() As Decimal Implements DalleNex.IMTAPROJRecord.cBilledTotal
        Get
            cBilledTotal = _recordBuffer2.ReadDecimal(412)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 412)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cPriceQuoted "
    ''' <summary>
    ''' cPriceQuoted at 420, cProfitToDate at 428 and cTotalBudget at 436 continue in steps of 8
    ''' bytes, and the last of them ends at 443, just before dLastCost.
    ''' </summary>
    Public Property cPriceQuoted() As Decimal Implements DalleNex.IMTAPROJRecord.cPriceQuoted
        Get
            cPriceQuoted = _recordBuffer2.ReadDecimal(420)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 420)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cProfitToDate "
    Public Property cProfitToDate() As Decimal Implements DalleNex.IMTAPROJRecord.cProfitToDate
        Get
            cProfitToDate = _recordBuffer2.ReadDecimal(428)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 428)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cTotalBudget "
    Public Property cTotalBudget() As Decimal Implements DalleNex.IMTAPROJRecord.cTotalBudget
        Get
            cTotalBudget = _recordBuffer2.ReadDecimal(436)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 436)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord dLastCost "
    ''' <summary>
    ''' A 4-byte date sits between cTotalBudget (436-443) and cTotalCost (448-455).
    ''' </summary>
    Public Property dLastCost() As Integer Implements DalleNex.IMTAPROJRecord.dLastCost
        Get
            dLastCost = _recordBuffer2.ReadInt32(444)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 444)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cTotalCost "
    ''' <summary>
    ''' Bytes 448 to 455, the last amount before the site fields that begin with sSiteName at 456.
    ''' </summary>
    Public Property cTotalCost() As Decimal Implements DalleNex.IMTAPROJRecord.cTotalCost
        Get
            cTotalCost = _recordBuffer2.ReadDecimal(448)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, 448)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSiteName "
    ''' <summary>
    ''' 40 bytes at 456 to 495, so the address lines follow at 496.
    ''' </summary>
    Public Property sSiteName() As String Implements DalleNex.IMTAPROJRecord.sSiteName
        Get
            sSiteName = _recordBuffer2.ReadStringRaw(456, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 456, 40)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSiteAddress "
    Public Property sSiteAddress(ByVal index As Integer) As String
        Get
            sSiteAddress = _recordBuffer2.ReadStringField(496, index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringField(Value, 496, index, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSitePostCode "
    ''' <summary>
    ''' 8 bytes at 656 to 663, starting right after the fourth address line ends at 655.
    ''' </summary>
    Public Property sSitePostCode() As String Implements DalleNex.IMTAPROJRecord.sSitePostCode
        Get
            sSitePostCode = _recordBuffer2.ReadStringRaw(656, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 656, 8)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSiteCountry "
    ''' <summary>
    ''' 40 bytes at 664 to 703.
    ''' </summary>
    Public Property sSiteCountry() As String Implements DalleNex.IMTAPROJRecord.sSiteCountry
        Get
            sSiteCountry = _recordBuffer2.ReadStringRaw(664, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 664, 40)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSiteContact "
    ''' <summary>
    ''' 40 bytes at 704 to 743, directly after sSiteCountry.
    ''' </summary>
    Public Property sSiteContact() As String Implements DalleNex.IMTAPROJRecord.sSiteContact
        Get
            sSiteContact = _recordBuffer2.ReadStringRaw(704, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 704, 40)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSiteTelNo "
    ''' <summary>
    ''' 20 bytes at 744 to 763, and sSiteFaxNo uses the next 20 bytes, 764 to 783.
    ''' </summary>
    Public Property sSiteTelNo() As String Implements DalleNex.IMTAPROJRecord.sSiteTelNo
        Get
            sSiteTelNo = _recordBuffer2.ReadStringRaw(744, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 744, 20)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSiteFaxNo "
    Public Property sSiteFaxNo() As String Implements DalleNex.IMTAPROJRecord.sSiteFaxNo
        Get
            sSiteFaxNo = _recordBuffer2.ReadStringRaw(764, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 764, 20)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sSiteEmail "
    ''' <summary>
    ''' 60 bytes at 784 to 843, ending just before the cChgAmt grid at 844.
    ''' </summary>
    Public Property sSiteEmail() As String Implements DalleNex.IMTAPROJRecord.sSiteEmail
        Get
            sSiteEmail = _recordBuffer2.ReadStringRaw(784, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 784, 60)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cChgAmt "
    ''' <summary>
    ''' Two indexes with bounds 0 to 4 and 1 to 13. That gives 5 * 13 = 65 amounts of 8 bytes, which
    ''' is 520 bytes in 844 to 1363, exactly up to cRevAmt.
    ''' </summary>
    Public Property cChgAmt(ByVal accountingYear As DalleNex.dranovanAccountingYear, ByVal accountingPeriod As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPROJRecord.cChgAmt
        Get
            ' Year bounds 0 to 4 and period bounds 1 to 13 are each passed with their own resource
            ' string, and the 5 matches the five year values 0 to 4. A change to either range
            ' changes the 520-byte grid and therefore every offset from cRevAmt onward.
            cChgAmt = _recordBuffer2.ReadDecimalAt(844, accountingYear, accountingPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 844, accountingYear, accountingPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord cRevAmt "
    ''' <summary>
    ''' Same shape as cChgAmt, starting at 1364 where cChgAmt ends. 1364 + 520 = 1884, which is
    ''' where lDefCostCodeID starts.
    ''' </summary>
    Public Property cRevAmt(ByVal accountingYear As DalleNex.dranovanAccountingYear, ByVal accountingPeriod As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPROJRecord.cRevAmt
        Get
            ' The arguments are the same as for cChgAmt except the start offset, so the two grids
            ' stay the same size.
            cRevAmt = _recordBuffer2.ReadDecimalAt(1364, accountingYear, accountingPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimalAt(Value, 1364, accountingYear, accountingPeriod, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord lDefCostCodeID "
    Public Property lDefCostCodeID() As Integer Implements DalleNex.IMTAPROJRecord.lDefCostCodeID
        Get
            ' Bytes 1884 to 1887, the last field before sUnused.
            lDefCostCodeID = _recordBuffer2.ReadInt32(1884)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, 1884)
        End Set
    End Property
#End Region

#Region " COM Component Property IMTAPROJRecord sUnused "
    Public Property sUnused() As String Implements DalleNex.IMTAPROJRecord.sUnused
        Get
            ' Bytes 1888 to 2039, which reach the last byte of the 2040-byte buffer.
            sUnused = _recordBuffer2.ReadStringRaw(1888, 152)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, 1888, 152)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The copy goes into the buffer of a newly built 2040-byte record, so the clone and the
    ''' original hold separate buffer objects.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTAPROJRecord Implements DalleNex.IMTAPROJRecord.Clone
        Dim lCloneProject As ProjectRecord = New ProjectRecord()
        lCloneProject._recordBuffer2.CopyFrom(Me._recordBuffer2) ' Update the memory buffer
        Clone = CType(lCloneProject, DalleNex.IMTAPROJRecord)
    End Function

    ''' <summary>
    ''' The result is whatever _recordBuffer2.ComputeChecksum returns, not the 2040 that the
    ''' constructor passes.
    ''' </summary>
    Public Function RecordLength() As Integer
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function

End Class
#End Region

#Region "MTAPROJ Table"
''' <summary>
''' Project table with four indexes: unique id, code, status id and SL code.
''' </summary>
Friend NotInheritable Class ProjectTable
    Inherits TableBase

    ''' <summary>
    ''' The record whose buffer is the table's RecordBuffer. Initialize and SetRecord replace it and
    ''' reassign RecordBuffer together, and every Write...FromRecord method reads its key field from
    ''' it.
    ''' </summary>
    Private _record As ProjectRecord

#Region " System-defined Constructors "
    ''' <summary>
    ''' This constructor only sets up the buffers. It does not call OpenTable and does not fill any
    ''' key.
    ''' </summary>
    Public Sub New()
        ' This is the same resource string that TableName returns, so it is the default project
        ' file name.
        _fileName = ResourceStrings.Lookup(1287126833)
        Initialize(String.Empty, DalleNex.btrOpen.Normal)
    End Sub

    ''' <summary>
    ''' Opens at once and primes index 0 from the new record's lUniqueID, so the key buffer is ready
    ''' for a lookup by unique id.
    ''' </summary>
    Public Sub New(ByVal folder As String)
        _fileName = ResourceStrings.Lookup(1287126833)
        Initialize(folder, DalleNex.btrOpen.Normal)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub

    ''' <summary>
    ''' Works like the folder-only constructor but uses the caller's open mode, which Initialize
    ''' stores before OpenTable runs.
    ''' </summary>
    Public Sub New(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _fileName = ResourceStrings.Lookup(1287126833)
        Initialize(folder, mode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub

    ''' <summary>
    ''' An empty fileName falls back to the default project file name.
    ''' </summary>
    Public Sub New(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen)
        ' fileName must not be Nothing, because its Length is read before any fallback.
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287126833)
        End If
        Initialize(folder, mode)
        OpenTable()
        WriteUniqueIdFromRecord()
    End Sub
#End Region

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287126833)
        End Get
    End Property

    ''' <summary>
    ''' CreateFile comes first because the ProjectTable constructor on the next line opens that
    ''' file.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' Only a file name that starts with this resource prefix is zapped. Other names skip Zap.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287126785))
        ' CompactInto gets this table as its first argument and, as its second, a table opened on
        ' the new file through the three-argument constructor with the same folder and open mode.
        ' Its result is the return value.
        ReIndex = CompactInto(Me, New ProjectTable(GetFolderPath(), ResourceStrings.Lookup(1287126785), _openMode), ResourceStrings.Lookup(1287126785))
    End Function

    ''' <summary>
    ''' Sets fields and buffers only and never the file. _record is built before RecordBuffer is
    ''' taken from it, and _keyPrefix is set before KeyBuffer is named from it plus 0.
    ''' </summary>
    Private Sub Initialize(ByVal folder As String, ByVal mode As DalleNex.btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287126815)
        _record = New ProjectRecord()
        RecordBuffer = _record._recordBuffer2
        ' 4 bytes, the length of index 0.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4)
        SetFolderPath(folder)
        _openMode = mode
    End Sub

    ''' <summary>
    ''' folder must not be Nothing, since EndsWith is called on it. The result is that of
    ''' OpenWithModeAndTransaction, and index 0 is primed whether or not the open succeeded.
    ''' </summary>
    Friend Overloads Function OpenWithTransaction(ByVal folder As String, ByVal fileName As String, ByVal mode As DalleNex.btrOpen, ByVal transactionId As DalleNex.TransactionIds) As Boolean
        ' The resource string is appended only when it is missing, so it is never doubled.
        If Not folder.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            folder &= ResourceStrings.Lookup(1287122108)
        End If
        If fileName.Length > 0 Then
            _fileName = fileName
        Else
            _fileName = ResourceStrings.Lookup(1287126833)
        End If
        ' Initialize replaces _record, which drops any record set earlier with SetRecord.
        Initialize(folder, mode)
        OpenWithTransaction = OpenWithModeAndTransaction(mode, transactionId)
        WriteUniqueIdFromRecord()
    End Function

    ''' <summary>
    ''' Selects index 0 with length 4, then writes the id at offset 0 of KeyBuffer. For example,
    ''' WriteUniqueId(42) leaves a 4-byte key that holds 42.
    ''' </summary>
    Public Sub WriteUniqueId(ByVal uniqueId As Integer)
        SetIndex(0, 4)
        KeyBuffer.WriteInt32(uniqueId, 0)
    End Sub

    ''' <summary>
    ''' Has the same effect as WriteUniqueId, and the other Put methods follow the same pattern.
    ''' </summary>
    Public Sub PutUniqueId(ByVal uniqueId As Integer)
        WriteUniqueId(uniqueId)
    End Sub

    Public Sub WriteUniqueIdFromRecord()
        WriteUniqueId(CurrentRecord().lUniqueID)
    End Sub

    ''' <summary>
    ''' Selects index 1 with length 12 and writes code raw into bytes 0 to 11 of KeyBuffer, the
    ''' width of sCode.
    ''' </summary>
    Public Sub WriteCode(ByVal code As String)
        SetIndex(1, 12)
        KeyBuffer.WriteStringRaw(code, 0, 12)
    End Sub

    Public Sub PutCode(ByVal code As String)
        WriteCode(code)
    End Sub

    Public Sub WriteCodeFromRecord()
        WriteCode(CurrentRecord().sCode)
    End Sub

    Public Sub WriteStatusId(ByVal statusId As Integer)
        ' Index 2 is 4 bytes long like index 0, but it is keyed on lStatusID rather than
        ' lUniqueID.
        SetIndex(2, 4)
        KeyBuffer.WriteInt32(statusId, 0)
    End Sub

    Public Sub PutStatusId(ByVal statusId As Integer)
        WriteStatusId(statusId)
    End Sub

    ''' <summary>
    ''' Reads lStatusID, not lUniqueID, from the record held at the time of the call.
    ''' </summary>
    Public Sub WriteStatusIdFromRecord()
        WriteStatusId(CurrentRecord().lStatusID)
    End Sub

    ''' <summary>
    ''' Selects index 3 with length 10, matching the 10-byte sSLCode, and writes slCode raw from
    ''' offset 0.
    ''' </summary>
    Public Sub WriteSlCode(ByVal slCode As String)
        SetIndex(3, 10)
        KeyBuffer.WriteStringRaw(slCode, 0, 10)
    End Sub

    Public Sub PutSlCode(ByVal slCode As String)
        WriteSlCode(slCode)
    End Sub

    ''' <summary>
    ''' Reads sSLCode from the record held at the time of the call, so after SetRecord the key
    ''' follows the new record.
    ''' </summary>
    Public Sub WriteSlCodeFromRecord()
        WriteSlCode(CurrentRecord().sSLCode)
    End Sub

    ''' <summary>
    ''' Returns the held record itself, so setting its fields changes RecordBuffer directly. A
    ''' Write...FromRecord call is then needed to bring the matching key into line.
    ''' </summary>
    Public Function CurrentRecord() As DalleNex.IMTAPROJRecord
        CurrentRecord = _record
    End Function

    ''' <summary>
    ''' Only the record and RecordBuffer change here. KeyBuffer keeps the key that was last written
    ''' until a Write method runs.
    ''' </summary>
    Public Sub SetRecord(ByVal record As DalleNex.IMTAPROJRecord)
        ' CType throws InvalidCastException unless record is a ProjectRecord.
        _record = CType(record, ProjectRecord)
        RecordBuffer = _record._recordBuffer2
    End Sub

End Class
#End Region
