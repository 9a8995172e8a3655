''' <summary>
''' Table class for the bank transaction file (IMTW441).
''' </summary>
Friend NotInheritable Class BankTransactionTable
    Inherits TableBase

#Region "Private Members"
    ''' <summary>
    ''' Holds the current record. Initialise and SetRecord both replace it and repoint bsRecordBase
    ''' at its buffer, so base-class I/O always goes through this object.
    ''' </summary>
    Private moRecord As BankTransactionRecord
#End Region

#Region "Initialize and finalize"
    ''' <summary>
    ''' Only names, buffers and an empty path are set here. No file is opened and no key is built,
    ''' unlike the constructors that take a path.
    ''' </summary>
    Public Sub New()
        sFileName = StringLookup.GetString(1401997150)
        Call Initialise(String.Empty, btrOpen.Normal)
    End Sub

    Public Sub New(ByVal ClientDBPath As String)
        sFileName = StringLookup.GetString(1401997150)
        Call Initialise(ClientDBPath, btrOpen.Normal)
        ' The file is opened before the key is built. SetKeyFromRecord then copies the bank
        ' reference of the freshly created record into the key buffer.
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        sFileName = StringLookup.GetString(1401997150)
        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Sub New(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen)
        ' An empty FileName falls back to the default looked-up name. A Nothing FileName throws on
        ' .Length.
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401997150)
        End If

        Call Initialise(ClientDBPath, OpenMode)
        Call OpenFile()
        Call SetKeyFromRecord()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return StringLookup.GetString(1401997150)
        End Get
    End Property

    ''' <summary>
    ''' This method re-indexes a given table in a target location with the new index.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean
        ' If the file is a temp file then it is best idea to zap the records otherwise while moving
        'we will eventualy reach maximum file record count.
        If sFileName.StartsWith(StringLookup.GetString(1402005094)) Then Call Zap()

        ' One looked-up string is used as the index to delete, as the file name of the target
        ' BankTransactionTable and as the name given to MoveRecords. ReIndex returns MoveRecords'
        ' result.
        Call DeleteIndex(StringLookup.GetString(1401997167)) 'delete the current index.
        'recreate the index.
        ReIndex = MoveRecords(Me, New BankTransactionTable(GetDBPath(), StringLookup.GetString(1401997167), geOpenMode), StringLookup.GetString(1401997167))
    End Function

    Private Sub Initialise(ByVal ClientDBPath As String, ByVal OpenMode As btrOpen)
        FILE_NAME = StringLookup.GetString(1401997182)
        moRecord = New BankTransactionRecord
        bsRecordBase = moRecord.oBuf
        ' The key buffer, named FILE_NAME followed by "0", is 34 bytes, while SetKeyFields
        ' declares a 32-byte key. The bank reference therefore fills bytes 0-31 and the last two
        ' bytes are spare.
        m_recDataBuffer = New RecordBuffer(FILE_NAME & CStr(0), 34)
        SetDBPath(ClientDBPath)
        geOpenMode = OpenMode
    End Sub

    Friend Function OpenWithTransaction(ByVal ClientDBPath As String, ByVal FileName As String, ByVal OpenMode As btrOpen, ByVal TrxID As eTrxIDs) As Boolean
        ' The looked-up suffix is appended only when the path does not already end with it.
        If Not ClientDBPath.EndsWith(StringLookup.GetString(1402005009)) Then
            ClientDBPath &= StringLookup.GetString(1402005009)
        End If
        If FileName.Length > 0 Then
            sFileName = FileName
        Else
            sFileName = StringLookup.GetString(1401997150)
        End If
        Call Initialise(ClientDBPath, OpenMode)
        ' OpenFile's result is returned, but the key is rebuilt from the record even when the open
        ' fails.
        OpenWithTransaction = OpenFile(OpenMode, TrxID)
        Call SetKeyFromRecord()
    End Function

#End Region

#Region "Key Methods"

    Public Sub SetKeyFields(ByVal sBankRef As String)
        ' Key 0 is the bank reference alone, 32 bytes wide, the same width as sBankRef at record
        ' bytes 120-151. A reference of 40 characters is cut to the 32 the field allows by
        ' SetString.
        SetKeyInfo(0, 32)
        m_recDataBuffer.SetString(sBankRef, 0, 32)
    End Sub

    Public Sub SetKeyFieldsAlias(ByVal sBankRef As String)
        SetKeyFields(sBankRef)
    End Sub

    Public Sub SetKeyFromRecord()
        ' The key is taken from the current record's bank reference. After SetRecord or editing
        ' sBankRef, call this again to keep the key in step.
        SetKeyFields(GetRecord().sBankRef)
    End Sub

    Public Function GetRecord() As IMTW441Record
        GetRecord = moRecord
    End Function

    Public Sub SetRecord(ByVal Record As IMTW441Record)
        ' CType throws InvalidCastException unless the record is a BankTransactionRecord.
        ' bsRecordBase is repointed so the base class reads and writes the new buffer.
        moRecord = CType(Record, BankTransactionRecord)
        bsRecordBase = moRecord.oBuf
    End Sub

#End Region

End Class

''' <summary>
''' Record of the bank transaction file (IMTW441).
''' </summary>
Friend NotInheritable Class BankTransactionRecord
    Inherits RecordBase
    Implements IMTW441Record

    Public Sub New()
        ' The 153 bytes are laid out as: batch 0-3, batch date 4-7, code 8-17, source 18-19,
        ' transaction reference 20-51, description 52-111, amount 112-119, bank reference 120-151
        ' and reconciled flag 152.
        oBuf = New RecordBuffer(StringLookup.GetString(1401997134), 153)
    End Sub

    Public Property lBatch() As Integer Implements IMTW441Record.lBatch
        Get
            Return oBuf.GetInteger(0)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 0)
        End Set
    End Property

    Public Property dBatchDate() As Integer Implements IMTW441Record.dBatchDate
        Get
            Return oBuf.GetInteger(4)
        End Get
        Set(ByVal value As Integer)
            oBuf.SetValue(value, 4)
        End Set
    End Property

    Public Property sCode() As String Implements IMTW441Record.sCode
        Get
            Return oBuf.GetString(8, 10)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 8, 10)
        End Set
    End Property

    Public Property sSource() As String Implements IMTW441Record.sSource
        Get
            Return oBuf.GetString(18, 2)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 18, 2)
        End Set
    End Property

    Public Property sTrxRef() As String Implements IMTW441Record.sTrxRef
        Get
            Return oBuf.GetString(20, 32)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 20, 32)
        End Set
    End Property

    Public Property sDesc() As String Implements IMTW441Record.sDesc
        Get
            Return oBuf.GetString(52, 60)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 52, 60)
        End Set
    End Property

    ''' <summary>
    ''' The amount has the eight bytes from offset 112 up to the bank reference at 120.
    ''' </summary>
    Public Property cAmt() As Decimal Implements IMTW441Record.cAmt
        Get
            Return oBuf.GetDecimal(112)
        End Get
        Set(ByVal value As Decimal)
            oBuf.SetValue(value, 112)
        End Set
    End Property

    Public Property sBankRef() As String Implements IMTW441Record.sBankRef
        Get
            Return oBuf.GetString(120, 32)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 120, 32)
        End Set
    End Property

    Public Property sReconciled() As String Implements IMTW441Record.sReconciled
        Get
            ' The reconciled flag is the single last byte, 152, so any longer value written to it
            ' is limited to one character by the length 1.
            Return oBuf.GetString(152, 1)
        End Get
        Set(ByVal value As String)
            oBuf.SetString(value, 152, 1)
        End Set
    End Property

    Public Function Clone() As IMTW441Record Implements IMTW441Record.Clone
        ' The clone gets its own buffer from New, and the bytes are copied into it. Changes to the
        ' clone do not touch this record's buffer object.
        Dim oClone As New BankTransactionRecord
        oClone.oBuf.CopyFrom(oBuf)
        Clone = oClone
    End Function

    Public Function RecordLength() As Integer
        Return oBuf.GetLength()
    End Function

End Class
