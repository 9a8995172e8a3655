''' <summary>
''' Wraps SalesPersonTotalsTable behind IMTASPTOP. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTASPTOP : Implements IMTASPTOP
    Dim DataFile As SalesPersonTotalsTable
    ''' <summary>
    ''' The constructor creates this table object once and keeps it for the instance's life, so
    ''' Open, Close, every search and every Find act on this same object.
    ''' </summary>
    Friend Record As SalesPersonTotalsRecord
    Public Sub New()
        Try
            DataFile = New SalesPersonTotalsTable
            ' Bound here so that the field properties have a record to act on before Open or any
            ' Find is called.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The setter writes only into whichever record object Record holds at that moment. sSlsPCode
    ''' is also the value that SearchByKey0 and SearchBySlsPCode use as key 0.
    ''' </summary>
    Public Property sSlsPCode() As String Implements IMTASPTOP.sSlsPCode
        Get
            sSlsPCode = Record.sSlsPCode
        End Get
        Set(ByVal Value As String)
            Record.sSlsPCode = Value
        End Set
    End Property
    ''' <summary>
    ''' cYTDSales, cYTDMargin, cLifetimeSales and cLifetimeMargin back search keys 1 to 4, in that
    ''' order.
    ''' </summary>
    Public Property cYTDSales() As Decimal Implements IMTASPTOP.cYTDSales
        Get
            cYTDSales = Record.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDMargin() As Decimal Implements IMTASPTOP.cYTDMargin
        Get
            cYTDMargin = Record.cYTDMargin
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDMargin = Value
        End Set
    End Property
    Public Property cLifetimeSales() As Decimal Implements IMTASPTOP.cLifetimeSales
        Get
            cLifetimeSales = Record.cLifetimeSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cLifetimeSales = Value
        End Set
    End Property
    Public Property cLifetimeMargin() As Decimal Implements IMTASPTOP.cLifetimeMargin
        Get
            cLifetimeMargin = Record.cLifetimeMargin
        End Get
        Set(ByVal Value As Decimal)
            Record.cLifetimeMargin = Value
        End Set
    End Property
    Public Property sUnused() As String Implements IMTASPTOP.sUnused
        Get
            sUnused = Record.sUnused
        End Get
        Set(ByVal Value As String)
            Record.sUnused = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTASPTOP.RecordLengthIsValid
        ' True only when the table's Length equals the value from Record.GetPosition(). Any other
        ' value, larger or smaller, gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTASPTOP.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTASPTOP Implements IMTASPTOP.Clone
        ' The new instance builds its own table through the constructor. Open is not called on it
        ' here, so the copy carries this record's data but not an opened file.
        Dim cloned As New MTASPTOP
        ' Nothing is assigned to cloned.Record itself. This record's buffer is copied into the
        ' record object that the clone already holds, so each instance keeps its own Record
        ' reference.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTASPTOP.CRC
        ' Returns the record's length from RecordLength(); no value is computed over the field
        ' contents here.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTASPTOP.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTASPTOP.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTASPTOP.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTASPTOP.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' FileName defaults to empty, OpenMode to btrOpen.Normal and TrxID to eTrxNone. All four are
    ''' passed unchanged to OpenForTransaction.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASPTOP.Open
        Open = DataFile.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is rebound even when Open returns False, so the properties then read whatever the
        ' table exposes as its current record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTASPTOP.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchBySlsPCode are two names for the same SetSlsPCodeKey call. Record is
    ''' not rebound here, so the field properties show nothing new until a Find is called.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sSlsPCode As String) Implements IMTASPTOP.SearchByKey0
        DataFile.SetSlsPCodeKey(sSlsPCode)
    End Sub
    Public Sub SearchBySlsPCode(ByVal sSlsPCode As String) Implements IMTASPTOP.SearchBySlsPCode
        DataFile.SetSlsPCodeKey(sSlsPCode)
    End Sub
    ''' <summary>
    ''' Each PopulateKey method calls the matching FindCurrent method on the table. Unlike the Find
    ''' methods, none of them rebinds Record.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTASPTOP.PopulateKey0
        DataFile.FindCurrentSlsPCode()
    End Sub
    ''' <summary>
    ''' Keys 1 to 4 follow the key 0 pattern with a Decimal value: SearchByKeyN and its named twin
    ''' make the same table call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal cYTDSales As Decimal) Implements IMTASPTOP.SearchByKey1
        DataFile.SetYtdSalesKey(cYTDSales)
    End Sub
    Public Sub SearchByYTDSales(ByVal cYTDSales As Decimal) Implements IMTASPTOP.SearchByYTDSales
        DataFile.SetYtdSalesKey(cYTDSales)
    End Sub
    Public Sub PopulateKey1() Implements IMTASPTOP.PopulateKey1
        DataFile.FindCurrentYtdSales()
    End Sub
    Public Sub SearchByKey2(ByVal cYTDMargin As Decimal) Implements IMTASPTOP.SearchByKey2
        DataFile.SetYtdMarginKey(cYTDMargin)
    End Sub
    Public Sub SearchByYTDMargin(ByVal cYTDMargin As Decimal) Implements IMTASPTOP.SearchByYTDMargin
        DataFile.SetYtdMarginKey(cYTDMargin)
    End Sub
    Public Sub PopulateKey2() Implements IMTASPTOP.PopulateKey2
        DataFile.FindCurrentYtdMargin()
    End Sub
    Public Sub SearchByKey3(ByVal cLifetimeSales As Decimal) Implements IMTASPTOP.SearchByKey3
        DataFile.SetLifetimeSalesKey(cLifetimeSales)
    End Sub
    Public Sub SearchByLifetimeSales(ByVal cLifetimeSales As Decimal) Implements IMTASPTOP.SearchByLifetimeSales
        DataFile.SetLifetimeSalesKey(cLifetimeSales)
    End Sub
    Public Sub PopulateKey3() Implements IMTASPTOP.PopulateKey3
        DataFile.FindCurrentLifetimeSales()
    End Sub
    Public Sub SearchByKey4(ByVal cLifetimeMargin As Decimal) Implements IMTASPTOP.SearchByKey4
        DataFile.SetLifetimeMarginKey(cLifetimeMargin)
    End Sub
    Public Sub SearchByLifetimeMargin(ByVal cLifetimeMargin As Decimal) Implements IMTASPTOP.SearchByLifetimeMargin
        DataFile.SetLifetimeMarginKey(cLifetimeMargin)
    End Sub
    Public Sub PopulateKey4() Implements IMTASPTOP.PopulateKey4
        DataFile.FindCurrentLifetimeMargin()
    End Sub
    ''' <summary>
    ''' LockType defaults to btrLock.None in every Find method and is passed through unchanged.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindExact
        FindExact = DataFile.FindExact(LockType)
        ' Rebinding happens whether the find succeeds or fails, so a caller must check the
        ' returned Boolean before trusting the field properties.
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASPTOP.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Update passes no record. It relies on Record being the object last taken from
    ''' DataFile.CurrentRecord, which is why values set through the properties after a Find land on
    ''' the record that the table holds.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASPTOP.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTASPTOP.Insert
        ' Passing Me sends a plain insert down the same path as inserting a copy from another
        ' instance.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTASPTOP) As Boolean Implements IMTASPTOP.InsertFromSimilarTable
        ' The table is given Table.Record.Clone rather than Table.Record itself. When Me is the
        ' source, this instance's Record is then replaced on the line after the insert.
        DataFile.SetCurrentRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Rebound after the insert even when Insert returns False.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTASPTOP.Zap
        ' Zap, Close and Update leave Record bound as it was.
        Zap = DataFile.Zap()
    End Function
End Class
