' Wraps an order-line table through IMTASKORD: code, parent code, description, line number, an
' alignment string, quantity and discount percentage of the current OrderLineRecord are exposed as
' properties. An OrderLineTable in FileObj performs opening, the single code-and-line key,
' navigation and writes. RecordObj is taken from the table at construction and refetched after
' each Find and each insert, so property access follows the table's last returned record.
Imports System
Imports BTRCTLLib
Imports System.Runtime.InteropServices

Public Class MTASKORD
	Implements IMTASKORD

	Private FileObj As OrderLineTable
	''' <summary>
	''' Used the same way as the record fields of the other wrappers, including Friend access from
	''' Clone and InsertFromSimilarTable.
	''' </summary>
	Friend RecordObj As OrderLineRecord

	''' <summary>
	''' Creates the table before reading its record; any exception from either step is rethrown.
	''' </summary>
	Public Sub New()
		MyBase.New()

		Try
			FileObj = New OrderLineTable
			RecordObj = FileObj.GetCurrentRecord
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	Public Property sCode() As String Implements IMTASKORD.sCode
		Get
			Return RecordObj.sCode
		End Get
		Set(ByVal Value As String)
			RecordObj.sCode = Value
		End Set
	End Property

	Public Property sPCode() As String Implements IMTASKORD.sPCode
		Get
			Return RecordObj.sPCode
		End Get
		Set(ByVal Value As String)
			RecordObj.sPCode = Value
		End Set
	End Property

	Public Property sDesc() As String Implements IMTASKORD.sDesc
		Get
			Return RecordObj.sDesc
		End Get
		Set(ByVal Value As String)
			RecordObj.sDesc = Value
		End Set
	End Property

	''' <summary>
	''' Line number, the second part of key 0 after the code.
	''' </summary>
	Public Property iLine() As Int16 Implements IMTASKORD.iLine
		Get
			Return RecordObj.iLine
		End Get
		Set(ByVal Value As Int16)
			RecordObj.iLine = Value
		End Set
	End Property

	''' <summary>
	''' Exposed as a string like any other field; reads and writes go to the record without checks.
	''' </summary>
	Public Property sByteAlign() As String Implements IMTASKORD.sByteAlign
		Get
			Return RecordObj.sByteAlign
		End Get
		Set(ByVal Value As String)
			RecordObj.sByteAlign = Value
		End Set
	End Property

	''' <summary>
	''' Single-precision values are passed through; this class does no rounding.
	''' </summary>
	Public Property sngQty() As System.Single Implements IMTASKORD.sngQty
		Get
			Return RecordObj.sngQty
		End Get
		Set(ByVal Value As System.Single)
			RecordObj.sngQty = Value
		End Set
	End Property

	''' <summary>
	''' Discount percentage as stored; nothing here applies it to the quantity or any amount.
	''' </summary>
	Public Property sngDiscPerc() As System.Single Implements IMTASKORD.sngDiscPerc
		Get
			Return RecordObj.sngDiscPerc
		End Get
		Set(ByVal Value As System.Single)
			RecordObj.sngDiscPerc = Value
		End Set
	End Property

	''' <summary>
	''' Compares table length with the record's end position, for example 96 and 96 gives True; a
	''' layout that stops short gives False.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTASKORD.RecordLengthIsValid
		RecordLengthIsValid = (FileObj.Length = RecordObj.GetPosition)
	End Function

	Public Function GetLastError() As Integer Implements IMTASKORD.GetLastError
		GetLastError = FileObj.GetLastError
	End Function

	''' <summary>
	''' The copy holds this record's buffer, passed through CopyFrom, and a new OrderLineTable that
	''' has not been opened.
	''' </summary>
	Public Function Clone() As IMTASKORD Implements IMTASKORD.Clone
		Dim tmp As New MTASKORD
		tmp.RecordObj._recordBuffer2.CopyFrom(RecordObj._recordBuffer2)
		Clone = tmp
	End Function

	''' <summary>
	''' Returns whatever the record's GetRecordLength gives, under the CRC name the interface
	''' requires.
	''' </summary>
	Public Function CRC() As Integer Implements IMTASKORD.CRC
		CRC = RecordObj.GetRecordLength
	End Function

	Public ReadOnly Property TableName() As String Implements IMTASKORD.TableName
		Get
			TableName = FileObj.TableName
		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTASKORD.Count
		Get
			Count = FileObj.Count
		End Get
	End Property

	Public ReadOnly Property Length() As Integer Implements IMTASKORD.Length
		Get
			Length = FileObj.Length
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTASKORD.ReIndex
		ReIndex = FileObj.ReIndex
	End Function

	''' <summary>
	''' Defaults match the other wrappers; the result is OpenForTransaction's Boolean, with detail
	''' from GetLastError.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCTLLib.btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASKORD.Open
		Open = FileObj.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function

	Public Function Close() As Boolean Implements IMTASKORD.Close
		Close = FileObj.Close
	End Function

	''' <summary>
	''' Both key 0 names pass code and line to SetKeyCodeLine; PopulateKey0 calls
	''' SeekCurrentCodeLine with no values.
	''' </summary>
	Public Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Int16) Implements IMTASKORD.SearchByKey0
		Call FileObj.SetKeyCodeLine(sCode, iLine)
	End Sub
	Public Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Int16) Implements IMTASKORD.SearchByCodeLine
		Call FileObj.SetKeyCodeLine(sCode, iLine)
	End Sub
	Public Sub PopulateKey0() Implements IMTASKORD.PopulateKey0
		Call FileObj.SeekCurrentCodeLine()
	End Sub

	''' <summary>
	''' Each Find here re-reads RecordObj after the table call, including when the call returns
	''' False.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindLessOrEqual
		FindLessOrEqual = FileObj.FindLessOrEqual(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	Public Function FindLessThan(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindLessThan
		FindLessThan = FileObj.FindLessThan(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	Public Function FindLast(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindLast
		FindLast = FileObj.FindLast(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	Public Function FindPrevious(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindPrevious
		FindPrevious = FileObj.FindPrevious(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	Public Function FindExact(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindExact
		FindExact = FileObj.FindExact(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	Public Function FindNext(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindNext
		FindNext = FileObj.FindNext(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	Public Function FindFirst(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindFirst
		FindFirst = FileObj.FindFirst(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	Public Function FindNearest(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASKORD.FindNearest
		FindNearest = FileObj.FindNearest(LockType)
		RecordObj = FileObj.GetCurrentRecord
	End Function

	''' <summary>
	''' Calls the table's Update without sending RecordObj or refreshing it.
	''' </summary>
	Public Function Update() As Boolean Implements IMTASKORD.Update
		Update = FileObj.Update
	End Function

	Public Function Insert() As Boolean Implements IMTASKORD.Insert
		Insert = InsertFromSimilarTable(Me)
	End Function

	''' <summary>
	''' Clones the source's RecordObj into the table, inserts, then reloads RecordObj from the table
	''' whatever Insert returned; Insert uses Me as the source.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTASKORD) As Boolean Implements IMTASKORD.InsertFromSimilarTable
		FileObj.SetCurrentRecord(Table.RecordObj.Clone)
		InsertFromSimilarTable = FileObj.Insert
		RecordObj = FileObj.GetCurrentRecord
	End Function

	''' <summary>
	''' Returns the table's Zap result; RecordObj keeps the record it held before.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTASKORD.Zap
		Zap = FileObj.Zap
	End Function

End Class
