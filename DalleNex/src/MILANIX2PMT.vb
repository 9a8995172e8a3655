' Pairs a W2PaymentTable with one W2PaymentRecord fetched through GetRecord and exposes them as
' IPaymentAllocationTableTwo. Properties map one to one onto same-named record fields. Searches
' can start from the pay batch (key 0) or the invoice batch (key 1). The key methods hand values
' to the table, and each Find method moves it and then retakes the record. Insert sets a clone of
' a record on the table before inserting, and Clone copies the record buffer into a new, unopened
' instance.
Imports BTRCOMLib

#Region " MILANIX2PMT Class "
''' <summary>
''' Wraps W2PaymentTable and holds one W2PaymentRecord for payment allocation rows. Amounts are
''' Decimal, while batches and the pay date are Integer.
''' </summary>
Public Class MILANIX2PMT
    Implements IPaymentAllocationTableTwo

#Region " Class Constructor "
    ''' <summary>
    ''' Builds the table, then takes its record. Any failure, including a failed cast, is rethrown,
    ''' so construction either yields both objects or none.
    ''' </summary>
    Public Sub New()
        Try
            Table = New W2PaymentTable
            ' CType raises InvalidCastException when GetRecord returns something other than a
            ' W2PaymentRecord.
            _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " IPaymentAllocationTableTwo Interface "

    ' Fields
    Public Property lPayBatch() As Integer Implements IPaymentAllocationTableTwo.lPayBatch
        Get
            ' Read and written on the in-memory record only; nothing reaches the file until Update
            ' or Insert.
            lPayBatch = _paymentRecord.lPayBatch
        End Get
        Set(ByVal Value As Integer)
            _paymentRecord.lPayBatch = Value
        End Set
    End Property

    Public Property dPayDate() As Integer Implements IPaymentAllocationTableTwo.dPayDate
        Get
            dPayDate = _paymentRecord.dPayDate
        End Get
        Set(ByVal Value As Integer)
            _paymentRecord.dPayDate = Value
        End Set
    End Property

    Public Property sReconYN() As String Implements IPaymentAllocationTableTwo.sReconYN
        Get
            ' A plain string. Nothing here limits it to particular values or a length.
            sReconYN = _paymentRecord.sReconYN
        End Get
        Set(ByVal Value As String)
            _paymentRecord.sReconYN = Value
        End Set
    End Property

    Public Property lInvBatch() As Integer Implements IPaymentAllocationTableTwo.lInvBatch
        Get
            lInvBatch = _paymentRecord.lInvBatch
        End Get
        Set(ByVal Value As Integer)
            _paymentRecord.lInvBatch = Value
        End Set
    End Property

    Public Property cAllocAmt() As Decimal Implements IPaymentAllocationTableTwo.cAllocAmt
        Get
            ' Amounts pass through as Decimal with no rounding, range or sign check in this
            ' wrapper, so a negative value is stored as given. cRemBal below behaves the same way.
            cAllocAmt = _paymentRecord.cAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            _paymentRecord.cAllocAmt = Value
        End Set
    End Property

    Public Property cRemBal() As Decimal Implements IPaymentAllocationTableTwo.cRemBal
        Get
            cRemBal = _paymentRecord.cRemBal
        End Get
        Set(ByVal Value As Decimal)
            _paymentRecord.cRemBal = Value
        End Set
    End Property

    Public Property sIRBal() As String Implements IPaymentAllocationTableTwo.sIRBal
        Get
            ' Despite sharing a prefix with balance fields, sIRBal is a String and is copied
            ' without conversion.
            sIRBal = _paymentRecord.sIRBal
        End Get
        Set(ByVal Value As String)
            _paymentRecord.sIRBal = Value
        End Set
    End Property

    ' Public Functions and Sub procedures
    Public Function RecordLengthIsValid() As Boolean Implements IPaymentAllocationTableTwo.RecordLengthIsValid
        ' Compares the table's Length with the record's GetPosition. The result is True only when
        ' they are equal, for example 150 and 150.
        RecordLengthIsValid = (Table.Length = _paymentRecord.GetPosition())
    End Function

    Public Function GetLastError() As Integer Implements IPaymentAllocationTableTwo.GetLastError
        GetLastError = Table.GetLastError()
    End Function

    Public Function Clone() As IPaymentAllocationTableTwo Implements IPaymentAllocationTableTwo.Clone
        ' The new instance constructs its own W2PaymentTable, which is not opened here.
        Dim NewTable As New MILANIX2PMT
        ' Copies buffer contents into the clone's existing record, so the clone keeps the record
        ' object its own table handed out.
        NewTable._paymentRecord._recordBuffer2.CopyFrom(_paymentRecord._recordBuffer2)
        Clone = NewTable
    End Function

    Public Function CRC() As Integer Implements IPaymentAllocationTableTwo.CRC
        ' The value comes from the record's GetRecordSize; no checksum is computed in this
        ' wrapper.
        CRC = _paymentRecord.GetRecordSize()
    End Function

    ' Properties
    Public ReadOnly Property TableName() As String Implements IPaymentAllocationTableTwo.TableName
        Get
            ' TableName, Count and Length are read from the table, not from the current record.
            TableName = Table.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IPaymentAllocationTableTwo.Count
        Get
            Count = Table.Count()
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IPaymentAllocationTableTwo.Length
        Get
            Length = Table.Length
        End Get
    End Property

    ' Instance Functions;
    Public Function ReIndex() As Boolean Implements IPaymentAllocationTableTwo.ReIndex
        ReIndex = Table.ReIndex()
    End Function

    Public Overloads Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IPaymentAllocationTableTwo.Open
        ' Calls OpenTransaction on the table. When omitted, FileName is empty, OpenMode is
        ' btrOpen.Normal and TrxID is eTrxNone.
        Open = Table.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Overloads Function Close() As Boolean Implements IPaymentAllocationTableTwo.Close
        Close = Table.Close()
    End Function

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey0(ByVal lPayBatch As Integer) Implements IPaymentAllocationTableTwo.SearchByKey0
        ' Selects key 0 by pay batch. SearchByPayBatch makes the same call, and neither touches
        ' the record field.
        Table.SetPayBatch(lPayBatch)
    End Sub

    Public Overloads Sub SearchByPayBatch(ByVal lPayBatch As Integer) Implements IPaymentAllocationTableTwo.SearchByPayBatch
        Table.SetPayBatch(lPayBatch)
    End Sub

    Public Overloads Sub PopulateKey0() Implements IPaymentAllocationTableTwo.PopulateKey0
        ' No argument is passed. The key value is left for the table to supply.
        Table.LoadPayBatch()
    End Sub

    ' Key Picker function for Index  Btrieve_Key 
    Public Overloads Sub SearchByKey1(ByVal lInvBatch As Integer) Implements IPaymentAllocationTableTwo.SearchByKey1
        ' Selects key 1 by invoice batch. SearchByInvBatch is the identical call.
        Table.SetInvBatch(lInvBatch)
    End Sub

    Public Overloads Sub SearchByInvBatch(ByVal lInvBatch As Integer) Implements IPaymentAllocationTableTwo.SearchByInvBatch
        Table.SetInvBatch(lInvBatch)
    End Sub

    Public Overloads Sub PopulateKey1() Implements IPaymentAllocationTableTwo.PopulateKey1
        Table.LoadInvBatch()
    End Sub

    ' Find Functions
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindLessOrEqual
        ' The record field is retaken after each find, even one that fails, so a failed search can
        ' still change what the properties return.
        FindLessOrEqual = Table.FindLessOrEqual(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindLessThan
        FindLessThan = Table.FindLessThan(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindLast
        FindLast = Table.FindLast(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindPrevious
        FindPrevious = Table.FindPrevious(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindExact
        FindExact = Table.FindExact(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindNext
        FindNext = Table.FindNext(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindFirst
        FindFirst = Table.FindFirst(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IPaymentAllocationTableTwo.FindNearest
        FindNearest = Table.FindNearest(LockType)
        _paymentRecord = CType(Table.GetRecord(), W2PaymentRecord)
    End Function

    'Data Access Functions
    Public Function Update() As Boolean Implements IPaymentAllocationTableTwo.Update
        ' Returns the table's result and does not refetch the record.
        Update = Table.Update()
    End Function

    Public Function Insert() As Boolean Implements IPaymentAllocationTableTwo.Insert
        ' Inserts this instance's own record by passing itself as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function

    Public Overloads Function InsertFromSimilarTable(ByVal Table As MILANIX2PMT) As Boolean Implements IPaymentAllocationTableTwo.InsertFromSimilarTable
        ' Table here is the parameter, so Me.Table refers to this instance's table. The table
        ' receives the result of Clone on the source record.
        Me.Table.SetRecord(Table._paymentRecord.Clone())
        InsertFromSimilarTable = Me.Table.Insert()
        ' Refetches and casts the table's record so the properties match the row just inserted.
        _paymentRecord = CType(Me.Table.GetRecord(), W2PaymentRecord)
    End Function

    Public Function Zap() As Boolean Implements IPaymentAllocationTableTwo.Zap
        Zap = Table.Zap()
    End Function
#End Region

#Region " Private Properties "
    Private Table As W2PaymentTable
    ''' <summary>
    ''' Friend access is what lets Clone and InsertFromSimilarTable touch another instance's record.
    ''' </summary>
    Friend _paymentRecord As W2PaymentRecord
#End Region

End Class

#End Region
