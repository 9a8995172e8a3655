' Pairs a PaymentAllocTable with one PaymentAllocRecord holding a pay batch and an invoice batch,
' exposed as IPaymentInvoiceLinkTable. Three key paths are offered: pay batch alone (key 0), the
' pay and invoice pair (key 1) and invoice batch alone (key 2). Each path has a numbered and a
' named method that make the same table call. The Find methods move the table and then retake the
' record from CurrentRecord. Insert sets a clone of a record on the table and refetches, and Clone
' copies the record buffer into a fresh, unopened instance.
Imports BTRCOMLib

#Region " MILANIX3PMT Class "
Public Class MILANIX3PMT
    Implements IPaymentInvoiceLinkTable

#Region " Class Constructor "
    ''' <summary>
    ''' Builds the table, then casts its current record. A failure in either step is rethrown and no
    ''' instance results.
    ''' </summary>
    Public Sub New()
        Try
            Table = New PaymentAllocTable
            _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " IPaymentInvoiceLinkTable Interface "

    ' Fields
    Public Property lPayBatch() As Integer Implements IPaymentInvoiceLinkTable.lPayBatch
        Get
            ' Both properties read and write the held record only; the file changes only through
            ' Update or Insert.
            lPayBatch = _paymentAllocRecord.lPayBatch
        End Get
        Set(ByVal Value As Integer)
            _paymentAllocRecord.lPayBatch = Value
        End Set
    End Property

    Public Property lInvBatch() As Integer Implements IPaymentInvoiceLinkTable.lInvBatch
        Get
            lInvBatch = _paymentAllocRecord.lInvBatch
        End Get
        Set(ByVal Value As Integer)
            _paymentAllocRecord.lInvBatch = Value
        End Set
    End Property

    ' Public Functions and Sub procedures
    Public Function RecordLengthIsValid() As Boolean Implements IPaymentInvoiceLinkTable.RecordLengthIsValid
        ' True only when the table's Length equals the record's GetPosition. For example, 8 and 8
        ' gives True, and 8 and 10 gives False.
        RecordLengthIsValid = (Table.Length = _paymentAllocRecord.GetPosition())
    End Function

    Public Function GetLastError() As Integer Implements IPaymentInvoiceLinkTable.GetLastError
        GetLastError = Table.GetLastError()
    End Function

    Public Function Clone() As IPaymentInvoiceLinkTable Implements IPaymentInvoiceLinkTable.Clone
        ' The new instance's PaymentAllocTable is constructed but not opened.
        Dim NewTable As New MILANIX3PMT
        ' Copies buffer contents into the clone's existing record object rather than replacing it.
        NewTable._paymentAllocRecord._recordBuffer2.CopyFrom(_paymentAllocRecord._recordBuffer2)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IPaymentInvoiceLinkTable.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = _paymentAllocRecord.RecordLength()
    End Function

    ' Properties
    Public ReadOnly Property TableName() As String Implements IPaymentInvoiceLinkTable.TableName
        Get
            ' TableName, Count and Length come from the table and ignore the current record.
            TableName = Table.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IPaymentInvoiceLinkTable.Count
        Get
            Count = Table.Count()
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IPaymentInvoiceLinkTable.Length
        Get
            Length = Table.Length
        End Get
    End Property

    ' Instance Functions;
    Public Function ReIndex() As Boolean Implements IPaymentInvoiceLinkTable.ReIndex
        ReIndex = Table.ReIndex()
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IPaymentInvoiceLinkTable.Open
        ' Calls OpenForTransaction with the defaults shown. The record field is not refetched
        ' here.
        Open = Table.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Overloads Function Close() As Boolean Implements IPaymentInvoiceLinkTable.Close
        Close = Table.Close()
    End Function

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey0(ByVal lPayBatch As Integer) Implements IPaymentInvoiceLinkTable.SearchByKey0
        ' Key 0 is the pay batch alone. SearchByPayBatch is the same call.
        Table.WritePayBatchRecord(lPayBatch)
    End Sub

    Public Overloads Sub SearchByPayBatch(ByVal lPayBatch As Integer) Implements IPaymentInvoiceLinkTable.SearchByPayBatch
        Table.WritePayBatchRecord(lPayBatch)
    End Sub

    Public Overloads Sub PopulateKey0() Implements IPaymentInvoiceLinkTable.PopulateKey0
        ' Takes no arguments, so which pay batch is written is up to the table.
        Table.WriteCurrentPayBatch()
    End Sub

    ' Key Picker function for Index  Btrieve_Key  
    Public Overloads Sub SearchByKey1(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer) Implements IPaymentInvoiceLinkTable.SearchByKey1
        ' Arguments go in pay-then-invoice order. Swapping them puts the values in each other's
        ' positions. SearchByPayBatchInvBatch is identical.
        Table.WriteBatchPair(lPayBatch, lInvBatch)
    End Sub

    Public Overloads Sub SearchByPayBatchInvBatch(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer) Implements IPaymentInvoiceLinkTable.SearchByPayBatchInvBatch
        Table.WriteBatchPair(lPayBatch, lInvBatch)
    End Sub

    Public Overloads Sub PopulateKey1() Implements IPaymentInvoiceLinkTable.PopulateKey1
        ' The key 1 counterpart of PopulateKey0, again with no arguments.
        Table.PutCurrentBatchPair()
    End Sub

    ' Key Picker function for Index  Btrieve_Key  
    Public Overloads Sub SearchByKey2(ByVal lInvBatch As Integer) Implements IPaymentInvoiceLinkTable.SearchByKey2
        ' Key 2 is the invoice batch alone. SearchByInvBatch makes the same call.
        Table.WriteInvBatchRecord(lInvBatch)
    End Sub

    Public Overloads Sub SearchByInvBatch(ByVal lInvBatch As Integer) Implements IPaymentInvoiceLinkTable.SearchByInvBatch
        Table.WriteInvBatchRecord(lInvBatch)
    End Sub

    Public Overloads Sub PopulateKey2() Implements IPaymentInvoiceLinkTable.PopulateKey2
        ' Takes no arguments, leaving the key 2 value to the table.
        Table.WriteCurrentInvBatch()
    End Sub

    ' Find Functions
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindLessOrEqual
        ' The record is retaken after every find, even when the result is False. All Find methods
        ' here work this way.
        FindLessOrEqual = Table.FindLessOrEqual(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindLessThan
        FindLessThan = Table.FindLessThan(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindLast
        FindLast = Table.FindLast(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindPrevious
        FindPrevious = Table.FindPrevious(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindExact
        FindExact = Table.FindExact(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindNext
        FindNext = Table.FindNext(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindFirst
        FindFirst = Table.FindFirst(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceLinkTable.FindNearest
        FindNearest = Table.FindNearest(LockType)
        _paymentAllocRecord = CType(Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    'Data Access Functions
    Public Function Update() As Boolean Implements IPaymentInvoiceLinkTable.Update
        ' Returns the table's result. The record field is not refetched.
        Update = Table.Update()
    End Function

    Public Function Insert() As Boolean Implements IPaymentInvoiceLinkTable.Insert
        ' Passes itself, so its own record is the one inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Overloads Function InsertFromSimilarTable(ByVal Table As MILANIX3PMT) As Boolean Implements IPaymentInvoiceLinkTable.InsertFromSimilarTable
        ' The parameter shadows the field, so Me.Table is needed to reach this instance's table.
        ' The table receives the result of Clone on the source record.
        Me.Table.SetRecord(Table._paymentAllocRecord.Clone())
        InsertFromSimilarTable = Me.Table.Insert()
        ' Refetches the current record so the properties match the table after the insert.
        _paymentAllocRecord = CType(Me.Table.CurrentRecord(), PaymentAllocRecord)
    End Function

    Public Function Zap() As Boolean Implements IPaymentInvoiceLinkTable.Zap
        Zap = Table.Zap()
    End Function
#End Region

#Region " Private Properties "
    Private Table As PaymentAllocTable
    ''' <summary>
    ''' Friend access is what Clone and InsertFromSimilarTable rely on to reach another instance's
    ''' record.
    ''' </summary>
    Friend _paymentAllocRecord As PaymentAllocRecord
#End Region

End Class

#End Region
