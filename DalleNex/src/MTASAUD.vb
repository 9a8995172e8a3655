' Wraps an audit table through IMTASAUD, exposing id, date-time, user, program, event and type of
' the current AuditRecord as properties. An AuditTable in FileObj does the file work and, unlike
' the log, transaction and VAT wrappers, is reached through GetCurrentRecord, SetCurrentRecord,
' OpenForTransaction and SetKey and SeekCurrent methods. Four keys are offered, each with a
' numbered and a named search method plus a PopulateKey method, and the record is re-read after
' every Find and insert.
Imports System
Imports BTRCTLLib
Imports System.Runtime.InteropServices

Public Class MTASAUD
	Implements IMTASAUD

	Private FileObj As AuditTable
	''' <summary>
	''' Reassigned from GetCurrentRecord after each Find and insert; the properties read and write
	''' whichever record was fetched last.
	''' </summary>
	Friend _audRecord As AuditRecord

	''' <summary>
	''' The table is built and its current record fetched before any Open; a failure in either step
	''' is rethrown to the caller.
	''' </summary>
	Public Sub New()
		MyBase.New()

		Try
			FileObj = New AuditTable
			_audRecord = FileObj.GetCurrentRecord
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	Public Property lID() As Int32 Implements IMTASAUD.lID
		Get
			Return _audRecord.lID
		End Get
		Set(ByVal Value As Int32)
			_audRecord.lID = Value
		End Set
	End Property

	''' <summary>
	''' Date and time held as a Double, not a Date; the same Double is the only part of key 3.
	''' </summary>
	Public Property dtDateTime() As Double Implements IMTASAUD.dtDateTime
		Get
			Return _audRecord.dtDateTime
		End Get
		Set(ByVal Value As Double)
			_audRecord.dtDateTime = Value
		End Set
	End Property

	''' <summary>
	''' User code is the middle part of key 1, after type and before id.
	''' </summary>
	Public Property sUserCode() As String Implements IMTASAUD.sUserCode
		Get
			Return _audRecord.sUserCode
		End Get
		Set(ByVal Value As String)
			_audRecord.sUserCode = Value
		End Set
	End Property

	''' <summary>
	''' Program is the middle part of key 2, after type and before id.
	''' </summary>
	Public Property sProgram() As String Implements IMTASAUD.sProgram
		Get
			Return _audRecord.sProgram
		End Get
		Set(ByVal Value As String)
			_audRecord.sProgram = Value
		End Set
	End Property

	Public Property sEvent() As String Implements IMTASAUD.sEvent
		Get
			Return _audRecord.sEvent
		End Get
		Set(ByVal Value As String)
			_audRecord.sEvent = Value
		End Set
	End Property

	''' <summary>
	''' Type is the second part of key 0 but the first part of keys 1 and 2.
	''' </summary>
	Public Property sType() As String Implements IMTASAUD.sType
		Get
			Return _audRecord.sType
		End Get
		Set(ByVal Value As String)
			_audRecord.sType = Value
		End Set
	End Property

	''' <summary>
	''' Checks that the table's record length matches the record's end position; 64 against 64
	''' returns True, 64 against 60 False.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTASAUD.RecordLengthIsValid
		RecordLengthIsValid = (FileObj.Length = _audRecord.GetPosition)
	End Function

	Public Function GetLastError() As Integer Implements IMTASAUD.GetLastError
		GetLastError = FileObj.GetLastError
	End Function

	''' <summary>
	''' The new instance gets its own AuditTable, never opened, plus this record's buffer copied
	''' through CopyFrom.
	''' </summary>
	Public Function Clone() As IMTASAUD Implements IMTASAUD.Clone
		Dim tmp As New MTASAUD
		tmp._audRecord._recordBuffer2.CopyFrom(_audRecord._recordBuffer2)
		Clone = tmp
	End Function

	Public Function CRC() As Integer Implements IMTASAUD.CRC
		CRC = _audRecord.GetChecksum
	End Function

	Public ReadOnly Property TableName() As String Implements IMTASAUD.TableName
		Get
			TableName = FileObj.TableName
		End Get
	End Property

	Public ReadOnly Property Count() As Integer Implements IMTASAUD.Count
		Get
			Count = FileObj.Count
		End Get
	End Property

	Public ReadOnly Property Length() As Integer Implements IMTASAUD.Length
		Get
			Length = FileObj.Length
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTASAUD.ReIndex
		ReIndex = FileObj.ReIndex
	End Function

	''' <summary>
	''' Forwards to OpenForTransaction with the same defaults as the other wrappers: empty file
	''' name, normal mode, no transaction.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As BTRCTLLib.btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASAUD.Open
		Open = FileObj.OpenForTransaction(DataPath, FileName, OpenMode, TrxID)
	End Function

	Public Function Close() As Boolean Implements IMTASAUD.Close
		Close = FileObj.Close
	End Function

	''' <summary>
	''' Key 0 is id then type; both search names call SetKeyIdAndType with the same pair.
	''' </summary>
	Public Sub SearchByKey0(ByVal lID As Int32, ByVal sType As String) Implements IMTASAUD.SearchByKey0
		Call FileObj.SetKeyIdAndType(lID, sType)
	End Sub
	Public Sub SearchByIDType(ByVal lID As Int32, ByVal sType As String) Implements IMTASAUD.SearchByIDType
		Call FileObj.SetKeyIdAndType(lID, sType)
	End Sub
	''' <summary>
	''' Calls SeekCurrentRecord with no values; each PopulateKey method here calls a different
	''' SeekCurrent method of the table for its own key.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTASAUD.PopulateKey0
		Call FileObj.SeekCurrentRecord()
	End Sub

	Public Sub SearchByKey1(ByVal sType As String, ByVal sUserCode As String, ByVal lID As Int32) Implements IMTASAUD.SearchByKey1
		Call FileObj.SetKeyTypeUserCodeId(sType, sUserCode, lID)
	End Sub
	Public Sub SearchByTypeUserCodeID(ByVal sType As String, ByVal sUserCode As String, ByVal lID As Int32) Implements IMTASAUD.SearchByTypeUserCodeID
		Call FileObj.SetKeyTypeUserCodeId(sType, sUserCode, lID)
	End Sub
	Public Sub PopulateKey1() Implements IMTASAUD.PopulateKey1
		Call FileObj.SeekCurrentTypeUserCode()
	End Sub

	Public Sub SearchByKey2(ByVal sType As String, ByVal sProgram As String, ByVal lID As Int32) Implements IMTASAUD.SearchByKey2
		Call FileObj.SetKeyTypeProgramId(sType, sProgram, lID)
	End Sub
	Public Sub SearchByTypeProgramID(ByVal sType As String, ByVal sProgram As String, ByVal lID As Int32) Implements IMTASAUD.SearchByTypeProgramID
		Call FileObj.SetKeyTypeProgramId(sType, sProgram, lID)
	End Sub
	Public Sub PopulateKey2() Implements IMTASAUD.PopulateKey2
		Call FileObj.SeekCurrentTypeProgram()
	End Sub

	''' <summary>
	''' Key 3 has one part, the Double date-time; SearchBytDateTime is the named alias of
	''' SearchByKey3.
	''' </summary>
	Public Sub SearchByKey3(ByVal dtDateTime As Double) Implements IMTASAUD.SearchByKey3
		Call FileObj.SetKeyDateTime(dtDateTime)
	End Sub
	Public Sub SearchBytDateTime(ByVal dtDateTime As Double) Implements IMTASAUD.SearchBytDateTime
		Call FileObj.SetKeyDateTime(dtDateTime)
	End Sub
	Public Sub PopulateKey3() Implements IMTASAUD.PopulateKey3
		Call FileObj.SeekCurrentDateTime()
	End Sub

	''' <summary>
	''' Like every Find here, reads the current record back after the table call whatever the
	''' Boolean result.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindLessOrEqual
		FindLessOrEqual = FileObj.FindLessOrEqual(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindLessThan(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindLessThan
		FindLessThan = FileObj.FindLessThan(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindLast(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindLast
		FindLast = FileObj.FindLast(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindPrevious(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindPrevious
		FindPrevious = FileObj.FindPrevious(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindExact(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindExact
		FindExact = FileObj.FindExact(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindNext(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindNext
		FindNext = FileObj.FindNext(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindFirst(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindFirst
		FindFirst = FileObj.FindFirst(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function FindNearest(Optional ByVal LockType As BTRCTLLib.btrLock = btrLock.None) As Boolean Implements IMTASAUD.FindNearest
		FindNearest = FileObj.FindNearest(LockType)
		_audRecord = FileObj.GetCurrentRecord
	End Function

	''' <summary>
	''' Only the table is told to update; _audRecord is neither sent nor refreshed here.
	''' </summary>
	Public Function Update() As Boolean Implements IMTASAUD.Update
		Update = FileObj.Update
	End Function

	Public Function Insert() As Boolean Implements IMTASAUD.Insert
		Insert = InsertFromSimilarTable(Me)
	End Function

	''' <summary>
	''' Installs a clone of the given wrapper's record with SetCurrentRecord, inserts it, then
	''' points _audRecord at the table's current record; Insert calls this with Me.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTASAUD) As Boolean Implements IMTASAUD.InsertFromSimilarTable
		FileObj.SetCurrentRecord(Table._audRecord.Clone)
		InsertFromSimilarTable = FileObj.Insert
		_audRecord = FileObj.GetCurrentRecord
	End Function

	Public Function Zap() As Boolean Implements IMTASAUD.Zap
		Zap = FileObj.Zap
	End Function

End Class
