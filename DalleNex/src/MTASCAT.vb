' Wraps a category table through IMTASCAT: parent, category code, description, purchase totals and
' supplier count of the current CategoryRecord2 are exposed as properties, with purchases indexed
' by accounting year and period. A CategoryTable2 in FileObj performs opening, two keys,
' navigation and writes, and _catRecord is fetched again after construction, every Find and every
' insert. The year and period types come from EtaSysParamsLib, the only import beyond the table
' library.
Imports System
Imports EtaSysParamsLib
Imports BTRCTLLib
Imports System.Runtime.InteropServices

Public Class MTASCAT
	Implements IMTASCAT

	Private FileObj As CategoryTable2
	''' <summary>
	''' Replaced after each Find and insert; property writes land in whichever record this field
	''' holds at that moment.
	''' </summary>
	Friend _catRecord As CategoryRecord2

	''' <summary>
	''' Table then record, in that order; an exception from either is rethrown.
	''' </summary>
	Public Sub New()
		MyBase.New()

		Try
			FileObj = New CategoryTable2
			_catRecord = FileObj.GetCurrentRecord
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Parent code is the first part of key 1, ahead of the category code.
	''' </summary>
	Public Property sParent() As String Implements IMTASCAT.sParent
		Get
			Return _catRecord.sParent
		End Get
		Set(ByVal Value As String)
			_catRecord.sParent = Value
		End Set
	End Property

	Public Property sCat() As String Implements IMTASCAT.sCat
		Get
			Return _catRecord.sCat
		End Get
		Set(ByVal Value As String)
			_catRecord.sCat = Value
		End Set
	End Property

	Public Property sDesc() As String Implements IMTASCAT.sDesc
		Get
			Return _catRecord.sDesc
		End Get
		Set(ByVal Value As String)
			_catRecord.sDesc = Value
		End Set
	End Property

	''' <summary>
	''' Year and period are passed as given with no range check here, so which cells exist is
	''' decided by CategoryRecord2.
	''' </summary>
	Public Property cPurch(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTASCAT.cPurch
		Get
			Return _catRecord.cPurch(Year, Period)
		End Get
		Set(ByVal Value As Decimal)
			_catRecord.cPurch(Year, Period) = Value
		End Set
	End Property

	''' <summary>
	''' Stored apart from the per-period cPurch values; nothing in this class keeps the two in step.
	''' </summary>
	Public Property cYTDPurch() As Decimal Implements IMTASCAT.cYTDPurch
		Get
			Return _catRecord.cYTDPurch
		End Get
		Set(ByVal Value As Decimal)
			_catRecord.cYTDPurch = Value
		End Set
	End Property

	''' <summary>
	''' A count held as Int32 and written as given; this class never derives it from other data.
	''' </summary>
	Public Property lSuppliers() As Int32 Implements IMTASCAT.lSuppliers
		Get
			Return _catRecord.lSuppliers
		End Get
		Set(ByVal Value As Int32)
			_catRecord.lSuppliers = Value
		End Set
	End Property

	''' <summary>
	''' True only when the table's record length equals the end position of the record layout, for
	''' example 300 and 300; the file is not touched.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTASCAT.RecordLengthIsValid
		RecordLengthIsValid = (FileObj.Length = _catRecord.GetPosition)
	End Function

	Public Function GetLastError() As Integer Implements IMTASCAT.GetLastError
		GetLastError = FileObj.GetLastError
	End Function

	''' <summary>
	''' Copies this record's buffer through CopyFrom into a new instance whose own table has not
	''' been opened.
	''' </summary>
	Public Function Clone() As IMTASCAT Implements IMTASCAT.Clone
		Dim tmp As New MTASCAT
		tmp._catRecord._recordBuffer2.CopyFrom(_catRecord._recordBuffer2)
		Clone = tmp
	End Function

	Public Function CRC() As Integer Implements IMTASCAT.CRC
		' Comes from GetRecordLength, which computes the record's buffer checksum just as
		' GetChecksum does in other wrappers.
		CRC = _catRecord.GetRecordLength
	End Function

	Public ReadOnly Property TableName() As String Implements IMTASCAT.TableName
		Get
			TableName = FileObj.TableName
		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTASCAT.Count
		Get
			Count = FileObj.Count
		End Get
	End Property

	Public ReadOnly Property Length() As Integer Implements IMTASCAT.Length
		Get
			Length = FileObj.Length
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTASCAT.ReIndex
		ReIndex = FileObj.ReIndex
	End Function

	''' <summary>
	''' Uses OpenForTransaction with defaults of an empty file name, btrOpen.Normal and
	''' TransactionIds.eTrxNone.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCTLLib.btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASCAT.Open
		Open = FileObj.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function

	Public Function Close() As Boolean Implements IMTASCAT.Close
		Close = FileObj.Close
	End Function

	''' <summary>
	''' Key 0 is the category code alone; SearchByKey0 and SearchByCat both call SetKeyCat.
	''' </summary>
	Public Sub SearchByKey0(ByVal sCat As String) Implements IMTASCAT.SearchByKey0
		Call FileObj.SetKeyCat(sCat)
	End Sub
	Public Sub SearchByCat(ByVal sCat As String) Implements IMTASCAT.SearchByCat
		Call FileObj.SetKeyCat(sCat)
	End Sub
	Public Sub PopulateKey0() Implements IMTASCAT.PopulateKey0
		Call FileObj.SeekCurrentCat()
	End Sub

	''' <summary>
	''' Key 1 pairs parent with category; PopulateKey1 calls SeekCurrentParentCat without values
	''' instead.
	''' </summary>
	Public Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String) Implements IMTASCAT.SearchByKey1
		Call FileObj.SetKeyParentCat(sParent, sCat)
	End Sub
	Public Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String) Implements IMTASCAT.SearchByParentCat
		Call FileObj.SetKeyParentCat(sParent, sCat)
	End Sub
	Public Sub PopulateKey1() Implements IMTASCAT.PopulateKey1
		Call FileObj.SeekCurrentParentCat()
	End Sub

	''' <summary>
	''' Re-reads _catRecord after the table call even on False, as every Find here does.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindLessOrEqual
		FindLessOrEqual = FileObj.FindLessOrEqual(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindLessThan(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindLessThan
		FindLessThan = FileObj.FindLessThan(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindLast(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindLast
		FindLast = FileObj.FindLast(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindPrevious(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindPrevious
		FindPrevious = FileObj.FindPrevious(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindExact(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindExact
		FindExact = FileObj.FindExact(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindNext(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindNext
		FindNext = FileObj.FindNext(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindFirst(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindFirst
		FindFirst = FileObj.FindFirst(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindNearest(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASCAT.FindNearest
		FindNearest = FileObj.FindNearest(LockType)
		_catRecord = FileObj.GetCurrentRecord
	End Function

	''' <summary>
	''' Updates through the table only; the wrapper's record is not re-read.
	''' </summary>
	Public Function Update() As Boolean Implements IMTASCAT.Update
		Update = FileObj.Update
	End Function

	Public Function Insert() As Boolean Implements IMTASCAT.Insert
		Insert = InsertFromSimilarTable(Me)
	End Function

	''' <summary>
	''' Passes a clone of the source's record to SetCurrentRecord, inserts, then reloads _catRecord
	''' from the table regardless of the result.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTASCAT) As Boolean Implements IMTASCAT.InsertFromSimilarTable
		FileObj.SetCurrentRecord(Table._catRecord.Clone)
		InsertFromSimilarTable = FileObj.Insert
		_catRecord = FileObj.GetCurrentRecord
	End Function

	''' <summary>
	''' Returns the table's Zap result without refetching _catRecord.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTASCAT.Zap
		Zap = FileObj.Zap
	End Function

End Class
