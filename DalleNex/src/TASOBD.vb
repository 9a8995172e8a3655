Option Strict Off
Option Explicit On

''' <summary>Class for handling the sales order detail table</summary>
''' <remarks></remarks>
Friend NotInheritable Class SalesOrderDetailFile
    Inherits TableBase

    ''' <summary>The sales order detail record</summary>
    ''' <remarks></remarks>
    Private moRec As SalesOrderDetailRecord
    ''' <summary>Default constructor</summary>
    ''' <remarks></remarks>
    Sub New()
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287124689)
        ' Only prepares the buffers, folder path and open mode. The table is not opened and no key
        ' is built here.
        Init(String.Empty, btrOpen.Normal)
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287124689)
        Init(sPath, btrOpen.Normal)
        OpenTable()
        ' Opening comes first. Index 0 is then selected and filled from the blank record made in
        ' Init, so a new instance starts on index 0.
        WriteOrderLineKeyFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        _fileName = ResourceStrings.Lookup(1287124689)
        Init(sPath, eOpenMode)
        OpenTable()
        WriteOrderLineKeyFromRecord()
    End Sub
    ''' <summary>Constructor</summary>
    ''' <param name="sPath">path to table</param>
    ''' <param name="sPrefix">prefix for table</param>
    ''' <param name="eOpenMode">How to open the table</param>
    ''' <remarks></remarks>
    Sub New(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen)
        MyBase.New()
        ' An empty prefix falls back to the default file name. sPrefix must not be Nothing,
        ' because its Length is read directly.
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287124689)
        End If
        Init(sPath, eOpenMode)
        OpenTable()
        WriteOrderLineKeyFromRecord()
    End Sub
    ''' <summary>Return the record table name used to configure this object</summary>
    ''' <value></value>
    ''' <returns>The table name</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property TableName() As String
        Get
            TableName = ResourceStrings.Lookup(1287124689)
        End Get
    End Property
    ''' <summary>Rebuild the table and its indexes</summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ReIndex() As Boolean
        ' Zap runs only when the current file name starts with that lookup string. The data is
        ' then compacted into a new instance named by the other lookup.
        If _fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Zap()
        End If
        CreateFile(ResourceStrings.Lookup(1287124641))
        'Re-index the table
        ReIndex = CompactInto(Me, New SalesOrderDetailFile(GetFolderPath(), ResourceStrings.Lookup(1287124641), _openMode), ResourceStrings.Lookup(1287124641))
    End Function
#Region "Private Functions"
    ''' <summary>Init table variables</summary>
    ''' <param name="sArgPath">The full path to the file</param>
    ''' <param name="btOpen">How to open the table</param>
    ''' <remarks></remarks>
    Private Sub Init(ByVal sArgPath As String, ByVal btOpen As btrOpen)
        _keyPrefix = ResourceStrings.Lookup(1287124671)
        moRec = New SalesOrderDetailRecord
        RecordBuffer = moRec._recordBuffer2
        ' Sized for index 0: a 4-byte order number plus a 2-byte line. Every other key passes its
        ' own length to SetIndex before writing.
        KeyBuffer = New RecordBuffer(_keyPrefix & CStr(0), 6) 'Create simple key def
        SetFolderPath(sArgPath)
        _openMode = btOpen
    End Sub
#End Region

#Region "Public Meths"
    ''' <summary>Open the table within a transaction</summary>
    Friend Function OpenWithTransaction(ByVal sPath As String, ByVal sPrefix As String, ByVal eOpenMode As btrOpen, ByVal eTrxID As TransactionIds) As Boolean
        ' The lookup string is appended only when it is missing, so it is never doubled.
        If Not sPath.EndsWith(ResourceStrings.Lookup(1287122108)) Then
            sPath &= ResourceStrings.Lookup(1287122108)
        End If
        If sPrefix.Length > 0 Then
            _fileName = sPrefix
        Else
            _fileName = ResourceStrings.Lookup(1287124689)
        End If
        Init(sPath, eOpenMode)
        OpenWithTransaction = OpenWithModeAndTransaction(eOpenMode, eTrxID)
        WriteOrderLineKeyFromRecord()
    End Function

    Public Sub WriteOrderLineKey(ByVal lSONum As Integer, ByVal iLine As Short)
        SetIndex(0S, 6L)
        KeyBuffer.WriteInt32(lSONum, 0)
        KeyBuffer.WriteInt16(iLine, 4)
    End Sub

    Public Sub PutOrderLineKey(ByVal lSONum As Integer, ByVal iLine As Short)
        WriteOrderLineKey(lSONum, iLine)
    End Sub

    Public Sub WriteOrderLineKeyFromRecord()
        WriteOrderLineKey(CurrentRecord().lSONum, CurrentRecord().iLine)
    End Sub

    Public Sub WritePartCode(ByVal sPCode As String)
        SetIndex(1S, 20L)
        KeyBuffer.WriteStringRaw(sPCode, 0, 20)
    End Sub

    Public Sub PutPartCode(ByVal sPCode As String)
        WritePartCode(sPCode)
    End Sub

    Public Sub WritePartCodeFromRecord()
        WritePartCode(CurrentRecord().sPCode)
    End Sub

    Public Sub WriteCompleteAndPartCode(ByVal sComplete As String, ByVal sPCode As String)
        ' Index 2 is 21 bytes: the 1-byte complete flag at 0, then the 20-byte part code at 1.
        SetIndex(2S, 21L)
        KeyBuffer.WriteStringRaw(sComplete, 0, 1)
        KeyBuffer.WriteStringRaw(sPCode, 1, 20)
    End Sub

    Public Sub PutCompleteAndPartCode(ByVal sComplete As String, ByVal sPCode As String)
        WriteCompleteAndPartCode(sComplete, sPCode)
    End Sub

    Public Sub WriteCompleteAndPartCodeFromRecord()
        WriteCompleteAndPartCode(CurrentRecord().sComplete, CurrentRecord().sPCode)
    End Sub

    Public Sub WriteBinNumber(ByVal sBinNum As String)
        SetIndex(3S, 10L)
        KeyBuffer.WriteStringRaw(sBinNum, 0, 10)
    End Sub

    Public Sub PutBinNumber(ByVal sBinNum As String)
        WriteBinNumber(sBinNum)
    End Sub

    Public Sub WriteBinNumberFromRecord()
        WriteBinNumber(CurrentRecord().sBinNum)
    End Sub

    ''' <summary>Access the file record for creating and appending records</summary>
    Public Function CurrentRecord() As IMTASOBDRecord
        ' Returns the held record itself, not a copy.
        CurrentRecord = moRec
    End Function

    Public Sub SetRecord(ByVal Value As IMTASOBDRecord)
        ' CType throws if Value is another implementation of the interface. RecordBuffer is
        ' rebound so that table operations use the new record.
        moRec = CType(Value, SalesOrderDetailRecord)
        RecordBuffer = moRec._recordBuffer2
    End Sub
#End Region

End Class
