' Wraps the code-indicator table and its current record, exposing an amount, a code, a country, a
' VAT number and an indicator through IVatCodeTable. The field properties read and write
' _ecSalesRecord, and every file, search and write call goes to ORM. After each Find and each
' insert, the table's current record is read again and cast to VatEcSalesRecord, so the properties
' follow the row just reached. The only search key is code plus indicator. It is set before a Find
' by SearchByKey0, by its alias SearchByCodeIndicator, or by PopulateKey0. Clone returns
' IVatCodeTable while InsertFromSimilarTable takes MILANIX036, so a caller inserting from a clone
' must cast it back first.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Public Class MILANIX036
    Implements IVatCodeTable
    ''' <summary>
    ''' Table object that receives every file, search and write call. It is assigned only in the
    ''' constructor and never replaced.
    ''' </summary>
    Private ORM As CodeIndicatorTable
    ''' <summary>
    ''' Record that the five properties act on. It is replaced after every Find and after
    ''' InsertFromSimilarTable, so an earlier reference to it can fall out of step with the table.
    ''' </summary>
    Friend _ecSalesRecord As VatEcSalesRecord

    ''' <summary>
    ''' Creates the table and takes its current record before any Open. CType converts that record
    ''' to VatEcSalesRecord, and if the table returns another type the cast throws. The Catch only
    ''' rethrows, so either failure reaches the caller and no instance is produced.
    ''' </summary>
    Public Sub New()
        Try
            Me.ORM = New CodeIndicatorTable
            Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' These five properties pass values straight to and from the record's fields. No trimming,
    ''' padding or validation happens here, so any limit on string length or amount range is left to
    ''' the record.
    ''' </summary>
    Property cAmt As Decimal Implements IVatCodeTable.cAmt
        Get
            Return _ecSalesRecord.cAmt
        End Get
        Set(ByVal value As Decimal)
            _ecSalesRecord.cAmt = value
        End Set
    End Property

    Property sCode As String Implements IVatCodeTable.sCode
        Get
            Return _ecSalesRecord.sCode
        End Get
        Set(ByVal value As String)
            _ecSalesRecord.sCode = value
        End Set
    End Property

    Property sCountry As String Implements IVatCodeTable.sCountry
        Get
            Return _ecSalesRecord.sCountry
        End Get
        Set(ByVal value As String)
            _ecSalesRecord.sCountry = value
        End Set
    End Property

    Property sVATNum As String Implements IVatCodeTable.sVATNum
        Get
            Return _ecSalesRecord.sVATNum
        End Get
        Set(ByVal value As String)
            _ecSalesRecord.sVATNum = value
        End Set
    End Property

    Property sIndicator As String Implements IVatCodeTable.sIndicator
        Get
            Return _ecSalesRecord.sIndicator
        End Get
        Set(ByVal value As String)
            _ecSalesRecord.sIndicator = value
        End Set
    End Property

    ''' <summary>
    ''' Compares the length the table reports with the position the current record returns. It is
    ''' true only on an exact match.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IVatCodeTable.RecordLengthIsValid
        Return ORM.Length = _ecSalesRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IVatCodeTable.GetLastError
        Return ORM.GetLastError
    End Function

    ''' <summary>
    ''' Constructs a new instance, which builds its own table and initial record, then overwrites
    ''' that record's buffer with this record's buffer through CopyFrom. Only buffer contents are
    ''' carried across, and the clone keeps the table object its constructor made.
    ''' </summary>
    Public Function Clone() As IVatCodeTable Implements IVatCodeTable.Clone
        Dim obj As New MILANIX036

        obj._ecSalesRecord._recordBuffer2.CopyFrom(Me._ecSalesRecord._recordBuffer2)
        Return obj
    End Function

    Public Function CRC() As Integer Implements IVatCodeTable.CRC
        ' Returns the record's buffer checksum, which GetVatEcSalesLength computes despite
        ' its name.
        CRC = _ecSalesRecord.GetVatEcSalesLength()
    End Function

    Public ReadOnly Property TableName As String Implements IVatCodeTable.TableName
        Get
            Return Me.ORM.TableName
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements IVatCodeTable.Count
        Get
            Return Me.ORM.Count
        End Get
    End Property

    Public ReadOnly Property Length As Integer Implements IVatCodeTable.Length
        Get
            Return Me.ORM.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IVatCodeTable.ReIndex
        Return Me.ORM.ReIndex
    End Function

    ''' <summary>
    ''' Forwards all four arguments to OpenWithTransaction. With only DataPath given, it uses an
    ''' empty file name, btrOpen.Normal and TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IVatCodeTable.Open
        Return Me.ORM.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function

    Public Function Close() As Boolean Implements IVatCodeTable.Close
        Return Me.ORM.Close
    End Function

    ''' <summary>
    ''' Makes the same call as SearchByCodeIndicator. Both arguments are String and are taken code
    ''' first, then indicator. Passing them in the other order compiles but searches a different
    ''' key, for example ("A", "B") versus ("B", "A").
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String, ByVal sIndicator As String) Implements IVatCodeTable.SearchByKey0
        Me.ORM.FindByCodeIndicator(sCode, sIndicator)
    End Sub

    Public Sub SearchByCodeIndicator(ByVal sCode As String, ByVal sIndicator As String) Implements IVatCodeTable.SearchByCodeIndicator
        Me.ORM.FindByCodeIndicator(sCode, sIndicator)
    End Sub

    ''' <summary>
    ''' Takes no values; it hands the key-building to SeekCurrentCodeIndicator, so the key comes
    ''' from what the table already holds rather than from arguments.
    ''' </summary>
    Public Sub PopulateKey0() Implements IVatCodeTable.PopulateKey0
        Me.ORM.SeekCurrentCodeIndicator()
    End Sub

    ''' <summary>
    ''' All Find methods here follow one shape. The table's Boolean becomes the result, and then the
    ''' current record is re-read and cast even when the search failed. If that record is not a
    ''' VatEcSalesRecord, the CType throws after the search has already run, and the Boolean is
    ''' never returned.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindLessOrEqual
        FindLessOrEqual = Me.ORM.FindLessOrEqual(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindLessThan
        FindLessThan = Me.ORM.FindLessThan(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindLast
        FindLast = Me.ORM.FindLast(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindPrevious
        FindPrevious = Me.ORM.FindPrevious(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindExact
        FindExact = Me.ORM.FindExact(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindNext
        FindNext = Me.ORM.FindNext(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindFirst
        FindFirst = Me.ORM.FindFirst(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IVatCodeTable.FindNearest
        FindNearest = Me.ORM.FindNearest(LockType)
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    ''' <summary>
    ''' Returns the table's Update result. No record is handed over beforehand and none is re-read
    ''' afterwards.
    ''' </summary>
    Public Function Update() As Boolean Implements IVatCodeTable.Update
        Return Me.ORM.Update
    End Function

    ''' <summary>
    ''' Inserts this instance's own record by treating itself as the source table.
    ''' </summary>
    Public Function Insert() As Boolean Implements IVatCodeTable.Insert
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Gives the table Clone() of the source's record through SetCurrentRecord rather than the
    ''' source's own record object, then inserts and re-reads the record. The Boolean from
    ''' ORM.Insert is the result, and the re-read happens whether or not the insert succeeded.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MILANIX036) As Boolean Implements IVatCodeTable.InsertFromSimilarTable
        Me.ORM.SetCurrentRecord(Table._ecSalesRecord.Clone())
        InsertFromSimilarTable = ORM.Insert
        Me._ecSalesRecord = CType(Me.ORM.CurrentCodeRecord(), VatEcSalesRecord)
    End Function

    ''' <summary>
    ''' Returns the table's Zap result directly. _ecSalesRecord is not re-read, so the properties
    ''' keep showing the last record's values.
    ''' </summary>
    Public Function Zap() As Boolean Implements IVatCodeTable.Zap
        Return Me.ORM.Zap
    End Function

End Class
