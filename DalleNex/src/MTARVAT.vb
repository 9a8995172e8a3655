' Exposes a VAT record through IMTARVAT: scalar amounts, codes and flags are plain properties, and
' three indexed properties reach per-slot rate, net and VAT values by an integer index. A VatTable
' in FileObj handles opening, the single key on the unique id, navigation and writes, and
' _vatRecord is re-read from it after construction, each Find and each insert. Insert copies a
' record from this or another MTARVAT into the table and then switches the properties to the
' table's record.
Imports System
Imports BTRCTLLib
Imports System.Runtime.InteropServices

''' <summary>
''' Each instance creates its own VatTable, so cursors and current records are per instance.
''' </summary>
Public Class MTARVAT
	Implements IMTARVAT

	Private FileObj As VatTable
	''' <summary>
	''' Friend so another MTARVAT can read it in InsertFromSimilarTable and Clone can copy its
	''' buffer.
	''' </summary>
	Friend _vatRecord As VatRecord

	''' <summary>
	''' _vatRecord is taken from a table that has not yet been opened; any exception from creating
	''' the table or reading its record is rethrown.
	''' </summary>
	Public Sub New()
		MyBase.New()

		Try
			FileObj = New VatTable
			_vatRecord = FileObj.GetRecord
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	Public Property lUniqueID() As Int32 Implements IMTARVAT.lUniqueID
		Get
			Return _vatRecord.lUniqueID
		End Get
		Set(ByVal Value As Int32)
			_vatRecord.lUniqueID = Value
		End Set
	End Property

	''' <summary>
	''' Amount properties such as this pass Decimal values straight through; any conversion to the
	''' stored format happens in VatRecord.
	''' </summary>
	Public Property cCostAmt() As Decimal Implements IMTARVAT.cCostAmt
		Get
			Return _vatRecord.cCostAmt
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cCostAmt = Value
		End Set
	End Property

	''' <summary>
	''' String codes and flags are passed without trimming or case changes.
	''' </summary>
	Public Property sYEN() As String Implements IMTARVAT.sYEN
		Get
			Return _vatRecord.sYEN
		End Get
		Set(ByVal Value As String)
			_vatRecord.sYEN = Value
		End Set
	End Property

	Public Property sCountry() As String Implements IMTARVAT.sCountry
		Get
			Return _vatRecord.sCountry
		End Get
		Set(ByVal Value As String)
			_vatRecord.sCountry = Value
		End Set
	End Property

	Public Property sVATNum() As String Implements IMTARVAT.sVATNum
		Get
			Return _vatRecord.sVATNum
		End Get
		Set(ByVal Value As String)
			_vatRecord.sVATNum = Value
		End Set
	End Property

	Public Property cServAmt() As Decimal Implements IMTARVAT.cServAmt
		Get
			Return _vatRecord.cServAmt
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cServAmt = Value
		End Set
	End Property

	''' <summary>
	''' Index x goes to the record unchanged with no range check in this class, so whether an
	''' out-of-range slot fails depends on VatRecord alone.
	''' </summary>
	Public Property sngVatRate(ByVal x As Integer) As System.Single Implements IMTARVAT.sngVatRate
		Get
			Return _vatRecord.sngVatRate(x)
		End Get
		Set(ByVal Value As System.Single)
			_vatRecord.sngVatRate(x) = Value
		End Set
	End Property

	''' <summary>
	''' Same pass-through as sngVatRate; the wrapper keeps no copy of the array, so each read goes
	''' back to the current record.
	''' </summary>
	Public Property cNetAmt(ByVal x As Integer) As Decimal Implements IMTARVAT.cNetAmt
		Get
			Return _vatRecord.cNetAmt(x)
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cNetAmt(x) = Value
		End Set
	End Property

	''' <summary>
	''' A value written here is no longer visible through the properties once a Find or insert runs,
	''' since _vatRecord is then replaced.
	''' </summary>
	Public Property cVATAmt(ByVal x As Integer) As Decimal Implements IMTARVAT.cVATAmt
		Get
			Return _vatRecord.cVATAmt(x)
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cVATAmt(x) = Value
		End Set
	End Property

	Public Property sIO() As String Implements IMTARVAT.sIO
		Get
			Return _vatRecord.sIO
		End Get
		Set(ByVal Value As String)
			_vatRecord.sIO = Value
		End Set
	End Property

	Public Property sGS() As String Implements IMTARVAT.sGS
		Get
			Return _vatRecord.sGS
		End Get
		Set(ByVal Value As String)
			_vatRecord.sGS = Value
		End Set
	End Property

	''' <summary>
	''' Stored as a string, not a Boolean; which values mean yes or no is left to callers and the
	''' record.
	''' </summary>
	Public Property sHasRCSL() As String Implements IMTARVAT.sHasRCSL
		Get
			Return _vatRecord.sHasRCSL
		End Get
		Set(ByVal Value As String)
			_vatRecord.sHasRCSL = Value
		End Set
	End Property

	Public Property sIsCISTransaction() As String Implements IMTARVAT.sIsCISTransaction
		Get
			Return _vatRecord.sIsCISTransaction
		End Get
		Set(ByVal Value As String)
			_vatRecord.sIsCISTransaction = Value
		End Set
	End Property

	Public Property cRCSLAmt() As Decimal Implements IMTARVAT.cRCSLAmt
		Get
			Return _vatRecord.cRCSLAmt
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cRCSLAmt = Value
		End Set
	End Property

	Public Property cCISLabourAmt() As Decimal Implements IMTARVAT.cCISLabourAmt
		Get
			Return _vatRecord.cCISLabourAmt
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cCISLabourAmt = Value
		End Set
	End Property

	Public Property cCISMaterialAmt() As Decimal Implements IMTARVAT.cCISMaterialAmt
		Get
			Return _vatRecord.cCISMaterialAmt
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cCISMaterialAmt = Value
		End Set
	End Property

	Public Property cCISOtherTaxableAmt() As Decimal Implements IMTARVAT.cCISOtherTaxableAmt
		Get
			Return _vatRecord.cCISOtherTaxableAmt
		End Get
		Set(ByVal Value As Decimal)
			_vatRecord.cCISOtherTaxableAmt = Value
		End Set
	End Property

	''' <summary>
	''' Passes only when the record's end position equals the table length, for example 200 and 200;
	''' it reports a layout mismatch but changes nothing.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTARVAT.RecordLengthIsValid
		RecordLengthIsValid = (FileObj.Length = _vatRecord.GetPosition)
	End Function

	Public Function GetLastError() As Integer Implements IMTARVAT.GetLastError
		GetLastError = FileObj.GetLastError
	End Function

	''' <summary>
	''' The new instance's table has not been opened; only the record buffer is carried over through
	''' CopyFrom.
	''' </summary>
	Public Function Clone() As IMTARVAT Implements IMTARVAT.Clone
		Dim tmp As New MTARVAT
		tmp._vatRecord._recordBuffer2.CopyFrom(_vatRecord._recordBuffer2)
		Clone = tmp
	End Function

	''' <summary>
	''' Integer taken from the record's GetChecksum; this class does no calculation of its own.
	''' </summary>
	Public Function CRC() As Integer Implements IMTARVAT.CRC
		CRC = _vatRecord.GetChecksum
	End Function

	Public ReadOnly Property TableName() As String Implements IMTARVAT.TableName
		Get
			TableName = FileObj.TableName
		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTARVAT.Count
		Get
			Count = FileObj.Count
		End Get
	End Property

	Public ReadOnly Property Length() As Integer Implements IMTARVAT.Length
		Get
			Length = FileObj.Length
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTARVAT.ReIndex
		ReIndex = FileObj.ReIndex
	End Function

	''' <summary>
	''' Unlike the audit, category and order wrappers, this calls OpenTransaction; the defaults are
	''' an empty file name, normal mode and no transaction id.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCTLLib.btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARVAT.Open
		Open = FileObj.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function

	Public Function Close() As Boolean Implements IMTARVAT.Close
		Close = FileObj.Close
	End Function

	''' <summary>
	''' Key 0 is the unique id alone; SearchByKey0 and SearchByUniqueID both call WriteKey with it,
	''' and PopulateKey0 calls SaveKey with nothing.
	''' </summary>
	Public Sub SearchByKey0(ByVal lUniqueID As Int32) Implements IMTARVAT.SearchByKey0
		Call FileObj.WriteKey(lUniqueID)
	End Sub
	Public Sub SearchByUniqueID(ByVal lUniqueID As Int32) Implements IMTARVAT.SearchByUniqueID
		Call FileObj.WriteKey(lUniqueID)
	End Sub
	Public Sub PopulateKey0() Implements IMTARVAT.PopulateKey0
		Call FileObj.SaveKey()
	End Sub

	''' <summary>
	''' Refetches _vatRecord whatever the table returns, so a False result still changes which
	''' record the properties show.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindLessOrEqual
		FindLessOrEqual = FileObj.FindLessOrEqual(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	Public Function FindLessThan(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindLessThan
		FindLessThan = FileObj.FindLessThan(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	Public Function FindLast(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindLast
		FindLast = FileObj.FindLast(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	Public Function FindPrevious(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindPrevious
		FindPrevious = FileObj.FindPrevious(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	Public Function FindExact(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindExact
		FindExact = FileObj.FindExact(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	Public Function FindNext(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindNext
		FindNext = FileObj.FindNext(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	Public Function FindFirst(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindFirst
		FindFirst = FileObj.FindFirst(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	Public Function FindNearest(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARVAT.FindNearest
		FindNearest = FileObj.FindNearest(LockType)
		_vatRecord = FileObj.GetRecord
	End Function

	''' <summary>
	''' Writes through the table without pushing _vatRecord first, and does not refetch it
	''' afterwards.
	''' </summary>
	Public Function Update() As Boolean Implements IMTARVAT.Update
		Update = FileObj.Update
	End Function

	Public Function Insert() As Boolean Implements IMTARVAT.Insert
		Insert = InsertFromSimilarTable(Me)
	End Function

	''' <summary>
	''' Steps run in order: install a clone of the source record, insert, then take the table's
	''' record; the last step runs even when Insert returns False.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTARVAT) As Boolean Implements IMTARVAT.InsertFromSimilarTable
		FileObj.SetRecord(Table._vatRecord.Clone)
		InsertFromSimilarTable = FileObj.Insert
		_vatRecord = FileObj.GetRecord
	End Function

	''' <summary>
	''' Forwards to the table's Zap and returns its result; the wrapper's record is not refetched.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTARVAT.Zap
		Zap = FileObj.Zap
	End Function

End Class
