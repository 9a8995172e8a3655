' Wraps the supplier payment batch table. CISTransactionFile owns one CisPaymentRecord, binds that
' record's buffer as the table's RecordBuffer, and keeps a separate KeyBuffer that the Write*
' methods fill for indexes 0 to 4. Every opening path runs Init first to build the record and both
' buffers, then opens the table, then seeds the index 0 key from the current record. Put* methods
' forward to the matching Write* method, and the *FromRecord methods take their key values from
' CurrentRecord. ReIndex rebuilds the table by passing it to CompactInto together with a second
' instance of the same class.
Option Strict On
Option Explicit On

''' <summary>Class for handling the supplier payment batch file</summary>
Friend NotInheritable Class CISTransactionFile : Inherits TableBase
    ''' <summary>The payment record</summary>
    ''' <remarks></remarks>
    Private moRec As CisPaymentRecord
    ''' <summary>Default constructor</summary>
    ''' <remarks></remarks>
    Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287122750)
        ' Only this constructor stops after Init: the table is not opened and no key is seeded, so
        ' OpenWithTransaction or another opening call has to follow before the object is used.
        Init(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287122750)
        Init(sPath, btrOpen.Normal)
        ' Init runs first so the folder path, open mode and both buffers are already in place when
        ' OpenTable is called.
        OpenTable()
        ' The record was just created by Init, so this seeds index 0 with the payment batch number
        ' held in that fresh buffer.
        WritePaymentBatchFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287122750)
        Init(sPath, eOpenMode)
        OpenTable()
        WritePaymentBatchFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="sPrefix">prefix for table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        ' A non-empty prefix replaces the default table name entirely; an empty one falls back to
        ' the default, and a Nothing prefix raises a NullReferenceException on Length.
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287122750)
        End If
        Init(sPath, eOpenMode)
        OpenTable()
        WritePaymentBatchFromRecord()
    End Sub
    ''' <summary>Return the record table name used to configure this object</summary>
    ''' <value></value>
    ''' <returns>The table name</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property TableName() As String
        Get
            ' Returns the default name even when a prefix has replaced _fileName.
            TableName = ResourceStrings.Lookup(1287122750)
        End Get
    End Property
    ''' <summary>Rebuild the table and its indexes</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ReIndex() As Boolean
        ' When the current file name starts with the looked-up string, Zap runs first. A file is
        ' then created under a second name, and the result is whatever CompactInto reports for
        ' this table and a new instance opened on that name in the same folder and open mode.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287122703))
        'Re-index the table
        ReIndex = CompactInto(Me, New CISTransactionFile(GetFolderPath(), ResourceStrings.Lookup(1287122703), _openMode), ResourceStrings.Lookup(1287122703))
    End Function
#Region "Private Functions"
    ''' <summary>Init table variables</summary>
    ''' <param name="sArgPath">The full path to the file</param>
    ''' <param name="btOpen">How to open the table</param>
    ''' <remarks></remarks>
    Private Sub Init(ByVal sArgPath As String, ByVal btOpen As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287122714)
        moRec = New CisPaymentRecord
        RecordBuffer = moRec._recordBuffer2
        ' The key buffer starts at 4 bytes, the length of index 0; each Write* method passes its
        ' own index length to SetIndex before writing.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 4) 'Create simple key def
        SetFolderPath(sArgPath)
        _openMode = btOpen
    End Sub
#End Region

#Region "Public Meths"
    ''' <summary>Open the table within a transaction</summary>
    Friend Function OpenWithTransaction(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
        ' The suffix is appended only when the path does not already end with it, so both forms of
        ' the path give the same result.
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287122750)
        End If
        Init(sPath, eOpenMode)
        ' The open result is returned, but the index 0 key is seeded afterwards whether or not the
        ' open succeeded.
        OpenWithTransaction = OpenWithModeAndTransaction(eOpenMode, eTrxID)
        WritePaymentBatchFromRecord()
    End Function

    Public Sub WritePaymentBatch(ByVal lPmtBatch As Integer)
        SetIndex(0S, 4L)
        KeyBuffer.WriteInt32(lPmtBatch, 0)
    End Sub

    Public Sub PutPaymentBatch(ByVal lPmtBatch As Integer)
        WritePaymentBatch(lPmtBatch)
    End Sub

    Public Sub WritePaymentBatchFromRecord()
        WritePaymentBatch(CurrentRecord().lPmtBatch)
    End Sub

    Public Sub WriteNamePaymentDate(ByVal lNamID As Integer, ByVal dPmtDate As Integer)
        ' Index 1 is 8 bytes: the name ID in bytes 0-3 followed by the payment date in bytes 4-7.
        SetIndex(1S, 8L)
        KeyBuffer.WriteInt32(lNamID, 0)
        KeyBuffer.WriteInt32(dPmtDate, 4)
    End Sub

    Public Sub PutNamePaymentDate(ByVal lNamID As Integer, ByVal dPmtDate As Integer)
        WriteNamePaymentDate(lNamID, dPmtDate)
    End Sub

    Public Sub WriteNamePaymentDateFromRecord()
        WriteNamePaymentDate(CurrentRecord().lNamID, CurrentRecord().dPmtDate)
    End Sub

    Public Sub WriteReturnPaymentDates(ByVal dRetDate As Integer, ByVal dPmtDate As Integer)
        ' Index 2 has the same 8-byte shape, with the return date first and the payment date
        ' second.
        SetIndex(2S, 8L)
        KeyBuffer.WriteInt32(dRetDate, 0)
        KeyBuffer.WriteInt32(dPmtDate, 4)
    End Sub

    Public Sub PutReturnPaymentDates(ByVal dRetDate As Integer, ByVal dPmtDate As Integer)
        WriteReturnPaymentDates(dRetDate, dPmtDate)
    End Sub

    Public Sub WriteReturnPaymentDatesFromRecord()
        WriteReturnPaymentDates(CurrentRecord().dRetDate, CurrentRecord().dPmtDate)
    End Sub

    Public Sub WritePaymentDate(ByVal dPmtDate As Integer)
        SetIndex(3S, 4L)
        KeyBuffer.WriteInt32(dPmtDate, 0)
    End Sub

    Public Sub PutPaymentDate(ByVal dPmtDate As Integer)
        WritePaymentDate(dPmtDate)
    End Sub

    Public Sub WritePaymentDateFromRecord()
        WritePaymentDate(CurrentRecord().dPmtDate)
    End Sub

    Public Sub WriteChequePrintedKey(ByVal lNamID As Integer, ByVal sChqPrinted As String, ByVal dPmtDate As Integer)
        ' Index 4 is 12 bytes: the name ID at 0-3, one character of sChqPrinted at 4, bytes 5-7
        ' not written here, and the payment date at 8-11. For example, name 12, flag "Y" and date
        ' 20 fill offsets 0, 4 and 8.
        SetIndex(4S, 12L)
        KeyBuffer.WriteInt32(lNamID, 0)
        KeyBuffer.WriteStringRaw(sChqPrinted, 4, 1)
        KeyBuffer.WriteInt32(dPmtDate, 8)
    End Sub

    Public Sub PutChequePrintedKey(ByVal lNamID As Integer, ByVal sChqPrinted As String, ByVal dPmtDate As Integer)
        WriteChequePrintedKey(lNamID, sChqPrinted, dPmtDate)
    End Sub

    Public Sub WriteChequePrintedKeyFromRecord()
        WriteChequePrintedKey(CurrentRecord().lNamID, CurrentRecord().sChqPrinted, CurrentRecord().dPmtDate)
    End Sub

    ''' <summary>Access the file record for creating and appending records</summary>
    Public Function CurrentRecord() As IMTACISTXRecord
        ' Returns the owned record itself, so setting its fields changes the same buffer that the
        ' table uses as RecordBuffer.
        CurrentRecord = moRec
    End Function

    Public Sub SetRecord(ByVal Value As IMTACISTXRecord)
        ' CType throws InvalidCastException for any other IMTACISTXRecord implementation, and a
        ' Nothing value fails on the next line. Rebinding RecordBuffer keeps the table and the
        ' record on one buffer. A later Init, run by OpenWithTransaction, replaces this record
        ' with a new one.
        moRec = CType(Value, CisPaymentRecord)
        RecordBuffer = moRec._recordBuffer2
    End Sub
#End Region

End Class
