''' <summary>
''' Wraps five record tables (SummaryTable2, SourceReferenceTable, RecurringHeaderTable,
''' RecurringHistoryTable and RecurringInvoiceLineTable) in classes that expose each record's fields
''' as properties and forward file operations to the table. Each class pairs a private oTable with a
''' Friend Record. After every Find call and every insert, Record is reloaded from the table's
''' current record, so the getters and setters act on the row that call left there. The Find methods
''' take no key, so a SearchBy or PopulateKey method prepares oTable's key state beforehand. Four
''' classes implement an interface of matching name, while BankReconciliation implements none and
''' maps its property names onto generic record accessors such as GetKey and GetTaxAmount.
''' </summary>
Public Class BankReconciliation

	''' <summary>
	''' The table owns the file handle and the key state; every operation in this class is forwarded
	''' to it, and Record is re-read from it after each positioning call and after Insert.
	''' </summary>
	Private oTable As SummaryTable2
	''' <summary>
	''' Friend rather than Private so Clone and InsertFromSimilarTable can read or replace the
	''' record of another BankReconciliation instance.
	''' </summary>
	Friend Record As SummaryRecord

	Public Sub New()
		MyBase.New()
		Try
			' The table is built first because Record is taken from it; without the next line
			' Record would stay Nothing and the first property access would raise
			' NullReferenceException.
			oTable = New SummaryTable2
			Record = oTable.GetRecord
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' The account number lives in the record's generic key slot, which is the same kind of value
	''' SearchByBankAccountNum passes to WriteKey.
	''' </summary>
	Public Property lBankAccountNum() As Integer
		Get
			Return Record.GetKey
		End Get
		Set(ByVal value As Integer)
			Record.SetKey(value)
		End Set
	End Property
	''' <summary>
	''' Held as Integer, not Date, so any conversion between calendar dates and the stored number
	''' happens outside this class.
	''' </summary>
	Public Property dStatementEndingDate() As Integer
		Get
			Return Record.GetSubKey
		End Get
		Set(ByVal value As Integer)
			Record.SetSubKey(value)
		End Set
	End Property
	Public Property cStartingBalance() As Decimal
		Get
			Return Record.GetBaseAmount
		End Get
		Set(ByVal value As Decimal)
			Record.SetBaseAmount(value)
		End Set
	End Property
	''' <summary>
	''' The ending balance goes through the record's tax-amount accessor; callers see only the
	''' property name, so renaming either side must keep this pairing.
	''' </summary>
	Public Property cEndBalance() As Decimal
		Get
			Return Record.GetTaxAmount
		End Get
		Set(ByVal value As Decimal)
			Record.SetTaxAmount(value)
		End Set
	End Property
	''' <summary>
	''' Stored through the record's flags slot as a plain Integer, with no range check here.
	''' </summary>
	Public Property dReconciliationWhen() As Integer
		Get
			Return Record.GetFlags
		End Get
		Set(ByVal value As Integer)
			Record.SetFlags(value)
		End Set
	End Property
	''' <summary>
	''' Routed through the currency-code accessor of the record, so whatever limits SetCurrencyCode
	''' applies also apply to this name.
	''' </summary>
	Public Property sReconciliationBy() As String
		Get
			Return Record.GetCurrencyCode
		End Get
		Set(ByVal value As String)
			Record.SetCurrencyCode(value)
		End Set
	End Property
	''' <summary>
	''' Although named as unused, it still reads and writes the record's notes slot, so values set
	''' here stay in Record like any other field.
	''' </summary>
	Public Property sUnused() As String
		Get
			Return Record.GetNotes
		End Get
		Set(ByVal value As String)
			Record.SetNotes(value)
		End Set
	End Property

	''' <summary>
	''' Compares the table's Length with the record's GetPosition and is True only when they match;
	''' for example, a Length of 120 with a GetPosition of 120 gives True, while 120 against 118
	''' gives False.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean
		Return (oTable.Length = Record.GetPosition)
	End Function
	''' <summary>
	''' The Boolean results of Open, Find, Insert and Update only say whether the call worked; after
	''' a False, this returns the table's error code for that failure.
	''' </summary>
	Public Function GetLastError() As Integer
		Return oTable.GetLastError
	End Function
	''' <summary>
	''' The clone constructs its own table and then has its Record field replaced by a Duplicate of
	''' this one. Clone never calls Open and does not touch the clone's oTable, so the clone's
	''' Record and its table's current record are different objects. The clone can still feed
	''' InsertFromSimilarTable, which reads only Record.
	''' </summary>
	Public Function Clone() As BankReconciliation
		Dim MyClone As New BankReconciliation
		MyClone.Record = Me.Record.Duplicate
		Return (MyClone)
	End Function
	''' <summary>
	''' Taken from Record, not from oTable, so it covers the row currently loaded in this wrapper.
	''' </summary>
	Public Function CRC() As Integer
		Return Record.GetChecksum
	End Function

	Public ReadOnly Property TableName() As String
		Get
			Return (oTable.TableName)
		End Get
	End Property
	''' <summary>
	''' Count and Length are asked of the table each time; nothing is cached in this class.
	''' </summary>
	Public ReadOnly Property Count() As Integer
		Get
			Return (oTable.Count)
		End Get
	End Property
	Public ReadOnly Property Length() As Integer
		Get
			Return (oTable.Length)
		End Get
	End Property

	''' <summary>
	''' Forwards to the table unchanged and returns its success flag.
	''' </summary>
	Public Function ReIndex() As Boolean
		Return oTable.ReIndex
	End Function

	''' <summary>
	''' All four arguments go straight to OpenTransaction; by default the mode is Normal and no
	''' transaction id is used. The result is not checked here, so callers test the Boolean and use
	''' GetLastError on False.
	''' </summary>
	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
		Return (oTable.OpenTransaction(DataPath, FileName, OpenMode, TrxID))
	End Function
	Public Function Close() As Boolean
		Return (oTable.Close)
	End Function

	''' <summary>
	''' SearchByKey0 and SearchByBankAccountNum are identical; both hand the number to WriteKey, one
	''' naming the index by position and the other by field.
	''' </summary>
	Public Sub SearchByKey0(ByVal lBankAccountNum As Integer)
		oTable.WriteKey(lBankAccountNum)
	End Sub
	Public Sub SearchByBankAccountNum(ByVal lBankAccountNum As Integer)
		oTable.WriteKey(lBankAccountNum)
	End Sub
	''' <summary>
	''' Takes no value, so the key SaveKey prepares comes from oTable's own state rather than from
	''' an argument.
	''' </summary>
	Public Sub PopulateKey0()
		oTable.SaveKey()
	End Sub


	''' <summary>
	''' The search runs on oTable, and then Record is reassigned from GetRecord whether or not it
	''' succeeded. After a False, Record holds whatever the table then has, so check the result
	''' before reading properties.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindLessOrEqual(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindLessThan(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindLast(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	''' <summary>
	''' FindPrevious and FindNext pass no key, so where they land depends on the position oTable
	''' kept from an earlier call.
	''' </summary>
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindPrevious(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	''' <summary>
	''' FindExact relies entirely on the key set beforehand through SearchByKey0,
	''' SearchByBankAccountNum or PopulateKey0.
	''' </summary>
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindExact(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindNext(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindFirst(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
		Dim ret As Boolean
		ret = oTable.FindNearest(LockType)
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	''' <summary>
	''' No record is handed to oTable and Record is not reloaded. Update therefore depends on oTable
	''' already seeing changes made through the setters, and unlike Insert it leaves this wrapper's
	''' Record object in place.
	''' </summary>
	Public Function Update() As Boolean
		Return oTable.Update
	End Function
	''' <summary>
	''' Insert is InsertFromSimilarTable applied to this instance, so both go through one code path.
	''' </summary>
	Public Function Insert() As Boolean
		Return (InsertFromSimilarTable(Me))
	End Function
	''' <summary>
	''' Table can be another BankReconciliation, such as a Clone, which lets a row read through one
	''' wrapper be written through this wrapper's table. The steps are to load the duplicate into
	''' oTable, insert it, and then reload Record. Record is replaced even if Insert returns False.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As BankReconciliation) As Boolean
		Dim ret As Boolean
		' A Duplicate is passed rather than Table.Record itself, so this table is not handed the
		' source wrapper's own record object.
		oTable.SetRecord(Table.Record.Duplicate)
		ret = oTable.Insert
		Me.Record = oTable.GetRecord
		Return ret
	End Function
	''' <summary>
	''' Forwards directly to oTable.Zap with no guard or confirmation in this class.
	''' </summary>
	Public Function Zap() As Boolean
		Return (oTable.Zap)
	End Function

End Class
''' <summary>
''' Applies the same wrapper pattern to SourceReferenceTable, implementing IMTAREC with Record typed
''' as ReconciliationRecord. Each fetch from the table is cast with CType, which throws
''' InvalidCastException if the table returns any other record type.
''' </summary>
Public Class MTAREC
	Implements IMTAREC

	Private oTable As SourceReferenceTable
	Friend Record As ReconciliationRecord

	Public Sub New()
		MyBase.New()
		Try
			oTable = New SourceReferenceTable
			' If the cast fails, the Catch rethrows and New fails, so no instance is ever left
			' with a Nothing Record.
			Record = CType(oTable.GetRecord, ReconciliationRecord)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' These properties read and write named fields on ReconciliationRecord directly, unlike
	''' BankReconciliation, which goes through Get and Set methods.
	''' </summary>
	Public Property sSource() As String Implements IMTAREC.sSource
		Get
			Return Record.sSource
		End Get
		Set(ByVal value As String)
			Record.sSource = value
		End Set
	End Property
	Public Property sRefCode() As String Implements IMTAREC.sRefCode
		Get
			Return Record.sRefCode
		End Get
		Set(ByVal value As String)
			Record.sRefCode = value
		End Set
	End Property
	''' <summary>
	''' A Short, so it is limited to -32768 through 32767. It is the third part of key 1, after
	''' sSource and sRefCode.
	''' </summary>
	Public Property iLine() As Short Implements IMTAREC.iLine
		Get
			Return Record.iLine
		End Get
		Set(ByVal value As Short)
			Record.iLine = value
		End Set
	End Property
	Public Property sCode() As String Implements IMTAREC.sCode
		Get
			Return Record.sCode
		End Get
		Set(ByVal value As String)
			Record.sCode = value
		End Set
	End Property
	Public Property lNLAcct() As Integer Implements IMTAREC.lNLAcct
		Get
			Return Record.lNLAcct
		End Get
		Set(ByVal value As Integer)
			Record.lNLAcct = value
		End Set
	End Property
	Public Property sNLDept() As String Implements IMTAREC.sNLDept
		Get
			Return Record.sNLDept
		End Get
		Set(ByVal value As String)
			Record.sNLDept = value
		End Set
	End Property
	Public Property sSubType() As String Implements IMTAREC.sSubType
		Get
			Return Record.sSubType
		End Get
		Set(ByVal value As String)
			Record.sSubType = value
		End Set
	End Property
	Public Property dLastPost() As Integer Implements IMTAREC.dLastPost
		Get
			Return Record.dLastPost
		End Get
		Set(ByVal value As Integer)
			Record.dLastPost = value
		End Set
	End Property
	Public Property cAmt() As Decimal Implements IMTAREC.cAmt
		Get
			Return Record.cAmt
		End Get
		Set(ByVal value As Decimal)
			Record.cAmt = value
		End Set
	End Property
	Public Property cCost() As Decimal Implements IMTAREC.cCost
		Get
			Return Record.cCost
		End Get
		Set(ByVal value As Decimal)
			Record.cCost = value
		End Set
	End Property
	Public Property sDesc() As String Implements IMTAREC.sDesc
		Get
			Return Record.sDesc
		End Get
		Set(ByVal value As String)
			Record.sDesc = value
		End Set
	End Property
	''' <summary>
	''' This indexed property has no Implements clause, unlike cVATAmt, so callers holding only an
	''' IMTAREC reference cannot reach it.
	''' </summary>
	Public Property cNetAmt(ByVal x As Integer) As Decimal
		Get
			Return Record.cNetAmt(x)
		End Get
		Set(ByVal value As Decimal)
			Record.cNetAmt(x) = value
		End Set
	End Property
	''' <summary>
	''' The index x is passed through unchecked, so valid values and out-of-range behaviour are
	''' decided by ReconciliationRecord.cVATAmt.
	''' </summary>
	Public Property cVATAmt(ByVal x As Integer) As Decimal Implements IMTAREC.cVATAmt
		Get
			Return Record.cVATAmt(x)
		End Get
		Set(ByVal value As Decimal)
			Record.cVATAmt(x) = value
		End Set
	End Property
	Public Property dChgDate() As Integer Implements IMTAREC.dChgDate
		Get
			Return Record.dChgDate
		End Get
		Set(ByVal value As Integer)
			Record.dChgDate = value
		End Set
	End Property
	Public Property iTimesPost() As Short Implements IMTAREC.iTimesPost
		Get
			Return Record.iTimesPost
		End Get
		Set(ByVal value As Short)
			Record.iTimesPost = value
		End Set
	End Property
	Public Property sWho() As String Implements IMTAREC.sWho
		Get
			Return Record.sWho
		End Get
		Set(ByVal value As String)
			Record.sWho = value
		End Set
	End Property
	Public Property sType() As String Implements IMTAREC.sType
		Get
			Return Record.sType
		End Get
		Set(ByVal value As String)
			Record.sType = value
		End Set
	End Property
	Public Property iPeriod() As Short Implements IMTAREC.iPeriod
		Get
			Return Record.iPeriod
		End Get
		Set(ByVal value As Short)
			Record.iPeriod = value
		End Set
	End Property
	Public Property sPerName() As String Implements IMTAREC.sPerName
		Get
			Return Record.sPerName
		End Get
		Set(ByVal value As String)
			Record.sPerName = value
		End Set
	End Property
	Public Property sHENX() As String Implements IMTAREC.sHENX
		Get
			Return Record.sHENX
		End Get
		Set(ByVal value As String)
			Record.sHENX = value
		End Set
	End Property
	Public Property sVATInput() As String Implements IMTAREC.sVATInput
		Get
			Return Record.sVATInput
		End Get
		Set(ByVal value As String)
			Record.sVATInput = value
		End Set
	End Property
	Public Property sCountry() As String Implements IMTAREC.sCountry
		Get
			Return Record.sCountry
		End Get
		Set(ByVal value As String)
			Record.sCountry = value
		End Set
	End Property
	Public Property sVATNum() As String Implements IMTAREC.sVATNum
		Get
			Return Record.sVATNum
		End Get
		Set(ByVal value As String)
			Record.sVATNum = value
		End Set
	End Property
	Public Property sReference() As String Implements IMTAREC.sReference
		Get
			Return Record.sReference
		End Get
		Set(ByVal value As String)
			Record.sReference = value
		End Set
	End Property
	Public Property iHeadLines() As Short Implements IMTAREC.iHeadLines
		Get
			Return Record.iHeadLines
		End Get
		Set(ByVal value As Short)
			Record.iHeadLines = value
		End Set
	End Property
	Public Property sReconciled() As String Implements IMTAREC.sReconciled
		Get
			Return Record.sReconciled
		End Get
		Set(ByVal value As String)
			Record.sReconciled = value
		End Set
	End Property
	Public Property sHeaderDesc() As String Implements IMTAREC.sHeaderDesc
		Get
			Return Record.sHeaderDesc
		End Get
		Set(ByVal value As String)
			Record.sHeaderDesc = value
		End Set
	End Property
	Public Property sByteAlign() As String Implements IMTAREC.sByteAlign
		Get
			Return Record.sByteAlign
		End Get
		Set(ByVal value As String)
			Record.sByteAlign = value
		End Set
	End Property
	Public Property cServAmt() As Decimal Implements IMTAREC.cServAmt
		Get
			Return Record.cServAmt
		End Get
		Set(ByVal value As Decimal)
			Record.cServAmt = value
		End Set
	End Property
	Public Property sTagCode() As String Implements IMTAREC.sTagCode
		Get
			Return Record.sTagCode
		End Get
		Set(ByVal value As String)
			Record.sTagCode = value
		End Set
	End Property

	''' <summary>
	''' Uses the same Length against GetPosition test as BankReconciliation, applied to this table
	''' and record.
	''' </summary>
	Public Function RecordLengthIsValid() As Boolean Implements IMTAREC.RecordLengthIsValid
		Return (oTable.Length = Record.GetPosition)
	End Function
	Public Function GetLastError() As Integer Implements IMTAREC.GetLastError
		Return oTable.GetLastError
	End Function
	''' <summary>
	''' Unlike BankReconciliation.Clone, the clone keeps the record object its own table gave it in
	''' New. CopyFrom copies this record's _recordBuffer2 contents into that object's buffer.
	''' </summary>
	Public Function Clone() As IMTAREC Implements IMTAREC.Clone
		Dim MyClone As New MTAREC
		MyClone.Record._recordBuffer2.CopyFrom(Me.Record._recordBuffer2)
		Return (MyClone)
	End Function
	Public Function CRC() As Integer Implements IMTAREC.CRC
		Return Record.GetChecksum
	End Function

	Public ReadOnly Property TableName() As String Implements IMTAREC.TableName
		Get
			Return (oTable.TableName)
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements IMTAREC.Count
		Get
			Return (oTable.Count)
		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTAREC.Length
		Get
			Return (oTable.Length)
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTAREC.ReIndex
		Return oTable.ReIndex
	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAREC.Open
		' Uses OpenWithTrx on this table type, but otherwise forwards the same four arguments with
		' the same defaults.
		Return (oTable.OpenWithTrx(DataPath, FileName, OpenMode, TrxID))
	End Function
	Public Function Close() As Boolean Implements IMTAREC.Close
		Return (oTable.Close)
	End Function

	''' <summary>
	''' Key 0 has two parts, source and reference code; both method names call SetKey identically.
	''' </summary>
	Public Sub SearchByKey0(ByVal sSource As String, ByVal sRefCode As String) Implements IMTAREC.SearchByKey0
		oTable.SetKey(sSource, sRefCode)
	End Sub
	Public Sub SearchBySourceRefCode(ByVal sSource As String, ByVal sRefCode As String) Implements IMTAREC.SearchBySourceRefCode
		oTable.SetKey(sSource, sRefCode)
	End Sub
	''' <summary>
	''' Takes no values, so the key UseRecordKey prepares comes from oTable's state rather than from
	''' arguments.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTAREC.PopulateKey0
		oTable.UseRecordKey()
	End Sub

	''' <summary>
	''' Key 1 extends key 0 with iLine, so it can tell apart lines that share a source and reference
	''' code.
	''' </summary>
	Public Sub SearchByKey1(ByVal sSource As String, ByVal sRefCode As String, ByVal iLine As Short) Implements IMTAREC.SearchByKey1
		oTable.SetKeyWithLine(sSource, sRefCode, iLine)
	End Sub
	Public Sub SearchBySourceRefCodeLine(ByVal sSource As String, ByVal sRefCode As String, ByVal iLine As Short) Implements IMTAREC.SearchBySourceRefCodeLine
		oTable.SetKeyWithLine(sSource, sRefCode, iLine)
	End Sub
	Public Sub PopulateKey1() Implements IMTAREC.PopulateKey1
		oTable.UseRecordKeyWithLine()
	End Sub


	''' <summary>
	''' If the CType cast throws, the table call has already run and its result is lost along with
	''' the exception.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindLessOrEqual
		Dim ret As Boolean
		ret = oTable.FindLessOrEqual(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindLessThan
		Dim ret As Boolean
		ret = oTable.FindLessThan(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindLast
		Dim ret As Boolean
		ret = oTable.FindLast(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindPrevious
		Dim ret As Boolean
		ret = oTable.FindPrevious(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindExact
		Dim ret As Boolean
		ret = oTable.FindExact(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindNext
		Dim ret As Boolean
		ret = oTable.FindNext(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindFirst
		Dim ret As Boolean
		ret = oTable.FindFirst(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAREC.FindNearest
		Dim ret As Boolean
		ret = oTable.FindNearest(LockType)
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	''' <summary>
	''' As with the other wrappers, nothing is passed and Record is not reloaded after the write.
	''' </summary>
	Public Function Update() As Boolean Implements IMTAREC.Update
		Return oTable.Update
	End Function
	Public Function Insert() As Boolean Implements IMTAREC.Insert
		Return (InsertFromSimilarTable(Me))
	End Function
	''' <summary>
	''' Uses Record.Clone where BankReconciliation uses Duplicate. The cloned record is set into the
	''' table, inserted, and then Record is re-read and cast even when Insert fails.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTAREC) As Boolean Implements IMTAREC.InsertFromSimilarTable
		Dim ret As Boolean
		oTable.SetRecord(Table.Record.Clone)
		ret = oTable.Insert
		Me.Record = CType(oTable.GetRecord, ReconciliationRecord)
		Return ret
	End Function
	''' <summary>
	''' Passes straight to the table with no guard.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTAREC.Zap
		Return (oTable.Zap)
	End Function

End Class
''' <summary>
''' Applies the wrapper pattern to RecurringHeaderTable under IMTARHDR. It reads the table through
''' GetCurrentRecord and SetCurrentRecord, and it offers three keys: lUniqueID; sStatus with
''' dNextDue; and sStatus with iFrequency.
''' </summary>
Public Class RecurringHeader
	Implements IMTARHDR

	Private oTable As RecurringHeaderTable
	Friend Record As RecurringHeaderRecord

	Public Sub New()
		MyBase.New()
		Try
			oTable = New RecurringHeaderTable
			' Taking the current record here means property reads before the first Find return
			' whatever the freshly built table holds.
			Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' On its own, this field forms key 0, which SearchByUniqueID sets.
	''' </summary>
	Public Property lUniqueID() As Integer Implements IMTARHDR.lUniqueID
		Get
			Return Record.lUniqueID
		End Get
		Set(ByVal value As Integer)
			Record.lUniqueID = value
		End Set
	End Property
	Public Property sSource() As String Implements IMTARHDR.sSource
		Get
			Return Record.sSource
		End Get
		Set(ByVal value As String)
			Record.sSource = value
		End Set
	End Property
	Public Property sType() As String Implements IMTARHDR.sType
		Get
			Return Record.sType
		End Get
		Set(ByVal value As String)
			Record.sType = value
		End Set
	End Property
	Public Property sSubType() As String Implements IMTARHDR.sSubType
		Get
			Return Record.sSubType
		End Get
		Set(ByVal value As String)
			Record.sSubType = value
		End Set
	End Property
	Public Property sReference() As String Implements IMTARHDR.sReference
		Get
			Return Record.sReference
		End Get
		Set(ByVal value As String)
			Record.sReference = value
		End Set
	End Property
	Public Property cAmt() As Decimal Implements IMTARHDR.cAmt
		Get
			Return Record.cAmt
		End Get
		Set(ByVal value As Decimal)
			Record.cAmt = value
		End Set
	End Property
	Public Property sCode() As String Implements IMTARHDR.sCode
		Get
			Return Record.sCode
		End Get
		Set(ByVal value As String)
			Record.sCode = value
		End Set
	End Property
	''' <summary>
	''' iFromBankAcct and iToBankAcct are both Short, and no check here stops them from being equal.
	''' </summary>
	Public Property iFromBankAcct() As Short Implements IMTARHDR.iFromBankAcct
		Get
			Return Record.iFromBankAcct
		End Get
		Set(ByVal value As Short)
			Record.iFromBankAcct = value
		End Set
	End Property
	''' <summary>
	''' Together with sStatus, it forms key 2, so SearchByStatusFrequency lookups combine both
	''' values.
	''' </summary>
	Public Property iFrequency() As Short Implements IMTARHDR.iFrequency
		Get
			Return Record.iFrequency
		End Get
		Set(ByVal value As Short)
			Record.iFrequency = value
		End Set
	End Property
	Public Property iMethod() As Short Implements IMTARHDR.iMethod
		Get
			Return Record.iMethod
		End Get
		Set(ByVal value As Short)
			Record.iMethod = value
		End Set
	End Property
	Public Property dLastPosted() As Integer Implements IMTARHDR.dLastPosted
		Get
			Return Record.dLastPosted
		End Get
		Set(ByVal value As Integer)
			Record.dLastPosted = value
		End Set
	End Property
	''' <summary>
	''' Stored as an Integer and used as the second part of key 1 after sStatus.
	''' </summary>
	Public Property dNextDue() As Integer Implements IMTARHDR.dNextDue
		Get
			Return Record.dNextDue
		End Get
		Set(ByVal value As Integer)
			Record.dNextDue = value
		End Set
	End Property
	Public Property iToBankAcct() As Short Implements IMTARHDR.iToBankAcct
		Get
			Return Record.iToBankAcct
		End Get
		Set(ByVal value As Short)
			Record.iToBankAcct = value
		End Set
	End Property
	Public Property iTimesPosted() As Short Implements IMTARHDR.iTimesPosted
		Get
			Return Record.iTimesPosted
		End Get
		Set(ByVal value As Short)
			Record.iTimesPosted = value
		End Set
	End Property
	''' <summary>
	''' iTimesPosted and iTimesLeftToPost are independent fields; nothing in this class keeps their
	''' sum or either count in step.
	''' </summary>
	Public Property iTimesLeftToPost() As Short Implements IMTARHDR.iTimesLeftToPost
		Get
			Return Record.iTimesLeftToPost
		End Get
		Set(ByVal value As Short)
			Record.iTimesLeftToPost = value
		End Set
	End Property
	Public Property sDesc() As String Implements IMTARHDR.sDesc
		Get
			Return Record.sDesc
		End Get
		Set(ByVal value As String)
			Record.sDesc = value
		End Set
	End Property
	Public Property sStatus() As String Implements IMTARHDR.sStatus
		Get
			Return Record.sStatus
		End Get
		Set(ByVal value As String)
			Record.sStatus = value
		End Set
	End Property
	Public Property sIR35Trx() As String Implements IMTARHDR.sIR35Trx
		Get
			Return Record.sIR35Trx
		End Get
		Set(ByVal value As String)
			Record.sIR35Trx = value
		End Set
	End Property
	Public Property iFilterSourceID() As Short Implements IMTARHDR.iFilterSourceID
		Get
			Return Record.iFilterSourceID
		End Get
		Set(ByVal value As Short)
			Record.iFilterSourceID = value
		End Set
	End Property
	Public Property iFilterTypeID() As Short Implements IMTARHDR.iFilterTypeID
		Get
			Return Record.iFilterTypeID
		End Get
		Set(ByVal value As Short)
			Record.iFilterTypeID = value
		End Set
	End Property
	Public Property sProjectCode() As String Implements IMTARHDR.sProjectCode
		Get
			Return Record.sProjectCode
		End Get
		Set(ByVal value As String)
			Record.sProjectCode = value
		End Set
	End Property
	Public Property iTrxType() As Short Implements IMTARHDR.iTrxType
		Get
			Return Record.iTrxType
		End Get
		Set(ByVal value As Short)
			Record.iTrxType = value
		End Set
	End Property
	Public Property sMktCode() As String Implements IMTARHDR.sMktCode
		Get
			Return Record.sMktCode
		End Get
		Set(ByVal value As String)
			Record.sMktCode = value
		End Set
	End Property
	Public Property sDelCode() As String Implements IMTARHDR.sDelCode
		Get
			Return Record.sDelCode
		End Get
		Set(ByVal value As String)
			Record.sDelCode = value
		End Set
	End Property
	Public Property sSlsp() As String Implements IMTARHDR.sSlsp
		Get
			Return Record.sSlsp
		End Get
		Set(ByVal value As String)
			Record.sSlsp = value
		End Set
	End Property
	Public Property sIsRetailOrder() As String Implements IMTARHDR.sIsRetailOrder
		Get
			Return Record.sIsRetailOrder
		End Get
		Set(ByVal value As String)
			Record.sIsRetailOrder = value
		End Set
	End Property
	''' <summary>
	''' A Decimal held as given; no comparison with cAmt or the line items is made here.
	''' </summary>
	Public Property cMaxRCSLAmt() As Decimal Implements IMTARHDR.cMaxRCSLAmt
		Get
			Return Record.cMaxRCSLAmt
		End Get
		Set(ByVal value As Decimal)
			Record.cMaxRCSLAmt = value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTARHDR.RecordLengthIsValid
		Return (oTable.Length = Record.GetPosition)
	End Function
	Public Function GetLastError() As Integer Implements IMTARHDR.GetLastError
		Return oTable.GetLastError
	End Function
	''' <summary>
	''' Copies the buffer into the clone's own record, as in MTAREC. The clone's table is
	''' constructed but not opened.
	''' </summary>
	Public Function Clone() As IMTARHDR Implements IMTARHDR.Clone
		Dim MyClone As New RecurringHeader
		MyClone.Record._recordBuffer2.CopyFrom(Me.Record._recordBuffer2)
		Return (MyClone)
	End Function
	Public Function CRC() As Integer Implements IMTARHDR.CRC
		Return Record.GetRecordLength
	End Function

	Public ReadOnly Property TableName() As String Implements IMTARHDR.TableName
		Get
			Return (oTable.TableName)
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements IMTARHDR.Count
		Get
			Return (oTable.Count)
		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTARHDR.Length
		Get
			Return (oTable.Length)
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTARHDR.ReIndex
		Return oTable.ReIndex
	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARHDR.Open
		' OpenForTransaction receives the four arguments unchanged; the same call is used by the
		' history and invoice-line wrappers below.
		Return (oTable.OpenForTransaction(DataPath, FileName, OpenMode, TrxID))
	End Function
	Public Function Close() As Boolean Implements IMTARHDR.Close
		Return (oTable.Close)
	End Function

	''' <summary>
	''' SearchByKey0 and SearchByUniqueID are interchangeable and set the single-field key.
	''' </summary>
	Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTARHDR.SearchByKey0
		oTable.SetKeyUniqueId(lUniqueID)
	End Sub
	Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTARHDR.SearchByUniqueID
		oTable.SetKeyUniqueId(lUniqueID)
	End Sub
	''' <summary>
	''' Calls SeekCurrentUniqueId with no argument, so the key it uses comes from the table's
	''' current state.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTARHDR.PopulateKey0
		oTable.SeekCurrentUniqueId()
	End Sub

	''' <summary>
	''' The two parts are passed in the order status, then next-due value, matching
	''' SetKeyStatusNextDue's parameter order.
	''' </summary>
	Public Sub SearchByKey1(ByVal sStatus As String, ByVal dNextDue As Integer) Implements IMTARHDR.SearchByKey1
		oTable.SetKeyStatusNextDue(sStatus, dNextDue)
	End Sub
	Public Sub SearchByStatusNextDue(ByVal sStatus As String, ByVal dNextDue As Integer) Implements IMTARHDR.SearchByStatusNextDue
		oTable.SetKeyStatusNextDue(sStatus, dNextDue)
	End Sub
	''' <summary>
	''' Like PopulateKey0, it takes no arguments and leaves key building to the table.
	''' </summary>
	Public Sub PopulateKey1() Implements IMTARHDR.PopulateKey1
		oTable.SeekCurrentStatusNextDue()
	End Sub

	''' <summary>
	''' Key 2 shares its first part, sStatus, with key 1, but its second part is the Short
	''' frequency.
	''' </summary>
	Public Sub SearchByKey2(ByVal sStatus As String, ByVal iFrequency As Short) Implements IMTARHDR.SearchByKey2
		oTable.SetKeyStatusFrequency(sStatus, iFrequency)
	End Sub
	Public Sub SearchByStatusFrequency(ByVal sStatus As String, ByVal iFrequency As Short) Implements IMTARHDR.SearchByStatusFrequency
		oTable.SetKeyStatusFrequency(sStatus, iFrequency)
	End Sub
	Public Sub PopulateKey2() Implements IMTARHDR.PopulateKey2
		oTable.SeekCurrentStatusFrequency()
	End Sub


	''' <summary>
	''' The same search-then-reload pattern as above, casting GetCurrentRecord to
	''' RecurringHeaderRecord after every call.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindLessOrEqual
		Dim ret As Boolean
		ret = oTable.FindLessOrEqual(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindLessThan
		Dim ret As Boolean
		ret = oTable.FindLessThan(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	''' <summary>
	''' FindLast and FindFirst need no prior key value to run, but they still use whichever index
	''' the table currently has selected.
	''' </summary>
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindLast
		Dim ret As Boolean
		ret = oTable.FindLast(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindPrevious
		Dim ret As Boolean
		ret = oTable.FindPrevious(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindExact
		Dim ret As Boolean
		ret = oTable.FindExact(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindNext
		Dim ret As Boolean
		ret = oTable.FindNext(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindFirst
		Dim ret As Boolean
		ret = oTable.FindFirst(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHDR.FindNearest
		Dim ret As Boolean
		ret = oTable.FindNearest(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function Update() As Boolean Implements IMTARHDR.Update
		Return oTable.Update
	End Function
	Public Function Insert() As Boolean Implements IMTARHDR.Insert
		Return (InsertFromSimilarTable(Me))
	End Function
	''' <summary>
	''' The cloned source record becomes the table's current record before Insert, and Record is
	''' then rebound to what the table holds.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As RecurringHeader) As Boolean Implements IMTARHDR.InsertFromSimilarTable
		Dim ret As Boolean
		oTable.SetCurrentRecord(Table.Record.Clone)
		ret = oTable.Insert
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHeaderRecord)
		Return ret
	End Function
	Public Function Zap() As Boolean Implements IMTARHDR.Zap
		Return (oTable.Zap)
	End Function

End Class
''' <summary>
''' Applies the wrapper pattern to RecurringHistoryTable under IMTARHIS. It has one key combining
''' lUniqueID with dTrxPostDate and exposes five fields.
''' </summary>
Public Class MTARHIS
	Implements IMTARHIS

	Private oTable As RecurringHistoryTable
	Friend Record As RecurringHistoryRecord

	Public Sub New()
		MyBase.New()
		Try
			oTable = New RecurringHistoryTable
			Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	Public Property lUniqueID() As Integer Implements IMTARHIS.lUniqueID
		Get
			Return Record.lUniqueID
		End Get
		Set(ByVal value As Integer)
			Record.lUniqueID = value
		End Set
	End Property
	''' <summary>
	''' Held as an Integer and used as the second key part, after lUniqueID.
	''' </summary>
	Public Property dTrxPostDate() As Integer Implements IMTARHIS.dTrxPostDate
		Get
			Return Record.dTrxPostDate
		End Get
		Set(ByVal value As Integer)
			Record.dTrxPostDate = value
		End Set
	End Property
	Public Property lBatchNo() As Integer Implements IMTARHIS.lBatchNo
		Get
			Return Record.lBatchNo
		End Get
		Set(ByVal value As Integer)
			Record.lBatchNo = value
		End Set
	End Property
	''' <summary>
	''' A separate Integer from dTrxPostDate; the two are not tied together by this class.
	''' </summary>
	Public Property dWhoPostDate() As Integer Implements IMTARHIS.dWhoPostDate
		Get
			Return Record.dWhoPostDate
		End Get
		Set(ByVal value As Integer)
			Record.dWhoPostDate = value
		End Set
	End Property
	Public Property sWho() As String Implements IMTARHIS.sWho
		Get
			Return Record.sWho
		End Get
		Set(ByVal value As String)
			Record.sWho = value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTARHIS.RecordLengthIsValid
		Return (oTable.Length = Record.GetPosition)
	End Function
	Public Function GetLastError() As Integer Implements IMTARHIS.GetLastError
		Return oTable.GetLastError
	End Function
	''' <summary>
	''' Copies the buffer into the new instance's own record; the new instance's table is not
	''' opened.
	''' </summary>
	Public Function Clone() As IMTARHIS Implements IMTARHIS.Clone
		Dim MyClone As New MTARHIS
		MyClone.Record._recordBuffer2.CopyFrom(Me.Record._recordBuffer2)
		Return (MyClone)
	End Function
	Public Function CRC() As Integer Implements IMTARHIS.CRC
		Return Record.GetRecordLength
	End Function

	Public ReadOnly Property TableName() As String Implements IMTARHIS.TableName
		Get
			Return (oTable.TableName)
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements IMTARHIS.Count
		Get
			Return (oTable.Count)
		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTARHIS.Length
		Get
			Return (oTable.Length)
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTARHIS.ReIndex
		Return oTable.ReIndex
	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARHIS.Open
		Return (oTable.OpenForTransaction(DataPath, FileName, OpenMode, TrxID))
	End Function
	Public Function Close() As Boolean Implements IMTARHIS.Close
		Return (oTable.Close)
	End Function

	''' <summary>
	''' Both search methods pass the same two values to SetKeyUniqueIdPostDate, identifier first.
	''' </summary>
	Public Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal dTrxPostDate As Integer) Implements IMTARHIS.SearchByKey0
		oTable.SetKeyUniqueIdPostDate(lUniqueID, dTrxPostDate)
	End Sub
	Public Sub SearchByUniqueIDTrxPostDate(ByVal lUniqueID As Integer, ByVal dTrxPostDate As Integer) Implements IMTARHIS.SearchByUniqueIDTrxPostDate
		oTable.SetKeyUniqueIdPostDate(lUniqueID, dTrxPostDate)
	End Sub
	Public Sub PopulateKey0() Implements IMTARHIS.PopulateKey0
		' Takes no arguments, so the key is built from the table's current state by
		' SeekCurrentUniqueIdPostDate.
		oTable.SeekCurrentUniqueIdPostDate()
	End Sub


	''' <summary>
	''' The table result is captured before Record is rebound, and the cast runs even when the
	''' search returns False.
	''' </summary>
	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindLessOrEqual
		Dim ret As Boolean
		ret = oTable.FindLessOrEqual(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindLessThan
		Dim ret As Boolean
		ret = oTable.FindLessThan(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindLast
		Dim ret As Boolean
		ret = oTable.FindLast(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindPrevious
		Dim ret As Boolean
		ret = oTable.FindPrevious(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindExact
		Dim ret As Boolean
		ret = oTable.FindExact(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	''' <summary>
	''' Moves from the position oTable holds, so its meaning depends on the earlier positioning
	''' call.
	''' </summary>
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindNext
		Dim ret As Boolean
		ret = oTable.FindNext(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindFirst
		Dim ret As Boolean
		ret = oTable.FindFirst(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARHIS.FindNearest
		Dim ret As Boolean
		ret = oTable.FindNearest(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	''' <summary>
	''' Writes whatever oTable treats as current; this wrapper passes nothing to it.
	''' </summary>
	Public Function Update() As Boolean Implements IMTARHIS.Update
		Return oTable.Update
	End Function
	Public Function Insert() As Boolean Implements IMTARHIS.Insert
		Return (InsertFromSimilarTable(Me))
	End Function
	''' <summary>
	''' A Clone of the source's record is inserted, and Record is then re-read and cast, whatever
	''' the result.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTARHIS) As Boolean Implements IMTARHIS.InsertFromSimilarTable
		Dim ret As Boolean
		oTable.SetCurrentRecord(Table.Record.Clone)
		ret = oTable.Insert
		Me.Record = CType(oTable.GetCurrentRecord, RecurringHistoryRecord)
		Return ret
	End Function
	Public Function Zap() As Boolean Implements IMTARHIS.Zap
		Return (oTable.Zap)
	End Function

End Class
''' <summary>
''' Applies the wrapper pattern to RecurringInvoiceLineTable under IMTARIBD, keyed by lUniqueID with
''' iLine so that each line of one identifier has its own key value.
''' </summary>
Public Class MTARIBD
	Implements IMTARIBD

	Private oTable As RecurringInvoiceLineTable
	Friend Record As RecurringInvoiceLineRecord

	Public Sub New()
		MyBase.New()
		Try
			oTable = New RecurringInvoiceLineTable
			Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	Public Property lUniqueID() As Integer Implements IMTARIBD.lUniqueID
		Get
			Return Record.lUniqueID
		End Get
		Set(ByVal value As Integer)
			Record.lUniqueID = value
		End Set
	End Property
	''' <summary>
	''' A Short, so line numbers range from -32768 to 32767 within one lUniqueID.
	''' </summary>
	Public Property iLine() As Short Implements IMTARIBD.iLine
		Get
			Return Record.iLine
		End Get
		Set(ByVal value As Short)
			Record.iLine = value
		End Set
	End Property
	Public Property sPCode() As String Implements IMTARIBD.sPCode
		Get
			Return Record.sPCode
		End Get
		Set(ByVal value As String)
			Record.sPCode = value
		End Set
	End Property
	Public Property sDesc() As String Implements IMTARIBD.sDesc
		Get
			Return Record.sDesc
		End Get
		Set(ByVal value As String)
			Record.sDesc = value
		End Set
	End Property
	''' <summary>
	''' A Single, so quantities such as 0.1 are held as binary approximations. Multiplying by the
	''' Decimal cUnitPrice needs an explicit conversion in the caller.
	''' </summary>
	Public Property sngQty() As Single Implements IMTARIBD.sngQty
		Get
			Return Record.sngQty
		End Get
		Set(ByVal value As Single)
			Record.sngQty = value
		End Set
	End Property
	Public Property cUnitPrice() As Decimal Implements IMTARIBD.cUnitPrice
		Get
			Return Record.cUnitPrice
		End Get
		Set(ByVal value As Decimal)
			Record.cUnitPrice = value
		End Set
	End Property
	''' <summary>
	''' Also a Single, with the same approximation as sngQty; no range check on the percentage is
	''' made here.
	''' </summary>
	Public Property sngDiscPer() As Single Implements IMTARIBD.sngDiscPer
		Get
			Return Record.sngDiscPer
		End Get
		Set(ByVal value As Single)
			Record.sngDiscPer = value
		End Set
	End Property
	Public Property sIsRCSLItem() As String Implements IMTARIBD.sIsRCSLItem
		Get
			Return Record.sIsRCSLItem
		End Get
		Set(ByVal value As String)
			Record.sIsRCSLItem = value
		End Set
	End Property

	Public Function RecordLengthIsValid() As Boolean Implements IMTARIBD.RecordLengthIsValid
		Return (oTable.Length = Record.GetPosition)
	End Function
	Public Function GetLastError() As Integer Implements IMTARIBD.GetLastError
		Return oTable.GetLastError
	End Function
	''' <summary>
	''' As in the other interface-based wrappers, the clone's own record buffer receives a copy of
	''' this one.
	''' </summary>
	Public Function Clone() As IMTARIBD Implements IMTARIBD.Clone
		Dim MyClone As New MTARIBD
		MyClone.Record._recordBuffer2.CopyFrom(Me.Record._recordBuffer2)
		Return (MyClone)
	End Function
	Public Function CRC() As Integer Implements IMTARIBD.CRC
		Return Record.GetRecordLength
	End Function

	Public ReadOnly Property TableName() As String Implements IMTARIBD.TableName
		Get
			Return (oTable.TableName)
		End Get
	End Property
	Public ReadOnly Property Count() As Integer Implements IMTARIBD.Count
		Get
			Return (oTable.Count)
		End Get
	End Property
	Public ReadOnly Property Length() As Integer Implements IMTARIBD.Length
		Get
			Return (oTable.Length)
		End Get
	End Property

	Public Function ReIndex() As Boolean Implements IMTARIBD.ReIndex
		Return oTable.ReIndex
	End Function

	Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARIBD.Open
		Return (oTable.OpenForTransaction(DataPath, FileName, OpenMode, TrxID))
	End Function
	Public Function Close() As Boolean Implements IMTARIBD.Close
		Return (oTable.Close)
	End Function

	''' <summary>
	''' Both names set the same two-part key through SetKeyUniqueIdLine, identifier first and line
	''' second.
	''' </summary>
	Public Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal iLine As Short) Implements IMTARIBD.SearchByKey0
		oTable.SetKeyUniqueIdLine(lUniqueID, iLine)
	End Sub
	Public Sub SearchByUniqueIDLine(ByVal lUniqueID As Integer, ByVal iLine As Short) Implements IMTARIBD.SearchByUniqueIDLine
		oTable.SetKeyUniqueIdLine(lUniqueID, iLine)
	End Sub
	''' <summary>
	''' Leaves the key to SeekCurrentUniqueIdLine, which takes no arguments from this method.
	''' </summary>
	Public Sub PopulateKey0() Implements IMTARIBD.PopulateKey0
		oTable.SeekCurrentUniqueIdLine()
	End Sub


	Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindLessOrEqual
		Dim ret As Boolean
		ret = oTable.FindLessOrEqual(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindLessThan
		Dim ret As Boolean
		ret = oTable.FindLessThan(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindLast
		Dim ret As Boolean
		ret = oTable.FindLast(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindPrevious
		Dim ret As Boolean
		ret = oTable.FindPrevious(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	''' <summary>
	''' Matches only through the key set beforehand, since no key value is passed here.
	''' </summary>
	Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindExact
		Dim ret As Boolean
		ret = oTable.FindExact(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindNext
		Dim ret As Boolean
		ret = oTable.FindNext(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindFirst
		Dim ret As Boolean
		ret = oTable.FindFirst(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	''' <summary>
	''' Record is rebound after the call, so after a False result it may not be a line matching the
	''' requested key.
	''' </summary>
	Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARIBD.FindNearest
		Dim ret As Boolean
		ret = oTable.FindNearest(LockType)
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	Public Function Update() As Boolean Implements IMTARIBD.Update
		Return oTable.Update
	End Function
	Public Function Insert() As Boolean Implements IMTARIBD.Insert
		Return (InsertFromSimilarTable(Me))
	End Function
	''' <summary>
	''' The source record is cloned into the table, inserted, and then re-read, so this wrapper ends
	''' up holding the table's record.
	''' </summary>
	Public Function InsertFromSimilarTable(ByVal Table As MTARIBD) As Boolean Implements IMTARIBD.InsertFromSimilarTable
		Dim ret As Boolean
		oTable.SetCurrentRecord(Table.Record.Clone)
		ret = oTable.Insert
		Me.Record = CType(oTable.GetCurrentRecord, RecurringInvoiceLineRecord)
		Return ret
	End Function
	''' <summary>
	''' Forwards to the table with no check in this class.
	''' </summary>
	Public Function Zap() As Boolean Implements IMTARIBD.Zap
		Return (oTable.Zap)
	End Function

End Class
