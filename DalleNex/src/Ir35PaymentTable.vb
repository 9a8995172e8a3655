' Wraps the IR35 payment file with one Ir35PaymentRecord as the current row, whose buffer is also
' the table's RecordBuffer. Four composite indexes are reached through Write* methods. Each method
' passes the index number and total key length to SetIndex and packs several segments into
' KeyBuffer at their own offsets, which differ from the record's offsets. Opening runs initFile,
' then OpenTable or OpenWithModeAndTransaction, then fills key 0 from the blank record. ReIndex
' rebuilds the file by compacting it into a new one.
Option Strict Off
Option Explicit On

Friend NotInheritable Class Ir35PaymentTable
    Inherits TableBase

    Private _record As Ir35PaymentRecord 'structure to hold a record

    ''' <summary>
    ''' No file is opened and no key is filled here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120574)

        Call initFile(String.Empty, DalleNex.btrOpen.Normal)

    End Sub

    Public Sub New(ByVal sFilename As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120574)

        Call initFile(sFilename, DalleNex.btrOpen.Normal)

        Call OpenTable()
        Call WriteCurrentCurrencyPaymentBatch()
    End Sub

    Public Sub New(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120574)

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentCurrencyPaymentBatch()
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
            Me._fileName = ResourceStrings.Lookup(1287120574)
        End If

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentCurrencyPaymentBatch()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120574)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only for names with the looked-up prefix. Then a new file is created and
    ''' CompactInto copies into a second table opened on it in this folder and mode.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Me.Zap()
        End If

        Call CreateFile(ResourceStrings.Lookup(1287120527))
        ReIndex = CompactInto(Me, New Ir35PaymentTable(GetFolderPath(), ResourceStrings.Lookup(1287120527), Me._openMode), ResourceStrings.Lookup(1287120527))

    End Function

    Private Sub initFile(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287120538)
        _record = New Ir35PaymentRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The initial size of 10 matches key 0. Keys 1 and 2 pass 12, and key 3 passes 8, to
        ' SetIndex.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 10)

        Call SetFolderPath(sFilename)

        Me._openMode = OpenMode
    End Sub

    Friend Function OpenForTransaction(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean

        ' The suffix is appended only when missing, so a name already ending in it is kept.
        If Not sFilename.EndsWith(ResourceStrings.Lookup(1287122108)) Then sFilename = sFilename & ResourceStrings.Lookup(1287122108)

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120574)
        End If

        Call initFile(sFilename, OpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(OpenMode, TrxID)
        ' Runs even if the open returned False.
        Call WriteCurrentCurrencyPaymentBatch()

    End Function

    ''' <summary>
    ''' Key 0 packs the fields more tightly than the record does: sCurrent at 0, lPmtBatch at 4
    ''' (record offset 16) and iPmtAllocLine at 8 (record offset 20). Key bytes 1–3 are not written
    ''' here.
    ''' </summary>
    Public Sub WriteCurrencyPaymentBatch(ByVal sCurrent As String, ByVal lPmtBatch As Integer, ByVal iPmtAllocLine As Short)

        Call SetIndex(0, 10)
        Call Me.KeyBuffer.WriteStringRaw(sCurrent, 0, 1)
        Call Me.KeyBuffer.WriteInt32(lPmtBatch, 4)
        Call Me.KeyBuffer.WriteInt16(iPmtAllocLine, 8)

    End Sub

    Public Sub WriteCurrencyPaymentBatchValue(ByVal sCurrent As String, ByVal lPmtBatch As Integer, ByVal iPmtAllocLine As Short)

        Call WriteCurrencyPaymentBatch(sCurrent, lPmtBatch, iPmtAllocLine)

    End Sub

    Public Sub WriteCurrentCurrencyPaymentBatch()

        ' Each getter call returns the same _record, so all three segments come from one row.
        Call WriteCurrencyPaymentBatch(Me.GetIr35PaymentRecord().sCurrent, Me.GetIr35PaymentRecord().lPmtBatch, Me.GetIr35PaymentRecord().iPmtAllocLine)

    End Sub

    ''' <summary>
    ''' Key 1 is three Int32 values in order, lSubmitYear 0–3, lTrxBatch 4–7 and dDate 8–11. For
    ''' example, values 7, 15 and 300 land at offsets 0, 4 and 8.
    ''' </summary>
    Public Sub WriteSubmitYearTrxBatchDate(ByVal lSubmitYear As Integer, ByVal lTrxBatch As Integer, ByVal dDate As Integer)

        Call SetIndex(1, 12)
        Call Me.KeyBuffer.WriteInt32(lSubmitYear, 0)
        Call Me.KeyBuffer.WriteInt32(lTrxBatch, 4)
        Call Me.KeyBuffer.WriteInt32(dDate, 8)

    End Sub

    Public Sub WriteSubmitYearTrxBatchDateValue(ByVal lSubmitYear As Integer, ByVal lTrxBatch As Integer, ByVal dDate As Integer)

        Call WriteSubmitYearTrxBatchDate(lSubmitYear, lTrxBatch, dDate)

    End Sub

    Public Sub WriteCurrentSubmitYearTrxBatchDate()

        Call WriteSubmitYearTrxBatchDate(Me.GetIr35PaymentRecord().lSubmitYear, Me.GetIr35PaymentRecord().lTrxBatch, Me.GetIr35PaymentRecord().dDate)

    End Sub

    ''' <summary>
    ''' Key 2 mixes types: an Int32 tax year at 0, an Int16 period at 4, a 2-character type at 6–7
    ''' and an Int32 date at 8, totalling 12.
    ''' </summary>
    Public Sub WriteTaxYearPeriodTypeDate(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer)

        Call SetIndex(2, 12)
        Call Me.KeyBuffer.WriteInt32(lTaxYear, 0)
        Call Me.KeyBuffer.WriteInt16(iPeriod, 4)
        Call Me.KeyBuffer.WriteStringRaw(sType, 6, 2)
        Call Me.KeyBuffer.WriteInt32(dDate, 8)

    End Sub

    Public Sub WriteTaxYearPeriodTypeDateValue(ByVal lTaxYear As Integer, ByVal iPeriod As Short, ByVal sType As String, ByVal dDate As Integer)

        Call WriteTaxYearPeriodTypeDate(lTaxYear, iPeriod, sType, dDate)

    End Sub

    Public Sub WriteCurrentTaxYearPeriodTypeDate()

        Call WriteTaxYearPeriodTypeDate(Me.GetIr35PaymentRecord().lTaxYear, Me.GetIr35PaymentRecord().iPeriod, Me.GetIr35PaymentRecord().sType, Me.GetIr35PaymentRecord().dDate)

    End Sub

    ''' <summary>
    ''' Key 3 is the last two segments of key 1, batch then date, moved to offsets 0 and 4, 8 bytes
    ''' in all.
    ''' </summary>
    Public Sub WriteTrxBatchDate(ByVal lTrxBatch As Integer, ByVal dDate As Integer)

        Call SetIndex(3, 8)
        Call Me.KeyBuffer.WriteInt32(lTrxBatch, 0)
        Call Me.KeyBuffer.WriteInt32(dDate, 4)

    End Sub

    Public Sub WriteTrxBatchDateValue(ByVal lTrxBatch As Integer, ByVal dDate As Integer)

        Call WriteTrxBatchDate(lTrxBatch, dDate)

    End Sub

    Public Sub WriteCurrentTrxBatchDate()

        Call WriteTrxBatchDate(Me.GetIr35PaymentRecord().lTrxBatch, Me.GetIr35PaymentRecord().dDate)

    End Sub

    Public Function GetIr35PaymentRecord() As DalleNex.IMTAIR35PRecord
        GetIr35PaymentRecord = _record
    End Function

    Public Sub SetIr35PaymentRecord(ByVal Entity As DalleNex.IMTAIR35PRecord)
        ' Throws InvalidCastException for any other implementation. The key buffer is not
        ' refreshed from the new record.
        _record = DirectCast(Entity, Ir35PaymentRecord)
        Me.RecordBuffer = _record._recordBuffer2
    End Sub
End Class
