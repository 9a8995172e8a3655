' Maps an 1852-byte media code record onto properties, each a fixed byte range of _recordBuffer2.
' Codes and text are fixed-width strings, counts and dates are Int32, and money is Decimal stored
' 8 bytes apart. Besides the scalar fields it holds a 10-entry cost array, then four 3-by-14
' arrays of orders, sales, costs and fixed amounts, followed by year-to-date totals. Offsets run
' consecutively, so widening any field shifts everything after it. Clone and RecordLength work on
' the whole buffer.
Option Strict Off
Option Explicit On

Friend NotInheritable Class MediaCodeRecord
    Inherits RecordBase
    Implements DalleNex.IMTAMCODRecord

    Public Sub New()
        MyBase.New()
        ' 1852 bytes cover every mapped field; the highest, sMediaCode, ends at 1769, so no
        ' property reaches the last 82 bytes.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287120660), 1852)
    End Sub

    Public Property sCode() As String Implements DalleNex.IMTAMCODRecord.sCode
        Get
            ' Three 10-character codes sit at 0, 10 and 20, followed by a 42-character description
            ' at 30–71.
            sCode = _recordBuffer2.ReadStringRaw(0, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 0, 10)
        End Set
    End Property


    Public Property sGroup() As String Implements DalleNex.IMTAMCODRecord.sGroup
        Get
            sGroup = _recordBuffer2.ReadStringRaw(10, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 10, 10)
        End Set
    End Property


    Public Property sSummary() As String Implements DalleNex.IMTAMCODRecord.sSummary
        Get
            sSummary = _recordBuffer2.ReadStringRaw(20, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 20, 10)
        End Set
    End Property


    Public Property sDesc() As String Implements DalleNex.IMTAMCODRecord.sDesc
        Get
            sDesc = _recordBuffer2.ReadStringRaw(30, 42)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 30, 42)
        End Set
    End Property


    Public Property dEntered() As Integer Implements DalleNex.IMTAMCODRecord.dEntered
        Get
            ' Dates are kept as raw Int32 values at 72, 76 and 80; no conversion happens in this
            ' class.
            dEntered = _recordBuffer2.ReadInt32(72)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 72)
        End Set
    End Property


    Public Property dFirstSale() As Integer Implements DalleNex.IMTAMCODRecord.dFirstSale
        Get
            dFirstSale = _recordBuffer2.ReadInt32(76)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 76)
        End Set
    End Property


    Public Property dLastSale() As Integer Implements DalleNex.IMTAMCODRecord.dLastSale
        Get
            dLastSale = _recordBuffer2.ReadInt32(80)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 80)
        End Set
    End Property


    Public Property lOrders() As Integer Implements DalleNex.IMTAMCODRecord.lOrders
        Get
            lOrders = _recordBuffer2.ReadInt32(84)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 84)
        End Set
    End Property


    Public Property cNetSales() As Decimal Implements DalleNex.IMTAMCODRecord.cNetSales
        Get
            ' Decimal slots are spaced 8 bytes apart (88, 96, 104), so the stored form takes 8
            ' bytes per value.
            cNetSales = _recordBuffer2.ReadDecimal(88)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 88)
        End Set
    End Property

    Public Property cNetCosts() As Decimal Implements DalleNex.IMTAMCODRecord.cNetCosts
        Get
            cNetCosts = _recordBuffer2.ReadDecimal(96)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 96)
        End Set
    End Property

    Public Property cFixCosts() As Decimal Implements DalleNex.IMTAMCODRecord.cFixCosts
        Get
            cFixCosts = _recordBuffer2.ReadDecimal(104)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 104)
        End Set
    End Property

    Public Property cCostAmts(ByVal x As Integer) As Decimal
        Get
            ' Not on the interface. x is passed with the bounds 1 and 10; ten 8-byte slots from
            ' 112 end at 191, just before the one-character fields.
            cCostAmts = _recordBuffer2.ReadDecimalField(112, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalField(value, 112, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property

    Public Property sClosed() As String Implements DalleNex.IMTAMCODRecord.sClosed
        Get
            ' Five one-character fields follow at 192 to 196, then a 255-character note at
            ' 197–451.
            sClosed = _recordBuffer2.ReadStringRaw(192, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 192, 1)
        End Set
    End Property

    Public Property sReport() As String Implements DalleNex.IMTAMCODRecord.sReport
        Get
            sReport = _recordBuffer2.ReadStringRaw(193, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 193, 1)
        End Set
    End Property

    Public Property sIncBBF() As String Implements DalleNex.IMTAMCODRecord.sIncBBF
        Get
            sIncBBF = _recordBuffer2.ReadStringRaw(194, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 194, 1)
        End Set
    End Property

    Public Property sRunBal() As String Implements DalleNex.IMTAMCODRecord.sRunBal
        Get
            sRunBal = _recordBuffer2.ReadStringRaw(195, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 195, 1)
        End Set
    End Property

    Public Property CalendarYear() As String Implements DalleNex.IMTAMCODRecord.CalendarYear
        Get
            ' A one-character string like the fields before it, not a number.
            CalendarYear = _recordBuffer2.ReadStringRaw(196, 1)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 196, 1)
        End Set
    End Property

    Public Property sNotes() As String Implements DalleNex.IMTAMCODRecord.sNotes
        Get
            sNotes = _recordBuffer2.ReadStringRaw(197, 255)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 197, 255)
        End Set
    End Property

    Public Property lFinOrders(ByVal x As Integer, ByVal y As Integer) As Integer Implements DalleNex.IMTAMCODRecord.lFinOrders
        Get
            ' Two-dimensional: x is passed with the bounds 0 and 2 and y with 0 and 13, each under
            ' its own looked-up name, preceded by the 3. That gives 3 × 14 = 42 Int32 slots, 168
            ' bytes from 452 ending at 619, exactly where cFinSales starts.
            lFinOrders = _recordBuffer2.ReadIntAt(452, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteIntAt(value, 452, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    Public Property cFinSales(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMCODRecord.cFinSales
        Get
            ' Same 42-slot shape as lFinOrders but with 8-byte Decimals: 42 × 8 = 336 bytes, so
            ' 620 + 336 = 956 is where cFinCosts starts.
            cFinSales = _recordBuffer2.ReadDecimalAt(620, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 620, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    Public Property cFinCosts(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMCODRecord.cFinCosts
        Get
            ' Another 336 bytes: 956 + 336 = 1292, the start of cFinFixed.
            cFinCosts = _recordBuffer2.ReadDecimalAt(956, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 956, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    Public Property cFinFixed(ByVal x As Integer, ByVal y As Integer) As Decimal Implements DalleNex.IMTAMCODRecord.cFinFixed
        Get
            ' Ends at 1292 + 336 − 1 = 1627, just before the year-to-date Int32 at 1628.
            cFinFixed = _recordBuffer2.ReadDecimalAt(1292, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimalAt(value, 1292, x, y, 3, ResourceStrings.Lookup(1287122163), 0, 2, ResourceStrings.Lookup(1287121948), 0, 13)
        End Set
    End Property

    Public Property lYTDFinOrders() As Integer Implements DalleNex.IMTAMCODRecord.lYTDFinOrders
        Get
            lYTDFinOrders = _recordBuffer2.ReadInt32(1628)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 1628)
        End Set
    End Property

    Public Property cYTDFinSales() As Decimal Implements DalleNex.IMTAMCODRecord.cYTDFinSales
        Get
            ' The year-to-date Decimals follow at 1632, 1640 and 1648, ending at 1655.
            cYTDFinSales = _recordBuffer2.ReadDecimal(1632)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1632)
        End Set
    End Property

    Public Property cYTDFinCosts() As Decimal Implements DalleNex.IMTAMCODRecord.cYTDFinCosts
        Get
            cYTDFinCosts = _recordBuffer2.ReadDecimal(1640)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1640)
        End Set
    End Property

    Public Property cYTDFinFixed() As Decimal Implements DalleNex.IMTAMCODRecord.cYTDFinFixed
        Get
            cYTDFinFixed = _recordBuffer2.ReadDecimal(1648)
        End Get
        Set(ByVal value As Decimal)
            _recordBuffer2.WriteDecimal(value, 1648)
        End Set
    End Property

    Public Property lActivityType() As Integer Implements DalleNex.IMTAMCODRecord.lActivityType
        Get
            ' Starts at 1756, so the 100 bytes from 1656 to 1755 belong to no property in this
            ' class.
            lActivityType = _recordBuffer2.ReadInt32(1756)
        End Get
        Set(ByVal value As Integer)
            _recordBuffer2.WriteInt32(value, 1756)
        End Set
    End Property

    Public Property sMediaCode() As String Implements DalleNex.IMTAMCODRecord.sMediaCode
        Get
            ' A second 10-character code at 1760–1769, separate from sCode at 0–9.
            sMediaCode = _recordBuffer2.ReadStringRaw(1760, 10)
        End Get
        Set(ByVal value As String)
            _recordBuffer2.WriteStringRaw(value, 1760, 10)
        End Set
    End Property

    Public Function Clone() As IMTAMCODRecord Implements IMTAMCODRecord.Clone
        ' The new record's constructor allocates a fresh 1852-byte buffer, which CopyFrom then
        ' fills from this one; the result is a distinct object.
        Dim recordCopy As New MediaCodeRecord
        recordCopy._recordBuffer2.CopyFrom(_recordBuffer2)
        Clone = recordCopy
    End Function

    Public Overloads Function RecordLength() As Integer
        ' Returns the buffer's ComputeChecksum result, not the 1852 passed to the constructor.
        RecordLength = _recordBuffer2.ComputeChecksum()
    End Function
End Class
