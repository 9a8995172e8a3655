' Fixed-layout 3546-byte record whose properties read and write typed fields directly in one
' RecordBuffer at hard-coded byte offsets. Three text fields come first, then eight blocks of
' values indexed by year and period, then year-to-date totals and a product count. Nothing is
' cached: every get and set goes straight to the buffer. A table that shares this buffer therefore
' sees each change at once, and Clone is how to get a record with its own buffer. The offsets are
' the stored layout, so moving one field means changing every offset after it.
Option Strict Off
Option Explicit On
Friend NotInheritable Class CategoryRecord3
	Inherits RecordBase
	Implements DalleNex.IMTAPCATRecord
	
	
	Public Sub New()
		MyBase.New()
		' The buffer is 3546 bytes, but the accessors below reach only up to byte 3515, so the
		' last 30 bytes have no accessor in this class.
		_recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287119752), 3546)
	End Sub
	
	'==========================================================
	'Set up Accessors to allow direct access to the data fields
	'==========================================================
	
	Public Property sParent() As String Implements DalleNex.IMTAPCATRecord.sParent
		Get
			' Parent, category and description sit back to back at 0–19, 20–39 and 40–79, so the
			' first numeric block starts at byte 80.
			sParent = _recordBuffer2.ReadStringRaw(0, 20)
		End Get
		Set(ByVal Code As String)
			_recordBuffer2.WriteStringRaw(Code, 0, 20)
		End Set
	End Property
	
	Public Property sCategory() As String Implements DalleNex.IMTAPCATRecord.sCategory
		Get
			sCategory = _recordBuffer2.ReadStringRaw(20, 20)
		End Get
		Set(ByVal Code As String)
			_recordBuffer2.WriteStringRaw(Code, 20, 20)
		End Set
	End Property
	
	Public Property sDescription() As String Implements DalleNex.IMTAPCATRecord.sDescription
		Get
			sDescription = _recordBuffer2.ReadStringRaw(40, 40)
		End Get
		Set(ByVal Description As String)
			_recordBuffer2.WriteStringRaw(Description, 40, 40)
		End Set
	End Property
	
    ''' <summary>
    ''' Each block is indexed by year slot x (bounds 0 to 4) and period slot y (bounds 1 to 13),
    ''' both passed as the Integer values of their enums. This block runs from 80 to the next one at
    ''' 340, which is 260 bytes: 65 four-byte singles, one for each year and period pair. There is
    ''' no Implements clause here, so the property is reachable only through a CategoryRecord3
    ''' reference, not through the interface.
    ''' </summary>
    Public Property sngQtyIn(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Single
        Get
            sngQtyIn = _recordBuffer2.ReadSingleAt(80, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Single)
            ' The setter passes the same offset and bounds as the getter, and the two must be kept
            ' in step or reads and writes will land on different bytes.
            _recordBuffer2.WriteSingleAt(Val, 80, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property sngQtyOut(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Single Implements DalleNex.IMTAPCATRecord.sngQtyOut
        Get
            ' Starts 260 bytes after sngQtyIn. The same 260-byte step takes sngQtySold to 600.
            sngQtyOut = _recordBuffer2.ReadSingleAt(340, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Single)
            _recordBuffer2.WriteSingleAt(Val, 340, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property sngQtySold(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Single Implements DalleNex.IMTAPCATRecord.sngQtySold
        Get
            sngQtySold = _recordBuffer2.ReadSingleAt(600, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Single)
            _recordBuffer2.WriteSingleAt(Val, 600, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property cSales(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPCATRecord.cSales
        Get
            ' The decimal blocks step by 520 bytes (860, 1380, 1900, 2420, 2940), twice the step
            ' of the single blocks, which gives 8 bytes for each of the 65 slots. The last block
            ' ends at 2940 + 520 = 3460, exactly where the year-to-date fields begin.
            cSales = _recordBuffer2.ReadDecimalAt(860, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimalAt(Val, 860, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property cCost(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPCATRecord.cCost
        Get
            cCost = _recordBuffer2.ReadDecimalAt(1380, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimalAt(Val, 1380, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property cPurch(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPCATRecord.cPurch
        Get
            cPurch = _recordBuffer2.ReadDecimalAt(1900, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimalAt(Val, 1900, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property cValIn(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPCATRecord.cValIn
        Get
            cValIn = _recordBuffer2.ReadDecimalAt(2420, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimalAt(Val, 2420, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property

    Public Property cValOut(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Decimal Implements DalleNex.IMTAPCATRecord.cValOut
        Get
            cValOut = _recordBuffer2.ReadDecimalAt(2940, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Val As Decimal)
            _recordBuffer2.WriteDecimalAt(Val, 2940, CInt(x), CInt(y), 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property



    Public Property YtdQuantityIn() As Single Implements DalleNex.IMTAPCATRecord.YtdQuantityIn
		Get
			' The year-to-date quantities are plain values with no index: three 4-byte singles at
			' 3460, 3464 and 3468.
			YtdQuantityIn = _recordBuffer2.ReadSingle(3460)
		End Get
		Set(ByVal Value As Single)
			_recordBuffer2.WriteSingle(Value, 3460)
		End Set
	End Property
	
	Public Property YtdQuantityOut() As Single Implements DalleNex.IMTAPCATRecord.YtdQuantityOut
		Get
			YtdQuantityOut = _recordBuffer2.ReadSingle(3464)
		End Get
		Set(ByVal Value As Single)
			_recordBuffer2.WriteSingle(Value, 3464)
		End Set
	End Property
	
	Public Property sngYTDQtySold() As Single Implements DalleNex.IMTAPCATRecord.sngYTDQtySold
		Get
			sngYTDQtySold = _recordBuffer2.ReadSingle(3468)
		End Get
		Set(ByVal Value As Single)
			_recordBuffer2.WriteSingle(Value, 3468)
		End Set
	End Property
	
	Public Property cYTDSales() As Decimal Implements DalleNex.IMTAPCATRecord.cYTDSales
		Get
			' The year-to-date money totals are spaced 8 bytes apart, from 3472 through 3504, the
			' same width as the per-period decimals.
			cYTDSales = _recordBuffer2.ReadDecimal(3472)
		End Get
		Set(ByVal Value As Decimal)
			_recordBuffer2.WriteDecimal(Value, 3472)
		End Set
	End Property
	
	Public Property cYTDCost() As Decimal Implements DalleNex.IMTAPCATRecord.cYTDCost
		Get
			cYTDCost = _recordBuffer2.ReadDecimal(3480)
		End Get
		Set(ByVal Value As Decimal)
			_recordBuffer2.WriteDecimal(Value, 3480)
		End Set
	End Property
	
	Public Property cYTDPurch() As Decimal Implements DalleNex.IMTAPCATRecord.cYTDPurch
		Get
			cYTDPurch = _recordBuffer2.ReadDecimal(3488)
		End Get
		Set(ByVal Value As Decimal)
			_recordBuffer2.WriteDecimal(Value, 3488)
		End Set
	End Property
	
	Public Property cYTDValIn() As Decimal Implements DalleNex.IMTAPCATRecord.cYTDValIn
		Get
			cYTDValIn = _recordBuffer2.ReadDecimal(3496)
		End Get
		Set(ByVal Value As Decimal)
			_recordBuffer2.WriteDecimal(Value, 3496)
		End Set
	End Property
	
	Public Property cYTDValOut() As Decimal Implements DalleNex.IMTAPCATRecord.cYTDValOut
		Get
			cYTDValOut = _recordBuffer2.ReadDecimal(3504)
		End Get
		Set(ByVal Value As Decimal)
			_recordBuffer2.WriteDecimal(Value, 3504)
		End Set
	End Property
	
	Public Property lProducts() As Integer Implements DalleNex.IMTAPCATRecord.lProducts
		Get
			' The product count is the last mapped field, a 4-byte integer at 3512–3515.
			lProducts = _recordBuffer2.ReadInt32(3512)
		End Get
		Set(ByVal Value As Integer)
			_recordBuffer2.WriteInt32(Value, 3512)
		End Set
	End Property
	
	Public Function Clone() As DalleNex.IMTAPCATRecord Implements DalleNex.IMTAPCATRecord.Clone
		
		' The new record's constructor builds its own 3546-byte buffer, and CopyFrom then fills
		' that buffer from this record, so the clone holds a different buffer object.
		Dim NewRec As New CategoryRecord3
		NewRec._recordBuffer2.CopyFrom(Me._recordBuffer2)
		Clone = NewRec
		
	End Function
	
	Public Function RecordLength() As Integer
		RecordLength = _recordBuffer2.ComputeChecksum()
	End Function
	
End Class
