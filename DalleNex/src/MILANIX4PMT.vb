' Pairs a PaymentKeyTable with one PaymentKeyRecord from CurrentRecord and exposes them as
' IPaymentInvoiceKeyTable. The record holds two Integer fields, lPayBatch and lInvBatch, and the
' single key is that pair in that order. Key methods pass values to the table, and Find methods
' move it and then retake the record. Insert binds a clone of a record and refetches after
' inserting. Clone copies the buffer into a new instance whose own table stays unopened.
Imports BTRCOMLib

#Region " MILANIX4PMT Class "
Public Class MILANIX4PMT
    Implements IPaymentInvoiceKeyTable

#Region " Class Constructor "
    ''' <summary>
    ''' The table is built before its current record is read and cast. Any failure is rethrown and
    ''' leaves no instance.
    ''' </summary>
    Public Sub New()
        Try
            Table = New PaymentKeyTable
            _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " IPaymentInvoiceKeyTable Interface "

    ' Fields
    Public Property lPayBatch() As Integer Implements IPaymentInvoiceKeyTable.lPayBatch
        Get
            ' Reads and writes go to the held record only, and the same holds for lInvBatch below.
            lPayBatch = _paymentKeyRecord.lPayBatch
        End Get
        Set(ByVal Value As Integer)
            _paymentKeyRecord.lPayBatch = Value
        End Set
    End Property

    Public Property lInvBatch() As Integer Implements IPaymentInvoiceKeyTable.lInvBatch
        Get
            lInvBatch = _paymentKeyRecord.lInvBatch
        End Get
        Set(ByVal Value As Integer)
            _paymentKeyRecord.lInvBatch = Value
        End Set
    End Property

    ' Public Functions and Sub procedures
    Public Function RecordLengthIsValid() As Boolean Implements IPaymentInvoiceKeyTable.RecordLengthIsValid
        ' True only when the table's Length equals the record's GetPosition. For example, 8 and 8
        ' gives True, and 8 and 12 gives False.
        RecordLengthIsValid = (Table.Length = _paymentKeyRecord.GetPosition())
    End Function

    Public Function GetLastError() As Integer Implements IPaymentInvoiceKeyTable.GetLastError
        GetLastError = Table.GetLastError()
    End Function

    Public Function Clone() As IPaymentInvoiceKeyTable Implements IPaymentInvoiceKeyTable.Clone
        ' The new instance gets its own PaymentKeyTable, which is never opened here.
        Dim NewTable As New MILANIX4PMT
        ' Copies buffer contents into the clone's existing record instead of replacing that
        ' object.
        NewTable._paymentKeyRecord._recordBuffer2.CopyFrom(_paymentKeyRecord._recordBuffer2)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IPaymentInvoiceKeyTable.CRC
        ' Returns the record's buffer checksum, which RecordLength computes.
        CRC = _paymentKeyRecord.RecordLength()
    End Function

    ' Properties
    Public ReadOnly Property TableName() As String Implements IPaymentInvoiceKeyTable.TableName
        Get
            ' TableName, Count and Length pass through to the table without reading the record.
            TableName = Table.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IPaymentInvoiceKeyTable.Count
        Get
            Count = Table.Count()
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IPaymentInvoiceKeyTable.Length
        Get
            Length = Table.Length
        End Get
    End Property

    ' Instance Functions;
    Public Function ReIndex() As Boolean Implements IPaymentInvoiceKeyTable.ReIndex
        ReIndex = Table.ReIndex()
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IPaymentInvoiceKeyTable.Open
        ' Calls OpenTable with an empty file name, btrOpen.Normal and eTrxNone as defaults. The
        ' record is not refetched.
        Open = Table.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Overloads Function Close() As Boolean Implements IPaymentInvoiceKeyTable.Close
        Close = Table.Close()
    End Function

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey0(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer) Implements IPaymentInvoiceKeyTable.SearchByKey0
        ' Pay batch comes first, then invoice batch. SearchByPayBatchInvBatch makes the identical
        ' call.
        Table.WriteBatchPair(lPayBatch, lInvBatch)
    End Sub

    Public Overloads Sub SearchByPayBatchInvBatch(ByVal lPayBatch As Integer, ByVal lInvBatch As Integer) Implements IPaymentInvoiceKeyTable.SearchByPayBatchInvBatch
        Table.WriteBatchPair(lPayBatch, lInvBatch)
    End Sub

    Public Overloads Sub PopulateKey0() Implements IPaymentInvoiceKeyTable.PopulateKey0
        ' Takes no arguments, so the pair written is decided by the table.
        Table.WriteBatchPairFromRecord()
    End Sub

    ' Find Functions
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindLessOrEqual
        ' The record is retaken after every find, successful or not. The remaining Find methods do
        ' the same.
        FindLessOrEqual = Table.FindLessOrEqual(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindLessThan
        FindLessThan = Table.FindLessThan(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindLast
        FindLast = Table.FindLast(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindPrevious
        FindPrevious = Table.FindPrevious(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindExact
        FindExact = Table.FindExact(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindNext
        FindNext = Table.FindNext(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindFirst
        FindFirst = Table.FindFirst(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentInvoiceKeyTable.FindNearest
        FindNearest = Table.FindNearest(LockType)
        _paymentKeyRecord = CType(Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    'Data Access Functions
    Public Function Update() As Boolean Implements IPaymentInvoiceKeyTable.Update
        ' Returns the table's result without refreshing the record field.
        Update = Table.Update()
    End Function

    Public Function Insert() As Boolean Implements IPaymentInvoiceKeyTable.Insert
        ' Passes itself, so this instance's own record is inserted.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Overloads Function InsertFromSimilarTable(ByVal Table As MILANIX4PMT) As Boolean Implements IPaymentInvoiceKeyTable.InsertFromSimilarTable
        ' Me.Table is needed because Table here names the parameter. The table is bound to the
        ' result of Clone on the source record.
        Me.Table.BindRecord(Table._paymentKeyRecord.Clone())
        InsertFromSimilarTable = Me.Table.Insert()
        ' Refetches and casts the current record so the properties match the table after the
        ' insert.
        _paymentKeyRecord = CType(Me.Table.CurrentRecord(), PaymentKeyRecord)
    End Function

    Public Function Zap() As Boolean Implements IPaymentInvoiceKeyTable.Zap
        ' Returns the table's result and leaves the record field unchanged.
        Zap = Table.Zap()
    End Function
#End Region

#Region " Private Properties "
    Private Table As PaymentKeyTable
    ''' <summary>
    ''' Friend access is how Clone and InsertFromSimilarTable reach another instance's record.
    ''' </summary>
    Friend _paymentKeyRecord As PaymentKeyRecord
#End Region

End Class

#End Region
