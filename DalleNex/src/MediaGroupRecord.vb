''' <summary>
''' Maps IMTAMGRPRecord onto a 2138-byte buffer. The field names match MediaCodeRecord, but sDesc is
''' 40 bytes here rather than 42, and arrays are added, so every offset after byte 20 differs.
''' </summary>
Friend NotInheritable Class MediaGroupRecord
    Inherits RecordBase
    Implements DalleNex.IMTAMGRPRecord

    ''' <summary>
    ''' Every property reads and writes this one buffer directly, and no field values are kept on
    ''' the record itself. So a table that takes _recordBuffer2 as its RecordBuffer sees each
    ''' property change at once. After lCodes ends at 1951, bytes 1952 to 2137, 186 in all, are
    ''' mapped by no property.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This size runs past the last mapped field, lCodes, which ends at 1951.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119056), 2138)
    End Sub

    Public Property sGroup() As String Implements DalleNex.IMTAMGRPRecord.sGroup
        Get
            ' The group code fills bytes 0-9. MediaGroupTable.SetKey writes the same 10-byte width
            ' into index 0, so UseRecordKey carries the whole field into the key.
            sGroup = _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 10)
        End Set
    End Property


    Public Property sSummary() As String Implements DalleNex.IMTAMGRPRecord.sSummary
        Get
            ' Bytes 10-19. MediaGroupTable's index 1 puts this field first and sGroup second, the
            ' reverse of this layout. That is why UseSummaryKey builds the key field by field
            ' rather than taking bytes 0-19 in order.
            sSummary = _recordBuffer2.ReadStringRaw(10, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 10, 10)
        End Set
    End Property


    Public Property sDesc() As String Implements DalleNex.IMTAMGRPRecord.sDesc
        Get
            ' The field ends at 59, so the Int32 run begins right after it at 60.
            sDesc = _recordBuffer2.ReadStringRaw(20, 40)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 20, 40)
        End Set
    End Property


    Public Property dEntered() As Integer Implements DalleNex.IMTAMGRPRecord.dEntered
        Get
            ' Four Int32 fields follow in a row, 4 bytes each, at 60, 64, 68 and 72. They end at
            ' 75, just before cNetSales.
            dEntered = _recordBuffer2.ReadInt32(60)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 60)
        End Set
    End Property


    Public Property dFirstSale() As Integer Implements DalleNex.IMTAMGRPRecord.dFirstSale
        Get
            dFirstSale = _recordBuffer2.ReadInt32(64)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 64)
        End Set
    End Property


    Public Property dLastSale() As Integer Implements DalleNex.IMTAMGRPRecord.dLastSale
        Get
            dLastSale = _recordBuffer2.ReadInt32(68)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 68)
        End Set
    End Property


    Public Property lOrders() As Integer Implements DalleNex.IMTAMGRPRecord.lOrders
        Get
            ' This is the last of the Int32 run, bytes 72-75.
            lOrders = _recordBuffer2.ReadInt32(72)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 72)
        End Set
    End Property


    ''' <summary>
    ''' Decimals take 8 bytes each here: 76, 84 and 92, then the cost descriptions start at 100.
    ''' </summary>
    Public Property cNetSales() As Decimal Implements DalleNex.IMTAMGRPRecord.cNetSales
        Get
            cNetSales = _recordBuffer2.ReadDecimal(76)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 76)
        End Set
    End Property

    Public Property cNetCosts() As Decimal Implements DalleNex.IMTAMGRPRecord.cNetCosts
        Get
            ' Bytes 84-91, between cNetSales and cFixCosts.
            cNetCosts = _recordBuffer2.ReadDecimal(84)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 84)
        End Set
    End Property

    Public Property cFixCosts() As Decimal Implements DalleNex.IMTAMGRPRecord.cFixCosts
        Get
            cFixCosts = _recordBuffer2.ReadDecimal(92)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 92)
        End Set
    End Property

    ''' <summary>
    ''' This array holds ten 30-byte strings, indexes 1 to 10: 100 + 10 × 30 = 400, where cCostAmts
    ''' starts. It is not declared on IMTAMGRPRecord, so callers holding only the interface cannot
    ''' reach it.
    ''' </summary>
    Public Property sCostDesc(ByVal x As Integer) As String
        Get
            ' By the layout in the summary, entry x starts at 100 + (x − 1) × 30. So x = 3 covers
            ' bytes 160-189 and x = 10 covers 370-399. The index and its bounds 1 and 10 go to the
            ' buffer helper rather than being checked here.
            sCostDesc = _recordBuffer2.ReadStringField(100, x, 30, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal value As String)
            ' The setter passes the same base, width and bounds as the getter. If one side is
            ' changed alone, reads and writes stop landing on the same bytes.
            _recordBuffer2.WriteStringField(value, 100, x, 30, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property

    ''' <summary>
    ''' This array holds ten 8-byte decimals at 400 to 479, so the flags start at 480.
    ''' </summary>
    Public Property cCostAmts(ByVal x As Integer) As Decimal Implements DalleNex.IMTAMGRPRecord.cCostAmts
        Get
            ' No width is passed, so the 8-byte cell size comes from the decimal helper. Entry x =
            ' 1 sits at 400-407 and x = 10 at 472-479.
            cCostAmts = _recordBuffer2.ReadDecimalField(400, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalField(value, 400, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property

    ''' <summary>
    ''' Five one-byte flags sit in a row at 480 to 484, and sNotes follows at 485.
    ''' </summary>
    Public Property sClosed() As String Implements DalleNex.IMTAMGRPRecord.sClosed
        Get
            ' Each flag is a single byte read as a one-character string. The order from 480 to 484
            ' is sClosed, sReport, sIncBBF, sRunBal, CalendarYear.
            sClosed = _recordBuffer2.ReadStringRaw(480, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 480, 1)
        End Set
    End Property

    Public Property sReport() As String Implements DalleNex.IMTAMGRPRecord.sReport
        Get
            sReport = _recordBuffer2.ReadStringRaw(481, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 481, 1)
        End Set
    End Property

    Public Property sIncBBF() As String Implements DalleNex.IMTAMGRPRecord.sIncBBF
        Get
            sIncBBF = _recordBuffer2.ReadStringRaw(482, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 482, 1)
        End Set
    End Property

    Public Property sRunBal() As String Implements DalleNex.IMTAMGRPRecord.sRunBal
        Get
            sRunBal = _recordBuffer2.ReadStringRaw(483, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 483, 1)
        End Set
    End Property

    Public Property CalendarYear() As String Implements DalleNex.IMTAMGRPRecord.CalendarYear
        Get
            ' Like the four flags before it, this is a one-byte string at 484, so it holds one
            ' character only.
            CalendarYear = _recordBuffer2.ReadStringRaw(484, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 484, 1)
        End Set
    End Property

    ''' <summary>
    ''' This field is 255 bytes, from 485 to 739, so lFinOrders starts at 740.
    ''' </summary>
    Public Property sNotes() As String Implements DalleNex.IMTAMGRPRecord.sNotes
        Get
            ' All 255 bytes are read and written as one raw string.
            sNotes = _recordBuffer2.ReadStringRaw(485, 255)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 485, 255)
        End Set
    End Property

    ''' <summary>
    ''' This block has 42 Int32 cells (bound pairs 0-2 and 0-13, so 3 × 14), taking 168 bytes at 740
    ''' to 907.
    ''' </summary>
    Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer Implements DalleNex.IMTAMGRPRecord.lFinOrders
        Get
            ' All four two-dimensional blocks pass the same bounds, 0-2 for x and 0-13 for y, and
            ' the same 3. So one (x, y) pair picks the same cell number in each block, and only
            ' the base offset and the 4- or 8-byte cell width differ. The two looked-up strings go
            ' to the helper alongside each bound pair.
            lFinOrders = _recordBuffer2.ReadIntAt(740, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteIntAt(value, 740, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    ''' <summary>
    ''' This block has the same 42 cells at 8 bytes each, 336 bytes. cFinSales covers 908-1243,
    ''' cFinCosts 1244-1579 and cFinFixed 1580-1915.
    ''' </summary>
    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMGRPRecord.cFinSales
        Get
            ' The block starts at 740 + 42 × 4 = 908, right after the lFinOrders cells.
            cFinSales = _recordBuffer2.ReadDecimalAt(908, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 908, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMGRPRecord.cFinCosts
        Get
            ' The base is 908 + 42 × 8 = 1244.
            cFinCosts = _recordBuffer2.ReadDecimalAt(1244, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 1244, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMGRPRecord.cFinFixed
        Get
            ' The base is 1244 + 336 = 1580, and 1580 + 336 = 1916 is where sRecalc sits.
            cFinFixed = _recordBuffer2.ReadDecimalAt(1580, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 1580, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    ''' <summary>
    ''' This field is one byte at 1916. Bytes 1917-1919 belong to no property, and lYTDFinOrders
    ''' starts at 1920.
    ''' </summary>
    Public Property sRecalc() As String Implements DalleNex.IMTAMGRPRecord.sRecalc
        Get
            sRecalc = _recordBuffer2.ReadStringRaw(1916, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1916, 1)
        End Set
    End Property

    Public Property lYTDFinOrders() As Integer Implements DalleNex.IMTAMGRPRecord.lYTDFinOrders
        Get
            ' A single Int32 at 1920-1923, kept apart from the 42-cell lFinOrders block.
            lYTDFinOrders = _recordBuffer2.ReadInt32(1920)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 1920)
        End Set
    End Property

    ''' <summary>
    ''' The year-to-date decimals sit at 1924, 1932 and 1940, each 8 bytes, so lCodes starts at
    ''' 1948.
    ''' </summary>
    Public Property cYTDFinSales() As Decimal Implements DalleNex.IMTAMGRPRecord.cYTDFinSales
        Get
            cYTDFinSales = _recordBuffer2.ReadDecimal(1924)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1924)
        End Set
    End Property

    Public Property cYTDFinCosts() As Decimal Implements DalleNex.IMTAMGRPRecord.cYTDFinCosts
        Get
            cYTDFinCosts = _recordBuffer2.ReadDecimal(1932)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1932)
        End Set
    End Property

    Public Property cYTDFinFixed() As Decimal Implements DalleNex.IMTAMGRPRecord.cYTDFinFixed
        Get
            cYTDFinFixed = _recordBuffer2.ReadDecimal(1940)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1940)
        End Set
    End Property

    Public Property lCodes() As Integer Implements DalleNex.IMTAMGRPRecord.lCodes
        Get
            ' Bytes 1948-1951, the last mapped field.
            lCodes = _recordBuffer2.ReadInt32(1948)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 1948)
        End Set
    End Property

    ''' <summary>
    ''' The new record's constructor gives it its own buffer, and CopyFrom fills it from this one.
    ''' </summary>
    Public Function Clone() As IMTAMGRPRecord Implements IMTAMGRPRecord.Clone
        ' The copy comes from the parameterless constructor, so its buffer already has the
        ' 2138-byte size before CopyFrom runs.
        Dim recordCopy As New MediaGroupRecord
        recordCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        ' Every property reads the buffer, so what CopyFrom brings across includes sCostDesc.
        ' Callers holding the IMTAMGRPRecord result must cast back to MediaGroupRecord to read it.
        Clone = recordCopy
    End Function

    Public Overloads Function RecordLength() As Integer
        ' The result is whatever the buffer's ComputeChecksum returns. No field of this record is
        ' read here directly.
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
