' Wraps the sales invoice file with one SalesInvoiceRecord as the current row, whose 1080-byte
' buffer is also the table's RecordBuffer. Five indexes are reached through Write* methods. Each
' method passes its index number and key length to SetIndex and packs fields from the record into
' KeyBuffer at offsets of its own. The *Value forms only forward, and the WriteCurrent* forms read
' the current record. Opening runs initFile, then OpenTable or OpenWithModeAndTransaction, then
' fills key 0. ReIndex rebuilds the file by compacting it into a newly created one.
Option Strict Off
Option Explicit On

Friend NotInheritable Class SalesInvoiceTable
    Inherits TableBase

    Private _record As SalesInvoiceRecord


    ''' <summary>
    ''' Only sets up state: the file stays unopened and no key is filled.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120629)

        Call initFile(String.Empty, DalleNex.btrOpen.Normal)

    End Sub

    Public Sub New(ByVal sFilename As String)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120629)

        Call initFile(sFilename, DalleNex.btrOpen.Normal)

        Call OpenTable()
        Call WriteCurrentPmsOrderInvoice()
    End Sub

    Public Sub New(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        MyBase.New()
        Me._fileName = ResourceStrings.Lookup(1287120629)

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentPmsOrderInvoice()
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
            Me._fileName = ResourceStrings.Lookup(1287120629)
        End If

        Call initFile(sFilename, OpenMode)

        Call OpenTable()
        Call WriteCurrentPmsOrderInvoice()
    End Sub

    Public Overrides ReadOnly Property TableName() As String
        Get
            Return ResourceStrings.Lookup(1287120629)
        End Get
    End Property

    ''' <summary>
    ''' Zap runs only when the name starts with the looked-up prefix. A new file is then created and
    ''' CompactInto copies into a second SalesInvoiceTable opened on it in this folder and mode, and
    ''' its result is returned.
    ''' </summary>
    Public Overrides Function ReIndex() As Boolean

        If Me._fileName.StartsWith(ResourceStrings.Lookup(1287122123)) Then
            Call Me.Zap()
        End If

        Call CreateFile(ResourceStrings.Lookup(1287120581))
        ReIndex = CompactInto(Me, New SalesInvoiceTable(GetFolderPath(), ResourceStrings.Lookup(1287120581), Me._openMode), ResourceStrings.Lookup(1287120581))

    End Function

    Private Sub initFile(ByVal sFilename As String, ByVal OpenMode As DalleNex.btrOpen)
        Me._keyPrefix = ResourceStrings.Lookup(1287120595)
        _record = New SalesInvoiceRecord
        Me.RecordBuffer = _record._recordBuffer2
        ' The initial 12 bytes fit key 0. The other keys pass their own lengths to SetIndex: 4 for
        ' key 1, 20 for keys 2 and 3, and 8 for key 4.
        Me.KeyBuffer = New RecordBuffer(Me._keyPrefix & CStr(0), 12)

        Call SetFolderPath(sFilename)

        Me._openMode = OpenMode
    End Sub


    Friend Function OpenForTransaction(ByVal sFilename As String, ByVal TableName As String, ByVal OpenMode As DalleNex.btrOpen, ByVal TrxID As TransactionIds) As Boolean

        ' The suffix is appended only when missing, so it is never doubled.
        If Not sFilename.EndsWith(ResourceStrings.Lookup(1287122108)) Then sFilename = sFilename & ResourceStrings.Lookup(1287122108)

        If TableName.Length > 0 Then
            Me._fileName = TableName
        Else
            Me._fileName = ResourceStrings.Lookup(1287120629)
        End If

        Call initFile(sFilename, OpenMode)
        OpenForTransaction = OpenWithModeAndTransaction(OpenMode, TrxID)
        ' Runs whether or not the open succeeded.
        Call WriteCurrentPmsOrderInvoice()

    End Function

    ''' <summary>
    ''' Key 0 packs sPMS at 0–3, lOrdNum at 4–7 and lInvNum at 8–11. Order number comes before
    ''' invoice number here, while the record stores the invoice number at 8 and the order number at
    ''' 16.
    ''' </summary>
    Public Sub WritePmsOrderInvoice(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal lInvNum As Integer)

        Call SetIndex(0, 12)
        Call Me.KeyBuffer.WriteStringRaw(sPMS, 0, 4)
        Call Me.KeyBuffer.WriteInt32(lOrdNum, 4)
        Call Me.KeyBuffer.WriteInt32(lInvNum, 8)

    End Sub

    Public Sub WritePmsOrderInvoiceValue(ByVal sPMS As String, ByVal lOrdNum As Integer, ByVal lInvNum As Integer)

        Call WritePmsOrderInvoice(sPMS, lOrdNum, lInvNum)

    End Sub

    Public Sub WriteCurrentPmsOrderInvoice()

        ' All three getter calls return the same _record, so the segments come from one row.
        Call WritePmsOrderInvoice(Me.GetSalesInvoiceRecord().sPMS, Me.GetSalesInvoiceRecord().lOrdNum, Me.GetSalesInvoiceRecord().lInvNum)

    End Sub

    ''' <summary>
    ''' Key 1 is the batch number alone as an Int32, 4 bytes.
    ''' </summary>
    Public Sub WriteBatch(ByVal lBatch As Integer)

        Call SetIndex(1, 4)
        Call Me.KeyBuffer.WriteInt32(lBatch, 0)

    End Sub

    Public Sub WriteBatchValue(ByVal lBatch As Integer)

        Call WriteBatch(lBatch)

    End Sub

    Public Sub WriteCurrentBatch()

        Call WriteBatch(Me.GetSalesInvoiceRecord().lBatch)

    End Sub

    ''' <summary>
    ''' Key 2 is sPMS at 0–3, the 12-character sCode at 4–15 and the invoice number at 16–19, 20
    ''' bytes in all.
    ''' </summary>
    Public Sub WritePmsCodeInvoice(ByVal sPMS As String, ByVal sCode As String, ByVal lInvNum As Integer)

        Call SetIndex(2, 20)
        Call Me.KeyBuffer.WriteStringRaw(sPMS, 0, 4)
        Call Me.KeyBuffer.WriteStringRaw(sCode, 4, 12)
        Call Me.KeyBuffer.WriteInt32(lInvNum, 16)

    End Sub

    Public Sub WritePmsCodeInvoiceValue(ByVal sPMS As String, ByVal sCode As String, ByVal lInvNum As Integer)

        Call WritePmsCodeInvoice(sPMS, sCode, lInvNum)

    End Sub

    Public Sub WriteCurrentPmsCodeInvoice()

        Call WritePmsCodeInvoice(Me.GetSalesInvoiceRecord().sPMS, Me.GetSalesInvoiceRecord().sCode, Me.GetSalesInvoiceRecord().lInvNum)

    End Sub

    ''' <summary>
    ''' Key 3 is the 12-character market code at 0–11, then the batch date at 12 and the batch at
    ''' 16, totalling 20.
    ''' </summary>
    Public Sub WriteMarketDateBatch(ByVal sMarketCode As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)

        Call SetIndex(3, 20)
        Call Me.KeyBuffer.WriteStringRaw(sMarketCode, 0, 12)
        Call Me.KeyBuffer.WriteInt32(dBatchDate, 12)
        Call Me.KeyBuffer.WriteInt32(lBatch, 16)

    End Sub

    Public Sub WriteMarketDateBatchValue(ByVal sMarketCode As String, ByVal dBatchDate As Integer, ByVal lBatch As Integer)

        Call WriteMarketDateBatch(sMarketCode, dBatchDate, lBatch)

    End Sub

    Public Sub WriteCurrentMarketDateBatch()

        Call WriteMarketDateBatch(Me.GetSalesInvoiceRecord().sMarketCode, Me.GetSalesInvoiceRecord().dBatchDate, Me.GetSalesInvoiceRecord().lBatch)

    End Sub

    ''' <summary>
    ''' Key 4 is the 4-character salesperson code, then dBatchDate at 4–7. It keys on the batch
    ''' date, not the invoice date.
    ''' </summary>
    Public Sub WriteSalesPersonDate(ByVal sSlsp As String, ByVal dBatchDate As Integer)

        Call SetIndex(4, 8)
        Call Me.KeyBuffer.WriteStringRaw(sSlsp, 0, 4)
        Call Me.KeyBuffer.WriteInt32(dBatchDate, 4)

    End Sub

    Public Sub WriteSalesPersonDateValue(ByVal sSlsp As String, ByVal dBatchDate As Integer)

        Call WriteSalesPersonDate(sSlsp, dBatchDate)

    End Sub

    Public Sub WriteCurrentSalesPersonDate()

        Call WriteSalesPersonDate(Me.GetSalesInvoiceRecord().sSlsp, Me.GetSalesInvoiceRecord().dBatchDate)

    End Sub


    Public Function GetSalesInvoiceRecord() As DalleNex.IMTAHLINRecord
        GetSalesInvoiceRecord = _record
    End Function

    Public Sub SetSalesInvoiceRecord(ByVal Entity As DalleNex.IMTAHLINRecord)
        ' Throws InvalidCastException for any other implementation. RecordBuffer now points at the
        ' new record's buffer, but KeyBuffer keeps whatever key it held.
        _record = DirectCast(Entity, SalesInvoiceRecord)
        Me.RecordBuffer = _record._recordBuffer2
    End Sub

End Class
