''' <summary>
''' Wraps CategoryTable3 behind IMTAPCAT. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAPCAT : Implements IMTAPCAT
    ''' <summary>
    ''' DataFile owns the table and its current record; Record only references that current record,
    ''' and the properties below read and write it.
    ''' </summary>
    Dim DataFile As CategoryTable3
    Friend Record As CategoryRecord3
    ''' <summary>
    ''' Binds Record in the constructor, so the properties have a record to work on even before Open
    ''' is called.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New CategoryTable3
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Every property reads or writes through Record, so a value set here changes only the record
    ''' in memory; it reaches the file only through Update or Insert.
    ''' </summary>
    Public Property sParent() As String Implements IMTAPCAT.sParent
        Get
            sParent = Record.sParent
        End Get
        Set(ByVal Value As String)
            Record.sParent = Value
        End Set
    End Property
    Public Property sCategory() As String Implements IMTAPCAT.sCategory
        Get
            sCategory = Record.sCategory
        End Get
        Set(ByVal Value As String)
            Record.sCategory = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAPCAT.sDescription
        Get
            sDescription = Record.sDescription
        End Get
        Set(ByVal Value As String)
            Record.sDescription = Value
        End Set
    End Property
    ''' <summary>
    ''' The per-period properties pass Year and Period straight through to Record as indexes, so the
    ''' accepted ranges are whatever those enums and Record allow; for example, sngQtyOut(y, p) = 5
    ''' changes only the cell for that year and period.
    ''' </summary>
    Public Property sngQtyOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single Implements IMTAPCAT.sngQtyOut
        Get
            sngQtyOut = Record.sngQtyOut(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Record.sngQtyOut(Year, Period) = Value
        End Set
    End Property
    Public Property sngQtySold(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Single Implements IMTAPCAT.sngQtySold
        Get
            sngQtySold = Record.sngQtySold(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Record.sngQtySold(Year, Period) = Value
        End Set
    End Property
    Public Property cSales(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTAPCAT.cSales
        Get
            cSales = Record.cSales(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cSales(Year, Period) = Value
        End Set
    End Property
    Public Property cCost(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTAPCAT.cCost
        Get
            cCost = Record.cCost(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCost(Year, Period) = Value
        End Set
    End Property
    Public Property cPurch(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTAPCAT.cPurch
        Get
            cPurch = Record.cPurch(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cPurch(Year, Period) = Value
        End Set
    End Property
    Public Property cValIn(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTAPCAT.cValIn
        Get
            cValIn = Record.cValIn(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cValIn(Year, Period) = Value
        End Set
    End Property
    Public Property cValOut(ByVal Year As tasAccountingYear, ByVal Period As tasAccountingPeriod) As Decimal Implements IMTAPCAT.cValOut
        Get
            cValOut = Record.cValOut(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cValOut(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' The year-to-date quantity in and out map to Record members with different names
    ''' (YtdQuantityIn, YtdQuantityOut), while the rest keep the same name as the property.
    ''' </summary>
    Public Property sngYTDQtyIn() As Single Implements IMTAPCAT.sngYTDQtyIn
        Get
            sngYTDQtyIn = Record.YtdQuantityIn
        End Get
        Set(ByVal Value As Single)
            Record.YtdQuantityIn = Value
        End Set
    End Property
    Public Property sngYTDQtyOut() As Single Implements IMTAPCAT.sngYTDQtyOut
        Get
            sngYTDQtyOut = Record.YtdQuantityOut
        End Get
        Set(ByVal Value As Single)
            Record.YtdQuantityOut = Value
        End Set
    End Property
    Public Property sngYTDQtySold() As Single Implements IMTAPCAT.sngYTDQtySold
        Get
            sngYTDQtySold = Record.sngYTDQtySold
        End Get
        Set(ByVal Value As Single)
            Record.sngYTDQtySold = Value
        End Set
    End Property
    Public Property cYTDSales() As Decimal Implements IMTAPCAT.cYTDSales
        Get
            cYTDSales = Record.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As Decimal Implements IMTAPCAT.cYTDCost
        Get
            cYTDCost = Record.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDCost = Value
        End Set
    End Property
    Public Property cYTDPurch() As Decimal Implements IMTAPCAT.cYTDPurch
        Get
            cYTDPurch = Record.cYTDPurch
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDPurch = Value
        End Set
    End Property
    Public Property cYTDValIn() As Decimal Implements IMTAPCAT.cYTDValIn
        Get
            cYTDValIn = Record.cYTDValIn
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDValIn = Value
        End Set
    End Property
    Public Property cYTDValOut() As Decimal Implements IMTAPCAT.cYTDValOut
        Get
            cYTDValOut = Record.cYTDValOut
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDValOut = Value
        End Set
    End Property
    Public Property lProducts() As Integer Implements IMTAPCAT.lProducts
        Get
            lProducts = Record.lProducts
        End Get
        Set(ByVal Value As Integer)
            Record.lProducts = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length equals the position Record reaches through GetPosition().
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPCAT.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPCAT.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The copy gets its own CategoryTable3 and record, and only the buffer contents are copied.
    ''' Later edits to either object do not touch the other. This method never calls Open on the
    ''' copy.
    ''' </summary>
    Public Function Clone() As IMTAPCAT Implements IMTAPCAT.Clone
        Dim cloned As New MTAPCAT
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' Returns Record.RecordLength(); no checksum is computed here.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPCAT.CRC
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPCAT.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPCAT.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPCAT.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPCAT.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Record is rebound after OpenTransactional so that the properties read the record the opened
    ''' file now holds, not the one bound in the constructor. TrxID defaults to eTrxNone.
    ''' </summary>
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPCAT.Open
        Open = DataFile.OpenTransactional(DataPath, FileName, OpenMode, TrxID)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTAPCAT.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByCategory both pass the argument to WriteParent, so they set the
    ''' same search value; call one of them before FindExact or a similar Find.
    ''' </summary>
    Public Sub SearchByKey0(sCategory As String) Implements IMTAPCAT.SearchByKey0
        DataFile.WriteParent(sCategory)
    End Sub
    Public Sub SearchByCategory(sCategory As String) Implements IMTAPCAT.SearchByCategory
        DataFile.WriteParent(sCategory)
    End Sub
    ''' <summary>
    ''' Builds the key from the record already loaded rather than from an argument, so sCategory can
    ''' be set through the property and then followed by a Find.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPCAT.PopulateKey0
        DataFile.WriteCurrentCategory()
    End Sub
    ''' <summary>
    ''' SearchByKey1 and SearchByParentCategory both write the two-part key (parent, then category)
    ''' with the same call.
    ''' </summary>
    Public Sub SearchByKey1(sParent As String, sCategory As String) Implements IMTAPCAT.SearchByKey1
        DataFile.WriteParentAndCategory(sParent, sCategory)
    End Sub
    Public Sub SearchByParentCategory(sParent As String, sCategory As String) Implements IMTAPCAT.SearchByParentCategory
        DataFile.WriteParentAndCategory(sParent, sCategory)
    End Sub
    ''' <summary>
    ''' Fills the two-part key from the current record's values, as PopulateKey0 does for the single
    ''' key.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTAPCAT.PopulateKey1
        DataFile.WriteCurrentParentAndCategory()
    End Sub
    ''' <summary>
    ''' Each Find method returns the table's result and then rebinds Record whether the find
    ''' succeeded or not. After a failed find, the properties show whatever CurrentRecord then
    ''' holds, so check the return value before reading them.
    ''' </summary>
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPCAT.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Writes the table's current record. Record is not rebound here, so edits made through the
    ''' properties are what gets written, provided Record still references CurrentRecord.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPCAT.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Passing Me reuses the InsertFromSimilarTable path, so this instance's own record is cloned
    ''' before the insert.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTAPCAT.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Hands the table a clone of the other instance's record, so the source and this file never
    ''' share a record object. After the insert, Record is rebound and this instance exposes the
    ''' inserted values. For example, a.InsertFromSimilarTable(b) adds b's values to a's file and
    ''' leaves b unchanged.
    ''' </summary>
    Public Function InsertFromSimilarTable(Table As MTAPCAT) As Boolean Implements IMTAPCAT.InsertFromSimilarTable
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Passes straight through to the table and returns its result; Record is not rebound
    ''' afterwards.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPCAT.Zap
        Zap = DataFile.Zap()
    End Function
End Class
