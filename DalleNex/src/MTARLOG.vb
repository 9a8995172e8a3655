' Wraps one log table behind IMTARLOG, exposing the fields of its current record as properties and
' forwarding open, close, key, navigation and write calls to a LogTable held in FileObj. Field
' access goes through _logRecord, which is taken from the table at construction and again after
' every Find and every insert, so the properties show the record the table last returned. Keys are
' set through paired SearchBy methods that call the same table method, and a Find variant is then
' chosen by the caller. Open is the only call here that gives the table a path, so the other file
' calls depend on it having run first.
Imports System
Imports BTRCTLLib
Imports System.Runtime.InteropServices

''' <summary>
''' Each instance builds its own LogTable, so two wrappers share no table or current record unless
''' the caller moves data between them with Clone or InsertFromSimilarTable.
''' </summary>
Public Class MTARLOG
	Implements IMTARLOG

	''' <summary>
	''' Assigned only in the constructor; every table-level call in the class goes through it.
	''' </summary>
	Private FileObj As LogTable
	''' <summary>
	''' Friend so Clone and InsertFromSimilarTable can reach another instance's record; reassigned
	''' after each Find and insert, so a reference taken earlier may no longer be the one the
	''' properties read.
	''' </summary>
	Friend _logRecord As ArchiveLogRecord

	''' <summary>
	''' Builds the table first and then reads its record, because _logRecord must come from that
	''' table; if either step throws, the exception is rethrown and no instance is produced.
	''' </summary>
	Public Sub New()
		MyBase.New()

		Try
			FileObj = New LogTable
			_logRecord = FileObj.GetRecord
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Each property below reads or writes the matching field of _logRecord directly, with no
	''' validation or trimming here, so length and padding rules belong to the record.
	''' </summary>
	Public Property sSource() As String Implements IMTARLOG.sSource
		Get
			Return _logRecord.sSource
		End Get
		Set(ByVal Value As String)
			_logRecord.sSource = Value
		End Set
	End Property

	Public Property sRefCode() As String Implements IMTARLOG.sRefCode
		Get
			Return _logRecord.sRefCode
		End Get
		Set(ByVal Value As String)
			_logRecord.sRefCode = Value
		End Set
	End Property

	''' <summary>
	''' Held as Int32, not a Date; whatever encoding the record uses is passed through unchanged.
	''' </summary>
	Public Property dDate() As Int32 Implements IMTARLOG.dDate
		Get
			Return _logRecord.dDate
		End Get
		Set(ByVal Value As Int32)
			_logRecord.dDate = Value
		End Set
	End Property

	Public Property lBatch() As Int32 Implements IMTARLOG.lBatch
		Get
			Return _logRecord.lBatch
		End Get
		Set(ByVal Value As Int32)
			_logRecord.lBatch = Value
		End Set
	End Property

	Public Property sDone() As String Implements IMTARLOG.sDone
		Get
			Return _logRecord.sDone
		End Get
		Set(ByVal Value As String)
			_logRecord.sDone = Value
		End Set
	End Property

	Public Property sTagCode() As String Implements IMTARLOG.sTagCode
		Get
			Return _logRecord.sTagCode
		End Get
		Set(ByVal Value As String)
			_logRecord.sTagCode = Value
		End Set
	End Property

	''' <summary>
	''' True when the table's record length equals the end position the record's layout reports; for
	''' example a table length of 120 against a position of 118 gives False.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTARLOG.RecordLengthIsValid
		RecordLengthIsValid = (FileObj.Length = _logRecord.GetPosition)
	End Function

	''' <summary>
	''' Returns the table's status from its last operation; the Boolean results of the other methods
	''' carry no detail, so call this after a False.
	''' </summary>
	Public Function GetLastError() As Integer Implements IMTARLOG.GetLastError
		GetLastError = FileObj.GetLastError
	End Function

	''' <summary>
	''' The copy gets a fresh LogTable that has never been opened, plus this record's _recordBuffer2
	''' passed through CopyFrom, so it carries field values but no file position or open state.
	''' </summary>
	Public Function Clone() As IMTARLOG Implements IMTARLOG.Clone
		Dim tmp As New MTARLOG
		tmp._logRecord._recordBuffer2.CopyFrom(_logRecord._recordBuffer2)
		Clone = tmp
	End Function

	Public Function CRC() As Integer Implements IMTARLOG.CRC
		' The value comes from GetArchiveLogLength, which computes the buffer checksum just as
		' GetChecksum does in MTARTRN and MTARVAT.
		CRC = _logRecord.GetArchiveLogLength
	End Function

	Public ReadOnly Property TableName() As String Implements IMTARLOG.TableName
		Get
			TableName = FileObj.TableName
		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTARLOG.Count
		Get
			Count = FileObj.Count
		End Get
	End Property

	Public ReadOnly Property Length() As Integer Implements IMTARLOG.Length
		Get
			Length = FileObj.Length
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTARLOG.ReIndex
		ReIndex = FileObj.ReIndex
	End Function

	''' <summary>
	''' Omitted arguments take an empty file name, btrOpen.Normal and TransactionIds.eTrxNone, each
	''' passed to OpenTransaction unchanged.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCTLLib.btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARLOG.Open
		Open = FileObj.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function

	Public Function Close() As Boolean Implements IMTARLOG.Close
		Close = FileObj.Close
	End Function

	''' <summary>
	''' SearchByKey0 and SearchBySourceRefCode are two names for one call; both hand source and
	''' reference code to WriteSourceRef, and neither calls a Find method itself.
	''' </summary>
	Public Sub SearchByKey0(ByVal sSource As String, ByVal sRefCode As String) Implements IMTARLOG.SearchByKey0
		Call FileObj.WriteSourceRef(sSource, sRefCode)
	End Sub
	Public Sub SearchBySourceRefCode(ByVal sSource As String, ByVal sRefCode As String) Implements IMTARLOG.SearchBySourceRefCode
		Call FileObj.WriteSourceRef(sSource, sRefCode)
	End Sub
	''' <summary>
	''' Calls SaveSourceRef with no values, so nothing from the caller reaches it; PopulateKey1 and
	''' PopulateKey2 follow the same pattern with their own table methods.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTARLOG.PopulateKey0
		Call FileObj.SaveSourceRef()
	End Sub

	Public Sub SearchByKey1(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Int32) Implements IMTARLOG.SearchByKey1
		Call FileObj.WriteSourceRefDate(sSource, sRefCode, dDate)
	End Sub
	Public Sub SearchBySourceRefCodeDate(ByVal sSource As String, ByVal sRefCode As String, ByVal dDate As Int32) Implements IMTARLOG.SearchBySourceRefCodeDate
		Call FileObj.WriteSourceRefDate(sSource, sRefCode, dDate)
	End Sub
	Public Sub PopulateKey1() Implements IMTARLOG.PopulateKey1
		Call FileObj.SaveSourceRefDate()
	End Sub

	''' <summary>
	''' Key 2 takes its parts as source, done flag, date, reference code, an order unlike the
	''' property order, so arguments must be matched by name.
	''' </summary>
	Public Sub SearchByKey2(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Int32, ByVal sRefCode As String) Implements IMTARLOG.SearchByKey2
		Call FileObj.WriteFullKey(sSource, sDone, dDate, sRefCode)
	End Sub
	Public Sub SearchBySourceDoneDateRefCode(ByVal sSource As String, ByVal sDone As String, ByVal dDate As Int32, ByVal sRefCode As String) Implements IMTARLOG.SearchBySourceDoneDateRefCode
		Call FileObj.WriteFullKey(sSource, sDone, dDate, sRefCode)
	End Sub
	Public Sub PopulateKey2() Implements IMTARLOG.PopulateKey2
		Call FileObj.SaveCompletion()
	End Sub

	''' <summary>
	''' Every Find below refetches the record even when the table call returns False, so after a
	''' failed search the properties show whatever the table then holds, not the record from before
	''' the call.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindLessOrEqual
		FindLessOrEqual = FileObj.FindLessOrEqual(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	Public Function FindLessThan(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindLessThan
		FindLessThan = FileObj.FindLessThan(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	Public Function FindLast(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindLast
		FindLast = FileObj.FindLast(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	Public Function FindPrevious(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindPrevious
		FindPrevious = FileObj.FindPrevious(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	Public Function FindExact(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindExact
		FindExact = FileObj.FindExact(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	Public Function FindNext(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindNext
		FindNext = FileObj.FindNext(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	Public Function FindFirst(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindFirst
		FindFirst = FileObj.FindFirst(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	Public Function FindNearest(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTARLOG.FindNearest
		FindNearest = FileObj.FindNearest(LockType)
		_logRecord = FileObj.GetRecord
	End Function

	''' <summary>
	''' Sends nothing from this wrapper; the update uses the record the table holds, and _logRecord
	''' is not refreshed afterwards.
	''' </summary>
	Public Function Update() As Boolean Implements IMTARLOG.Update
		Update = FileObj.Update
	End Function

	''' <summary>
	''' Inserting from this same instance hands the table a clone of its own current record.
	''' </summary>
	Public Function Insert() As Boolean Implements IMTARLOG.Insert
		Insert = InsertFromSimilarTable(Me)
	End Function

	''' <summary>
	''' SetRecord receives the result of the source record's Clone rather than the field itself;
	''' after the insert _logRecord is replaced by the table's record, whatever Insert returned.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTARLOG) As Boolean Implements IMTARLOG.InsertFromSimilarTable
		FileObj.SetRecord(Table._logRecord.Clone)
		InsertFromSimilarTable = FileObj.Insert
		_logRecord = FileObj.GetRecord
	End Function

	Public Function Zap() As Boolean Implements IMTARLOG.Zap
		Zap = FileObj.Zap
	End Function

End Class
