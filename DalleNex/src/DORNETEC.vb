' Three table classes, each built on TableBase, give typed access to one fixed-layout file:
' TrnTable (t_ImtAITRN), MtrnTable (t_ImtAMTRN) and PayMtrTable (t_ImtW3PMT). Each class holds one
' record object, and the table's RecordBuffer is taken from that object, so the two must always be
' replaced together, as SetObject and SetRecord do. The opening constructors run SetObject, then
' OpenTable, then load the current record's first-index key into KeyBuffer. Each key writer passes
' an index number and key length to SetIndex, then packs its values at fixed byte offsets. ReIndex
' builds a "$$$" file in the same folder and hands both tables to CompactInto.
#Region " t_ImtAITRN "

Friend NotInheritable Class TrnTable
	Inherits TableBase

	''/// <summary>
	''/// Defautl constructor - the Btrieve file is closed
	''/// on instantiation
	''/// </summary>
	Sub New()
		MyBase.New()
		_fileName = "t_ImtAITRN"
		' The parameterless constructor only prepares the buffers, folder and mode; it neither
		' opens the file nor fills the key buffer, so OpenTable or OpenForTransaction must come
		' later.
		Call SetObject(String.Empty, btrOpen.Normal)
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String)
		MyBase.New()
		_fileName = "t_ImtAITRN"
		Call SetObject(sDirectory, btrOpen.Normal)
		' SetObject runs first so the record buffer, key buffer, folder and open mode are set
		' before OpenTable uses the table. WriteCurrentRecord then loads the index 0 key from the
		' fresh record.
		Call OpenTable()
		Call WriteCurrentRecord()
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String, ByVal enOpenMode As DalleNex.btrOpen)
		MyBase.New()
		_fileName = "t_ImtAITRN"
		Call SetObject(sDirectory, enOpenMode)
		Call OpenTable()
		Call WriteCurrentRecord()
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String, ByVal sFileName As String, ByVal enOpenMode As DalleNex.btrOpen)
		MyBase.New()
		' An empty name falls back to the default file name; a Nothing name throws on .Length.
		' ReIndex uses this overload to open the "$$$" file.
		If sFileName.Length > 0 Then
			_fileName = sFileName
		Else
			_fileName = "t_ImtAITRN"
		End If
		Call SetObject(sDirectory, enOpenMode)
		Call OpenTable()
		Call WriteCurrentRecord()
	End Sub

	''/// <summary>
	''/// File name
	''/// </summary>
	Public Overrides ReadOnly Property TableName() As String
		Get
			TableName = "t_ImtAITRN"
		End Get
	End Property

	''/// <summary>
	''/// Re-Allocates records in the filesystem to the correct 
	''/// index structure.
	''/// </summary>
	Public Overrides Function ReIndex() As Boolean
		' A file name starting with "dbo." is passed to Zap before the compaction steps below.
		If _fileName.StartsWith("dbo.") Then
			Call Zap()
		End If
		Call CreateFile("t_ImtAITRN.$$$")
		' A second TrnTable is opened on the temporary file in the same folder and open mode.
		' CompactInto receives this table, that new table and the temporary name, and its result
		' is returned.
		ReIndex = CompactInto(Me, New TrnTable(GetFolderPath(), "t_ImtAITRN.$$$", _openMode), "t_ImtAITRN.$$$")
	End Function

#Region " Declarations "

	''/// <summary>
	''/// Private object variable
	''/// </summary>
	Private moTableDef As InterestTransactionRecord

#End Region

#Region " Object initializer/terminator "

	Private Sub SetObject(ByVal sDirectory As String, ByVal enOpenMode As DalleNex.btrOpen)
		' The key buffer is named from the prefix plus "0", which gives "t_ImtAITRN0" here.
		_keyPrefix = "t_ImtAITRN"

		' Each call creates a fresh record, so any record set earlier through SetRecord is
		' dropped.
		moTableDef = New InterestTransactionRecord

		Me.RecordBuffer = moTableDef._recordBuffer2
		Me.KeyBuffer = New RecordBuffer(_keyPrefix + CStr(0), 6)

		Call SetFolderPath(sDirectory)
		Me._openMode = enOpenMode
	End Sub

	''' <summary>
	''' This path is an alternative to the opening constructors: it opens under a transaction id
	''' instead of calling OpenTable.
	''' </summary>
	Friend Function OpenForTransaction(ByVal sDirectory As String, _
													ByVal sFileName As String, _
													ByVal enOpenMode As DalleNex.btrOpen, _
													ByVal lTRXID As TransactionIds) As Boolean

		' The ".dbf" suffix is added to the directory, not to the file name. For example,
		' "C:\data" becomes "C:\data.dbf" before it is passed to SetFolderPath.
		If Not sDirectory.EndsWith(".dbf") Then
			sDirectory &= ".dbf"
		End If

		' The Integer length converts to Boolean, so any nonzero length counts as true. This gives
		' the same result as the "> 0" test in the constructors.
		If sFileName.Length Then
			_fileName = sFileName
		Else
			_fileName = "t_ImtAITRN"
		End If

		Call SetObject(sDirectory, enOpenMode)
		' The Boolean from OpenWithModeAndTransaction becomes the result. The key buffer is still
		' loaded on the next line even when the open fails.
		OpenForTransaction = OpenWithModeAndTransaction(enOpenMode, lTRXID)
		Call WriteCurrentRecord()

	End Function

#End Region

#Region " SetKeyZero methods "

	''/// <summary>
	''/// Index Name - lBatch
	''/// Index Segments - lBatch:iLinum
	''/// </summary>
	Public Sub WriteBatchLinumRecord(ByVal lBatch As Int32, _
											ByVal iLinum As Int16)

		' Index 0 is 6 bytes long: lBatch fills bytes 0-3 and iLinum fills bytes 4-5.
		Call SetIndex(0, 6)
		Me.KeyBuffer.WriteInt32(lBatch, 0)
		Me.KeyBuffer.WriteInt16(iLinum, 4)

	End Sub
	''/// <summary>
	''/// Overload of WriteBatchLinumRecord
	''/// </summary>
	Public Sub PutBatchLinumRecord(ByVal lBatch As Int32, _
									ByVal iLinum As Int16)
		Call WriteBatchLinumRecord(lBatch, iLinum)
	End Sub

	Public Sub WriteCurrentRecord()
		' The index 0 key is taken from the current record's lBatch and iLinum fields.
		Call WriteBatchLinumRecord(CurrentRecord().lBatch, CurrentRecord().iLinum)
	End Sub

	''/// <summary>
	''/// Index Name - lInvBatch
	''/// Index Segments - lInvBatch
	''/// </summary>
	Public Sub WriteBatchRecord(ByVal lInvBatch As Int32)

		' Index 1 is a single 4-byte segment at offset 0.
		Call SetIndex(1, 4)
		Me.KeyBuffer.WriteInt32(lInvBatch, 0)

	End Sub

	''/// <summary>
	''/// Overload of WriteBatchRecord
	''/// </summary>
	Public Sub PutBatchRecord(ByVal lInvBatch As Int32)
		Call WriteBatchRecord(lInvBatch)
	End Sub

	Public Sub PutInvBatchRecord()
		' The index 1 key comes from the current record's lInvBatch field, even though the method
		' name begins with "Put".
		Call WriteBatchRecord(CurrentRecord().lInvBatch)
	End Sub

	''/// <summary>
	''/// Index Name - dCalcDatelBatchiLineno
	''/// Index Segments - dCalcDate:lBatch:iLinum
	''/// </summary>
	Public Sub WriteCalcRecord(ByVal dCalcDate As Int32, _
											ByVal lBatch As Int32, _
											ByVal iLinum As Int16)

		' Index 2 is 10 bytes long: dCalcDate fills bytes 0-3, lBatch fills bytes 4-7 and iLinum
		' fills bytes 8-9.
		Call SetIndex(2, 10)
		Me.KeyBuffer.WriteInt32(dCalcDate, 0)
		Me.KeyBuffer.WriteInt32(lBatch, 4)
		Me.KeyBuffer.WriteInt16(iLinum, 8)

	End Sub
	''/// <summary>
	''/// Overload of WriteCalcRecord
	''/// </summary>
	Public Sub PutCalcRecord(ByVal dCalcDate As Int32, _
									ByVal lBatch As Int32, _
									ByVal iLinum As Int16)
		Call WriteCalcRecord(dCalcDate, lBatch, iLinum)
	End Sub

	Public Sub WriteCalcDateRecord()
		Call WriteCalcRecord(CurrentRecord().dCalcDate, CurrentRecord().lBatch, CurrentRecord().iLinum)
	End Sub

#End Region

#Region " Properties "

	''' <summary>
	''' The held record object itself is returned, so setting fields on it changes the record that
	''' the table reads and writes.
	''' </summary>
	Public Function CurrentRecord() As DalleNex.IMTAITRNRecord
		CurrentRecord = moTableDef
	End Function

	Public Sub SetRecord(ByVal oRecord As DalleNex.IMTAITRNRecord)
		' CType throws InvalidCastException unless the object is an InterestTransactionRecord. A
		' Nothing argument gets past CType but then fails on the next line. The record buffer is
		' replaced along with the record so the two stay paired.
		moTableDef = CType(oRecord, InterestTransactionRecord)
		Me.RecordBuffer = moTableDef._recordBuffer2
	End Sub

#End Region

End Class
#End Region

#Region " t_ImtAMTRN "

Friend NotInheritable Class MtrnTable
	Inherits TableBase

	''/// <summary>
	''/// Defautl constructor - the Btrieve file is closed
	''/// on instantiation
	''/// </summary>
	Sub New()
		MyBase.New()
		' This class follows the same construction sequence as TrnTable, using the t_ImtAMTRN
		' names and its own record type.
		_fileName = "t_ImtAMTRN"
		Call SetObject(String.Empty, btrOpen.Normal)
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String)
		MyBase.New()
		_fileName = "t_ImtAMTRN"
		Call SetObject(sDirectory, btrOpen.Normal)
		Call OpenTable()
		Call WriteCurrentRecord()
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String, ByVal enOpenMode As DalleNex.btrOpen)
		MyBase.New()
		_fileName = "t_ImtAMTRN"
		Call SetObject(sDirectory, enOpenMode)
		Call OpenTable()
		Call WriteCurrentRecord()
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String, ByVal sFileName As String, ByVal enOpenMode As DalleNex.btrOpen)
		MyBase.New()
		If sFileName.Length > 0 Then
			_fileName = sFileName
		Else
			_fileName = "t_ImtAMTRN"
		End If
		Call SetObject(sDirectory, enOpenMode)
		Call OpenTable()
		Call WriteCurrentRecord()
	End Sub

	''/// <summary>
	''/// File name
	''/// </summary>
	Public Overrides ReadOnly Property TableName() As String
		Get
			TableName = "t_ImtAMTRN"
		End Get
	End Property

	''/// <summary>
	''/// Re-Allocates records in the filesystem to the correct 
	''/// index structure.
	''/// </summary>
	Public Overrides Function ReIndex() As Boolean
		If _fileName.StartsWith("dbo.") Then
			Call Zap()
		End If
		Call CreateFile("t_ImtAMTRN.$$$")
		' Compaction works the same way as TrnTable.ReIndex, using "t_ImtAMTRN.$$$" as the
		' temporary file.
		ReIndex = CompactInto(Me, New MtrnTable(GetFolderPath(), "t_ImtAMTRN.$$$", _openMode), "t_ImtAMTRN.$$$")
	End Function

#Region " Declarations "

	''/// <summary>
	''/// Private object variable
	''/// </summary>
	Private moTableDef As AmountTransactionRecord

#End Region

#Region " Object initializer/terminator "

	Private Sub SetObject(ByVal sDirectory As String, ByVal enOpenMode As DalleNex.btrOpen)
		_keyPrefix = "t_ImtAMTRN"

		moTableDef = New AmountTransactionRecord

		Me.RecordBuffer = moTableDef._recordBuffer2
		' The key buffer is created with 16 bytes, which matches the length of index 0.
		Me.KeyBuffer = New RecordBuffer(_keyPrefix + CStr(0), 16)

		Call SetFolderPath(sDirectory)
		Me._openMode = enOpenMode
	End Sub

	Friend Function OpenForTransaction(ByVal sDirectory As String, _
													ByVal sFileName As String, _
													ByVal enOpenMode As DalleNex.btrOpen, _
													ByVal lTRXID As TransactionIds) As Boolean

		' The directory gets the same ".dbf" suffix treatment as in TrnTable.OpenForTransaction.
		If Not sDirectory.EndsWith(".dbf") Then
			sDirectory &= ".dbf"
		End If

		If sFileName.Length Then
			_fileName = sFileName
		Else
			_fileName = "t_ImtAMTRN"
		End If

		Call SetObject(sDirectory, enOpenMode)
		OpenForTransaction = OpenWithModeAndTransaction(enOpenMode, lTRXID)
		Call WriteCurrentRecord()

	End Function

#End Region

#Region " SetKeyZero methods "

	''/// <summary>
	''/// Index Name - sCodelDate
	''/// Index Segments - sCode:lDate
	''/// </summary>
	Public Sub WriteCodeRecord(ByVal sCode As String, _
											ByVal lDate As Int32)

		' Index 0 is 16 bytes long: sCode takes bytes 0-9, bytes 10-11 are not written here, and
		' lDate takes bytes 12-15.
		Call SetIndex(0, 16)
		Me.KeyBuffer.WriteStringRaw(sCode, 0, 10)
		Me.KeyBuffer.WriteInt32(lDate, 12)

	End Sub
	''/// <summary>
	''/// Overload of WriteCodeRecord
	''/// </summary>
	Public Sub PutCodeRecord(ByVal sCode As String, _
									ByVal lDate As Int32)
		Call WriteCodeRecord(sCode, lDate)
	End Sub

	Public Sub WriteCurrentRecord()
		' The record's dDate field supplies the lDate segment of the key.
		Call WriteCodeRecord(CurrentRecord().sCode, CurrentRecord().dDate)
	End Sub

	''/// <summary>
	''/// Index Segments - sGroup:lDate:sCode
	''/// </summary>
	Public Sub WriteDateCodeRecord(ByVal sGroup As String, _
											ByVal lDate As Int32, _
											ByVal sCode As String)

		' Index 1 is 26 bytes long: sGroup takes bytes 0-9, lDate takes bytes 12-15 and sCode
		' takes bytes 16-25. Bytes 10-11 are skipped, as in index 0.
		Call SetIndex(1, 26)
		Me.KeyBuffer.WriteStringRaw(sGroup, 0, 10)
		Me.KeyBuffer.WriteInt32(lDate, 12)
		Me.KeyBuffer.WriteStringRaw(sCode, 16, 10)

	End Sub
	''/// <summary>
	''/// Overload of WriteDateCodeRecord
	''/// </summary>
	Public Sub PutDateCodeRecord(ByVal sGroup As String, _
									ByVal lDate As Int32, _
									ByVal sCode As String)
		Call WriteDateCodeRecord(sGroup, lDate, sCode)
	End Sub

	Public Sub PutGroupRecord()
		' The index 1 key is built from the current record's sGroup, dDate and sCode fields.
		Call WriteDateCodeRecord(CurrentRecord().sGroup, CurrentRecord().dDate, CurrentRecord().sCode)
	End Sub

	''/// <summary>
	''/// Index Name - sDategroupscode
	''/// Index Segments - sSummary:lDate:sGroup:sCode
	''/// </summary>
	Public Sub WriteSummaryRecord(ByVal sSummary As String, _
											ByVal lDate As Int32, _
											ByVal sGroup As String, _
											ByVal sCode As String)

		' Index 2 is 36 bytes long: sSummary takes bytes 0-9, lDate takes bytes 12-15, sGroup
		' takes bytes 16-25 and sCode takes bytes 26-35.
		Call SetIndex(2, 36)
		Me.KeyBuffer.WriteStringRaw(sSummary, 0, 10)
		Me.KeyBuffer.WriteInt32(lDate, 12)
		Me.KeyBuffer.WriteStringRaw(sGroup, 16, 10)
		Me.KeyBuffer.WriteStringRaw(sCode, 26, 10)

	End Sub
	''/// <summary>
	''/// Overload of WriteSummaryRecord
	''/// </summary>
	Public Sub PutSummaryRecord(ByVal sSummary As String, _
									ByVal lDate As Int32, _
									ByVal sGroup As String, _
									ByVal sCode As String)
		Call WriteSummaryRecord(sSummary, lDate, sGroup, sCode)
	End Sub

	Public Sub WriteFullSummary()
		Call WriteSummaryRecord(CurrentRecord().sSummary, CurrentRecord().dDate, CurrentRecord().sGroup, CurrentRecord().sCode)
	End Sub

	''/// <summary>
	''/// Index Name - lID
	''/// Index Segments - lID
	''/// </summary>
	Public Sub WriteIdRecord(ByVal lID As Int32)

		' Index 3 is a single 4-byte lID segment at offset 0.
		Call SetIndex(3, 4)
		Me.KeyBuffer.WriteInt32(lID, 0)

	End Sub

	''/// <summary>
	''/// Overload of WriteIdRecord
	''/// </summary>
	Public Sub PutIdRecord(ByVal lID As Int32)
		Call WriteIdRecord(lID)
	End Sub

	Public Sub PutCurrentId()
		' The record's Id field supplies the lID key value.
		Call WriteIdRecord(CurrentRecord().Id)
	End Sub

#End Region

#Region " Properties "

	Public Function CurrentRecord() As DalleNex.IMTAMTRNRecord
		CurrentRecord = moTableDef
	End Function

	Public Sub SetRecord(ByVal oRecord As DalleNex.IMTAMTRNRecord)
		' This cast throws InvalidCastException unless the object is an AmountTransactionRecord.
		' The record buffer is swapped along with the record.
		moTableDef = CType(oRecord, AmountTransactionRecord)
		Me.RecordBuffer = moTableDef._recordBuffer2
	End Sub

#End Region

End Class
#End Region

#Region " t_ImtW3PMT "

Friend NotInheritable Class PayMtrTable
	Inherits TableBase

	''/// <summary>
	''/// Defautl constructor - the Btrieve file is closed
	''/// on instantiation
	''/// </summary>
	Sub New()
		MyBase.New()
		_fileName = "t_ImtW3PMT"
		Call SetObject(String.Empty, btrOpen.Normal)
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String)
		MyBase.New()
		_fileName = "t_ImtW3PMT"
		Call SetObject(sDirectory, btrOpen.Normal)
		Call OpenTable()
		' Unlike the other two classes, this table fills its index 0 key from lPayBatch by calling
		' WriteCurrentPayBatch.
		Call WriteCurrentPayBatch()
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String, ByVal enOpenMode As DalleNex.btrOpen)
		MyBase.New()
		_fileName = "t_ImtW3PMT"
		Call SetObject(sDirectory, enOpenMode)
		Call OpenTable()
		Call WriteCurrentPayBatch()
	End Sub

	''/// <summary>
	''/// Overloaded Constructor
	''/// </summary>
	Sub New(ByVal sDirectory As String, ByVal sFileName As String, ByVal enOpenMode As DalleNex.btrOpen)
		MyBase.New()
		If sFileName.Length > 0 Then
			_fileName = sFileName
		Else
			_fileName = "t_ImtW3PMT"
		End If
		Call SetObject(sDirectory, enOpenMode)
		Call OpenTable()
		Call WriteCurrentPayBatch()
	End Sub

	''/// <summary>
	''/// File name
	''/// </summary>
	Public Overrides ReadOnly Property TableName() As String
		Get
			TableName = "t_ImtW3PMT"
		End Get
	End Property

	''/// <summary>
	''/// Re-Allocates records in the filesystem to the correct 
	''/// index structure.
	''/// </summary>
	Public Overrides Function ReIndex() As Boolean
		If _fileName.StartsWith("dbo.") Then
			Call Zap()
		End If
		Call CreateFile("t_ImtW3PMT.$$$")
		' Compaction follows the same steps, using "t_ImtW3PMT.$$$" and a new PayMtrTable opened
		' on that file.
		ReIndex = CompactInto(Me, New PayMtrTable(GetFolderPath(), "t_ImtW3PMT.$$$", _openMode), "t_ImtW3PMT.$$$")
	End Function

#Region " Declarations "

	''/// <summary>
	''/// Private object variable
	''/// </summary>
	Private moTableDef As PaymentBatchRecord

#End Region

#Region " Object initializer/terminator "

	Private Sub SetObject(ByVal sDirectory As String, ByVal enOpenMode As DalleNex.btrOpen)
		_keyPrefix = "t_ImtW3PMT"

		moTableDef = New PaymentBatchRecord

		Me.RecordBuffer = moTableDef._recordBuffer2
		' The key buffer is created with 4 bytes, which matches the length of index 0.
		Me.KeyBuffer = New RecordBuffer(_keyPrefix + CStr(0), 4)

		Call SetFolderPath(sDirectory)
		Me._openMode = enOpenMode
	End Sub

	Friend Function OpenForTransaction(ByVal sDirectory As String, _
													ByVal sFileName As String, _
													ByVal enOpenMode As DalleNex.btrOpen, _
													ByVal lTRXID As TransactionIds) As Boolean

		' As in the other classes, ".dbf" is appended to the directory when it is missing.
		If Not sDirectory.EndsWith(".dbf") Then
			sDirectory &= ".dbf"
		End If

		If sFileName.Length Then
			_fileName = sFileName
		Else
			_fileName = "t_ImtW3PMT"
		End If

		Call SetObject(sDirectory, enOpenMode)
		OpenForTransaction = OpenWithModeAndTransaction(enOpenMode, lTRXID)
		Call WriteCurrentPayBatch()

	End Function

#End Region

#Region " SetKeyZero methods "

	''/// <summary>
	''/// Index Name - lPayBatch
	''/// Index Segments - lPayBatch
	''/// </summary>
	Public Sub WritePayBatchRecord(ByVal lPayBatch As Int32)

		' Index 0 is a single 4-byte lPayBatch segment at offset 0.
		Call SetIndex(0, 4)
		Me.KeyBuffer.WriteInt32(lPayBatch, 0)

	End Sub

	''/// <summary>
	''/// Overload of WritePayBatchRecord
	''/// </summary>
	Public Sub PutPayBatchRecord(ByVal lPayBatch As Int32)
		Call WritePayBatchRecord(lPayBatch)
	End Sub

	Public Sub WriteCurrentPayBatch()
		Call WritePayBatchRecord(CurrentRecord().lPayBatch)
	End Sub

	''/// <summary>
	''/// Index Name - lPayBatchlInvoiceBatch
	''/// Index Segments - lPayBatch:lInvBatch
	''/// </summary>
	Public Sub WriteBatchPair(ByVal lPayBatch As Int32, _
											ByVal lInvBatch As Int32)

		' Index 1 is 8 bytes long: lPayBatch fills bytes 0-3 and lInvBatch fills bytes 4-7.
		Call SetIndex(1, 8)
		Me.KeyBuffer.WriteInt32(lPayBatch, 0)
		Me.KeyBuffer.WriteInt32(lInvBatch, 4)

	End Sub
	''/// <summary>
	''/// Overload of WriteBatchPair
	''/// </summary>
	Public Sub PutBatchPair(ByVal lPayBatch As Int32, _
									ByVal lInvBatch As Int32)
		Call WriteBatchPair(lPayBatch, lInvBatch)
	End Sub

	Public Sub PutCurrentBatchPair()
		' The index 1 key is built from the current record's lPayBatch and lInvBatch fields.
		Call WriteBatchPair(CurrentRecord().lPayBatch, CurrentRecord().lInvBatch)
	End Sub

	''/// <summary>
	''/// Index Name - lInvBatch
	''/// Index Segments - lInvBatch
	''/// </summary>
	Public Sub WriteInvBatchRecord(ByVal lInvBatch As Int32)

		' Index 2 is a single 4-byte lInvBatch segment, so it repeats the second half of the index
		' 1 key on its own.
		Call SetIndex(2, 4)
		Me.KeyBuffer.WriteInt32(lInvBatch, 0)

	End Sub

	''/// <summary>
	''/// Overload of WriteInvBatchRecord
	''/// </summary>
	Public Sub PutInvBatchRecord(ByVal lInvBatch As Int32)
		Call WriteInvBatchRecord(lInvBatch)
	End Sub

	Public Sub WriteCurrentInvBatch()
		Call WriteInvBatchRecord(CurrentRecord().lInvBatch)
	End Sub

#End Region

#Region " Properties "

	Public Function CurrentRecord() As DalleNex.IMTW3PMTRecord
		CurrentRecord = moTableDef
	End Function

	Public Sub SetRecord(ByVal oRecord As DalleNex.IMTW3PMTRecord)
		' This cast throws InvalidCastException unless the object is a PaymentBatchRecord.
		' Replacing the record buffer keeps table I/O aimed at the new record.
		moTableDef = CType(oRecord, PaymentBatchRecord)
		Me.RecordBuffer = moTableDef._recordBuffer2
	End Sub

#End Region

End Class
#End Region
