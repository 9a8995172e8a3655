' Presents a transaction table through IMTARTRN: six fields of the current TrnRecord are exposed
' as properties, while navigation, key setup and writes are forwarded to a TransactionTable in
' FileObj. After construction, every Find and every insert, _trnRecord is fetched again from the
' table, so property reads and writes reach the record the table last returned. Key 0 is built
' from a unique id and a line number through either of two equivalent search methods before a Find
' call.
Imports System
Imports BTRCTLLib
Imports System.Runtime.InteropServices

''' <summary>
''' One TransactionTable per instance; Clone and InsertFromSimilarTable are the only members that
''' touch another instance's record.
''' </summary>
Public Class MTARTRN
	Implements IMTARTRN

	Private FileObj As TransactionTable
	''' <summary>
	''' Replaced by each Find and insert, so a reference kept outside the class across those calls
	''' can go stale.
	''' </summary>
	Friend _trnRecord As TrnRecord

	''' <summary>
	''' If creating the table or fetching its record throws, the exception leaves the constructor
	''' and no instance is produced.
	''' </summary>
	Public Sub New()
		MyBase.New()

		Try
			FileObj = New TransactionTable
			_trnRecord = FileObj.GetRecord
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	Public Property lUniqueID() As Int32 Implements IMTARTRN.lUniqueID
		Get
			Return _trnRecord.lUniqueID
		End Get
		Set(ByVal Value As Int32)
			_trnRecord.lUniqueID = Value
		End Set
	End Property

	''' <summary>
	''' Int16 line number; together with lUniqueID it forms the key 0 values passed to WriteKeys.
	''' </summary>
	Public Property iLine() As Int16 Implements IMTARTRN.iLine
		Get
			Return _trnRecord.iLine
		End Get
		Set(ByVal Value As Int16)
			_trnRecord.iLine = Value
		End Set
	End Property

	Public Property lNLAcct() As Int32 Implements IMTARTRN.lNLAcct
		Get
			Return _trnRecord.lNLAcct
		End Get
		Set(ByVal Value As Int32)
			_trnRecord.lNLAcct = Value
		End Set
	End Property

	Public Property sNLDept() As String Implements IMTARTRN.sNLDept
		Get
			Return _trnRecord.sNLDept
		End Get
		Set(ByVal Value As String)
			_trnRecord.sNLDept = Value
		End Set
	End Property

	Public Property sDesc() As String Implements IMTARTRN.sDesc
		Get
			Return _trnRecord.sDesc
		End Get
		Set(ByVal Value As String)
			_trnRecord.sDesc = Value
		End Set
	End Property

	''' <summary>
	''' Decimal amount stored straight into the record; any rounding or range limit belongs to
	''' TrnRecord.
	''' </summary>
	Public Property cAmt() As Decimal Implements IMTARTRN.cAmt
		Get
			Return _trnRecord.cAmt
		End Get
		Set(ByVal Value As Decimal)
			_trnRecord.cAmt = Value
		End Set
	End Property

	''' <summary>
	''' Compares the table's record length with the position reached by the record's layout; any
	''' mismatch, for example 80 against 84, yields False.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTARTRN.RecordLengthIsValid
		RecordLengthIsValid = (FileObj.Length = _trnRecord.GetPosition)
	End Function

	Public Function GetLastError() As Integer Implements IMTARTRN.GetLastError
		GetLastError = FileObj.GetLastError
	End Function

	''' <summary>
	''' The copy is typed as the interface and holds a new table that has not been opened, with this
	''' record's buffer copied in through CopyFrom.
	''' </summary>
	Public Function Clone() As IMTARTRN Implements IMTARTRN.Clone
		Dim tmp As New MTARTRN
		tmp._trnRecord._recordBuffer2.CopyFrom(_trnRecord._recordBuffer2)
		Clone = tmp
	End Function

	''' <summary>
	''' Takes the value from the record's GetChecksum; MTARLOG reads a differently named record
	''' member for the same interface slot.
	''' </summary>
	Public Function CRC() As Integer Implements IMTARTRN.CRC
		CRC = _trnRecord.GetChecksum
	End Function

	Public ReadOnly Property TableName() As String Implements IMTARTRN.TableName
		Get
			TableName = FileObj.TableName
		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTARTRN.Count
		Get
			Count = FileObj.Count
		End Get
	End Property

	Public ReadOnly Property Length() As Integer Implements IMTARTRN.Length
		Get
			Length = FileObj.Length
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTARTRN.ReIndex
		ReIndex = FileObj.ReIndex
	End Function

	''' <summary>
	''' Returns OpenTransaction's result; on False, GetLastError gives the table's status code.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCTLLib.btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARTRN.Open
		Open = FileObj.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function

	Public Function Close() As Boolean Implements IMTARTRN.Close
		Close = FileObj.Close
	End Function

	''' <summary>
	''' Both key 0 methods pass id then line to WriteKeys; PopulateKey0 instead calls SaveKeys with
	''' no arguments.
	''' </summary>
	Public Sub SearchByKey0(ByVal lUniqueID As Int32, ByVal iLine As Int16) Implements IMTARTRN.SearchByKey0
		Call FileObj.WriteKeys(lUniqueID, iLine)
	End Sub
	Public Sub SearchByUniqueIDLine(ByVal lUniqueID As Int32, ByVal iLine As Int16) Implements IMTARTRN.SearchByUniqueIDLine
		Call FileObj.WriteKeys(lUniqueID, iLine)
	End Sub
	Public Sub PopulateKey0() Implements IMTARTRN.PopulateKey0
		Call FileObj.SaveKeys()
	End Sub

	''' <summary>
	''' The record is refetched after the table call regardless of its result, the pattern every
	''' Find in this class follows.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindLessOrEqual
		FindLessOrEqual = FileObj.FindLessOrEqual(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function FindLessThan(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindLessThan
		FindLessThan = FileObj.FindLessThan(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function FindLast(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindLast
		FindLast = FileObj.FindLast(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function FindPrevious(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindPrevious
		FindPrevious = FileObj.FindPrevious(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function FindExact(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindExact
		FindExact = FileObj.FindExact(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function FindNext(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindNext
		FindNext = FileObj.FindNext(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function FindFirst(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindFirst
		FindFirst = FileObj.FindFirst(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function FindNearest(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARTRN.FindNearest
		FindNearest = FileObj.FindNearest(LockType)
		_trnRecord = FileObj.GetRecord
	End Function

	''' <summary>
	''' No SetRecord here, unlike the insert path: Update relies on the table's own record and
	''' leaves _trnRecord as it was.
	''' </summary>
	Public Function Update() As Boolean Implements IMTARTRN.Update
		Update = FileObj.Update
	End Function

	Public Function Insert() As Boolean Implements IMTARTRN.Insert
		Insert = InsertFromSimilarTable(Me)
	End Function

	''' <summary>
	''' The parameter must be an MTARTRN because the method reads its Friend record field; passing
	''' Me, as Insert does, inserts a clone of this instance's own record.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTARTRN) As Boolean Implements IMTARTRN.InsertFromSimilarTable
		FileObj.SetRecord(Table._trnRecord.Clone)
		InsertFromSimilarTable = FileObj.Insert
		_trnRecord = FileObj.GetRecord
	End Function

	Public Function Zap() As Boolean Implements IMTARTRN.Zap
		Zap = FileObj.Zap
	End Function

End Class
