' Wraps the financial statement calculation file with one FinStmtCalcRecord as its current row,
' whose buffer is also the table's RecordBuffer. Opening goes through initFile and then OpenTable
' or OpenWithModeAndTransaction. After that, the single name-and-line key is filled from the
' current record. ReIndex rebuilds the file by compacting it into a newly created file opened
' through a second instance of this class.
Option Strict Off
Option Explicit On

Friend NotInheritable Class FinStmtCalcTable
    Inherits TableBase

    Private _record As FinStmtCalcRecord 'structure to hold a record

    ''' <summary>
    ''' Only sets up state: the file is not opened and no key is written.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120170)

        Call initFile(String.Empty, DalleNex.btrOpen.Normal)

    End Sub

    Public Sub New(ByVal sFilename As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120170)

        Call initFile(sFilename, DalleNex.btrOpen.Normal)

        Call OpenTable()
        Call WriteCurrentNameAndLine()
    End Sub

    Public Sub New(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120170)

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentNameAndLine()
    End Sub

    ''' <summary>
    ''' An empty TableName falls back to the default name, while a Nothing TableName throws at
    ''' .Length.
    ''' </summary>
    Public Sub New(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120170)
        End If

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentNameAndLine()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120170)
        End Get
    End Property

    ''' <summary>
    ''' Zap is called only when the file name starts with the looked-up prefix. Then a fresh file is
    ''' created and CompactInto copies into a new instance opened in the same folder and mode, and
    ''' its result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Me.Zap()
        End If

        Call CreateFile(ResourceStrings.Lookup(1287120187))
        ReIndex = CompactInto(Me, New FinStmtCalcTable(GetFolderPath(), ResourceStrings.Lookup(1287120187), Me._openMode), ResourceStrings.Lookup(1287120187))

    End Function

    Private Sub initFile(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287120150)
        _record = New FinStmtCalcRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The key buffer is sized for the only key, 14 bytes.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 14)

        Call SetFolderPath(sFilename)

        Me._openMode = OpenMode
    End Sub

    Friend Function OpenForTransaction(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean

        ' The suffix is added only when absent.
        If Not sFilename.EndsWith(ResourceStrings.Lookup(1287122108)) Then sFilename = sFilename & ResourceStrings.Lookup(1287122108)

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120170)
        End If

        Call initFile(sFilename, OpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(OpenMode, TrxID)
        ' Fills the key even when the open returned False.
        Call WriteCurrentNameAndLine()

    End Function

    ''' <summary>
    ''' Key 0 holds sName as 10 characters at 0–9 and iLine as an Int16 at 12–13, 14 bytes in all.
    ''' This method does not write key bytes 10–11.
    ''' </summary>
    Public Sub WriteNameAndLine(ByVal sName As String, ByVal iLine As Short)

        Call SetIndex(0, 14)
        Call Me.KeyBuffer.WriteStringRaw(sName, 0, 10)
        Call Me.KeyBuffer.WriteInt16(iLine, 12)

    End Sub

    Public Sub WriteNameAndLineValue(ByVal sName As String, ByVal iLine As Short)

        Call WriteNameAndLine(sName, iLine)

    End Sub

    Public Sub WriteCurrentNameAndLine()

        Call WriteNameAndLine(Me.GetFinStmtCalcRecord().sName, Me.GetFinStmtCalcRecord().iLine)

    End Sub

    Public Function GetFinStmtCalcRecord() As DalleNex.IMTAFNSCRRecord
        GetFinStmtCalcRecord = _record
    End Function

    Public Sub SetFinStmtCalcRecord(ByVal Entity As DalleNex.IMTAFNSCRRecord)
        ' Throws InvalidCastException for any other implementation. KeyBuffer is not refreshed, so
        ' the old key stays until WriteCurrentNameAndLine runs.
        _record = DirectCast(Entity, FinStmtCalcRecord)
        Me.RecordBuffer = _record._recordBuffer2
    End Sub
End Class
