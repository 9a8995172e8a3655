' Presents a ControlSettingsTable record under VAT-return property names, each reading and writing
' through a differently named accessor pair on Record, such as sRefNum through Code and SetCode.
' Three search keys are offered: the record id, the reference number, and the reference number
' with the cancelled flag. A Search call sets the key on MyTable, a Find reads a match, and Record
' is refreshed from MyTable.CurrentRecord after every Find and insert. Unlike its neighbours it
' implements no interface, and it copies records with Record.Copy rather than through a buffer.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAVATRT
    Private MyTable As ControlSettingsTable
    ''' <summary>
    ''' Assigned from CurrentRecord without a cast under Option Strict, so CurrentRecord already
    ''' yields a ControlSettingsRecord. Friend so InsertFromSimilarTable and Clone can reach another
    ''' instance's record.
    ''' </summary>
    Friend Record As ControlSettingsRecord
    Public Sub New()
        MyBase.New()
        ' Any exception from building the table is rethrown, so construction either yields a
        ' wrapper with a record or fails.
        Try
            MyTable = New ControlSettingsTable
            Record = MyTable.CurrentRecord()
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The key 0 field, stored through RecordId and SetRecordId.
    ''' </summary>
    Public Property lRecordId() As Integer
        Get
            Return Record.RecordId()
        End Get
        Set(ByVal value As Integer)
            Record.SetRecordId(value)
        End Set
    End Property
    ''' <summary>
    ''' Held in the record's Code field; it is the first part of both key 1 and key 2.
    ''' </summary>
    Public Property sRefNum() As String
        Get
            Return Record.Code()
        End Get
        Set(ByVal value As String)
            Record.SetCode(value)
        End Set
    End Property
    ''' <summary>
    ''' An Integer date kept in the field the record calls Quantity, so code reading the record
    ''' directly sees it under that name.
    ''' </summary>
    Public Property dDateSubmitted() As Integer
        Get
            Return Record.Quantity()
        End Get
        Set(ByVal value As Integer)
            Record.SetQuantity(value)
        End Set
    End Property
    ''' <summary>
    ''' Kept in Flag and used as the second part of key 2, after sRefNum.
    ''' </summary>
    Public Property sVATCancelled() As String
        Get
            Return Record.Flag()
        End Get
        Set(ByVal value As String)
            Record.SetFlag(value)
        End Set
    End Property
    Public Property sSubmittedBy() As String
        Get
            Return Record.Currency()
        End Get
        Set(ByVal value As String)
            Record.SetCurrency(value)
        End Set
    End Property
    ''' <summary>
    ''' The two batch ids are stored in Sequence and Period.
    ''' </summary>
    Public Property lBankPaymentBatchId() As Integer
        Get
            Return Record.Sequence()
        End Get
        Set(ByVal value As Integer)
            Record.SetSequence(value)
        End Set
    End Property
    Public Property lFlatRateBatchId() As Integer
        Get
            Return Record.Period()
        End Get
        Set(ByVal value As Integer)
            Record.SetPeriod(value)
        End Set
    End Property
    ''' <summary>
    ''' Default indexed property: for a wrapper v, v(3) reads Record.Amount(3) exactly as
    ''' v.cVATValuesCalculated(3) does. The index is passed on unchecked, so its valid range is
    ''' whatever Amount accepts.
    ''' </summary>
    Default Public Property cVATValuesCalculated(ByVal x As Integer) As Decimal
        Get
            Return Record.Amount(x)
        End Get
        Set(ByVal value As Decimal)
            Record.SetAmount(x, value)
        End Set
    End Property
    ''' <summary>
    ''' Indexed like cVATValuesCalculated but stored through Balance and SetBalance, with no range
    ''' check here.
    ''' </summary>
    Public Property cVATValuesAdjustment(ByVal x As Integer) As Decimal
        Get
            Return Record.Balance(x)
        End Get
        Set(ByVal value As Decimal)
            Record.SetBalance(x, value)
        End Set
    End Property
    Public Property cVATValuesSubmitted(ByVal x As Integer) As Decimal
        Get
            Return Record.Total(x)
        End Get
        Set(ByVal value As Decimal)
            Record.SetTotal(x, value)
        End Set
    End Property
    Public Property sNotes() As String
        Get
            Return Record.Memo()
        End Get
        Set(ByVal value As String)
            Record.SetMemo(value)
        End Set
    End Property
    ''' <summary>
    ''' dDatePaid, dStartDate and dEndDate are Integer dates held in Level, Rank and Index
    ''' respectively.
    ''' </summary>
    Public Property dDatePaid() As Integer
        Get
            Return Record.Level()
        End Get
        Set(ByVal value As Integer)
            Record.SetLevel(value)
        End Set
    End Property
    Public Property dStartDate() As Integer
        Get
            Return Record.Rank()
        End Get
        Set(ByVal value As Integer)
            Record.SetRank(value)
        End Set
    End Property
    Public Property dEndDate() As Integer
        Get
            Return Record.Index()
        End Get
        Set(ByVal value As Integer)
            Record.SetIndex(value)
        End Set
    End Property
    ''' <summary>
    ''' The four single-value strings from sFileMethod to sLegacyHasBeenCalculated map in order onto
    ''' FlagA to FlagD.
    ''' </summary>
    Public Property sFileMethod() As String
        Get
            Return Record.FlagA()
        End Get
        Set(ByVal value As String)
            Record.SetFlagA(value)
        End Set
    End Property
    Public Property sLegacy() As String
        Get
            Return Record.FlagB()
        End Get
        Set(ByVal value As String)
            Record.SetFlagB(value)
        End Set
    End Property
    Public Property sCashAccounting() As String
        Get
            Return Record.FlagC()
        End Get
        Set(ByVal value As String)
            Record.SetFlagC(value)
        End Set
    End Property
    Public Property sLegacyHasBeenCalculated() As String
        Get
            Return Record.FlagD()
        End Get
        Set(ByVal value As String)
            Record.SetFlagD(value)
        End Set
    End Property
    Public Property dDateFiled() As Integer
        Get
            Return Record.Counter()
        End Get
        Set(ByVal value As Integer)
            Record.SetCounter(value)
        End Set
    End Property
    ''' <summary>
    ''' A single Decimal, unlike the indexed value properties, stored through Rate.
    ''' </summary>
    Public Property cVATFlatRateAdjustment() As Decimal
        Get
            Return Record.Rate()
        End Get
        Set(ByVal value As Decimal)
            Record.SetRate(value)
        End Set
    End Property
    Public Property sProdVer() As String
        Get
            Return Record.Reference()
        End Get
        Set(ByVal value As String)
            Record.SetReference(value)
        End Set
    End Property
    Public Property sBuffer1() As String
        Get
            Return Record.Tag()
        End Get
        Set(ByVal value As String)
            Record.SetTag(value)
        End Set
    End Property
    ''' <summary>
    ''' MajorVersion, iMinVer and lBuildNum are held in ShortA, ShortB and Sum.
    ''' </summary>
    Public Property MajorVersion() As Short
        Get
            Return Record.ShortA()
        End Get
        Set(ByVal value As Short)
            Record.SetShortA(value)
        End Set
    End Property
    Public Property iMinVer() As Short
        Get
            Return Record.ShortB()
        End Get
        Set(ByVal value As Short)
            Record.SetShortB(value)
        End Set
    End Property
    Public Property lBuildNum() As Integer
        Get
            Return Record.Sum()
        End Get
        Set(ByVal value As Integer)
            Record.SetSum(value)
        End Set
    End Property
    Public Property lVarNoteId() As Integer
        Get
            Return Record.Ordinal()
        End Get
        Set(ByVal value As Integer)
            Record.SetOrdinal(value)
        End Set
    End Property
    ''' <summary>
    ''' The three VAT3ES value sets use Allocation, Adjustment and Variance, indexed in the same
    ''' unchecked way as the cVATValues properties.
    ''' </summary>
    Public Property cVAT3ESValuesCalculated(ByVal x As Integer) As Decimal
        Get
            Return Record.Allocation(x)
        End Get
        Set(ByVal value As Decimal)
            Record.SetAllocation(x, value)
        End Set
    End Property
    Public Property cVAT3ESValuesAdjustment(ByVal x As Integer) As Decimal
        Get
            Return Record.Adjustment(x)
        End Get
        Set(ByVal value As Decimal)
            Record.SetAdjustment(x, value)
        End Set
    End Property
    Public Property cVAT3ESValuesSubmitted(ByVal x As Integer) As Decimal
        Get
            Return Record.Variance(x)
        End Get
        Set(ByVal value As Decimal)
            Record.SetVariance(x, value)
        End Set
    End Property
    ''' <summary>
    ''' Equal only when the table's Length matches the position Record reports: 96 against 96 gives
    ''' True, and 96 against 90 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return (MyTable.Length = Record.GetPosition())
    End Function
    Public Function GetLastError() As Integer
        Return MyTable.GetLastError()
    End Function
    ''' <summary>
    ''' The clone's constructor builds its own table and takes that table's current record, which
    ''' this line then replaces with Record.Copy(). The clone's table is not given the copy here;
    ''' Insert on the clone hands its record over through SetCurrentRecord.
    ''' </summary>
    Public Function Clone() As MTAVATRT
        Dim MyClone As New MTAVATRT
        MyClone.Record = Record.Copy()
        Return MyClone
    End Function
    Public Function CRC() As Integer
        ' Returns the record's buffer checksum, which GetRecordSize computes.
        Return Record.GetRecordSize()
    End Function

    Public ReadOnly Property TableName() As String
        Get
            Return MyTable.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return MyTable.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer
        Get
            Return MyTable.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean
        Return MyTable.ReIndex()
    End Function
    ''' <summary>
    ''' Opens through OpenWithTransaction with the arguments unchanged; by default FileName is empty
    ''' and no transaction is used.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
        Return MyTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean
        Return MyTable.Close()
    End Function
    ''' <summary>
    ''' Key 0 by record id, and SearchByRecordId makes the same call. The Find methods take no key,
    ''' so a keyed find relies on one of these having set it.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lRecordId As Integer)
        MyTable.WriteKeyId(lRecordId)
    End Sub
    Public Sub SearchByRecordId(ByVal lRecordId As Integer)
        MyTable.WriteKeyId(lRecordId)
    End Sub
    ''' <summary>
    ''' Takes no value, so the id key comes from what MyTable already holds.
    ''' </summary>
    Public Sub PopulateKey0()
        MyTable.WriteCurrentId()
    End Sub
    ''' <summary>
    ''' Key 1 searches by reference number alone; SearchByRefNum duplicates it and PopulateKey1
    ''' fills it without an argument.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sRefNum As String)
        MyTable.WriteKeyCode(sRefNum)
    End Sub
    Public Sub SearchByRefNum(ByVal sRefNum As String)
        MyTable.WriteKeyCode(sRefNum)
    End Sub
    Public Sub PopulateKey1()
        MyTable.PutCurrentCode()
    End Sub
    ''' <summary>
    ''' Key 2 combines the reference number with the cancelled flag, passed in that order to
    ''' WriteKeyCodeFlag; SearchByRefNumVATCancelled is the same call.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sRefNum As String,
                           ByVal sVATCancelled As String)
        MyTable.WriteKeyCodeFlag(sRefNum, sVATCancelled)
    End Sub
    Public Sub SearchByRefNumVATCancelled(ByVal sRefNum As String,
                           ByVal sVATCancelled As String)
        MyTable.WriteKeyCodeFlag(sRefNum, sVATCancelled)
    End Sub
    Public Sub PopulateKey2()
        MyTable.PutCurrentCodeFlag()
    End Sub
    ''' <summary>
    ''' Record is re-read after the find whether it returned True or False; the remaining Find
    ''' methods use the same two steps.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessOrEqual = MyTable.FindLessOrEqual(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessThan = MyTable.FindLessThan(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLast = MyTable.FindLast(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindPrevious = MyTable.FindPrevious(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindExact = MyTable.FindExact(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNext = MyTable.FindNext(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindFirst = MyTable.FindFirst(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNearest = MyTable.FindNearest(LockType)
        Record = MyTable.CurrentRecord()
    End Function
    ''' <summary>
    ''' Passes no record; the table updates from the state it holds.
    ''' </summary>
    Public Function Update() As Boolean
        Return MyTable.Update()
    End Function
    Public Function Insert() As Boolean
        Return InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' Table.Record is copied before the table takes it, the insert runs, and Record is re-read
    ''' from CurrentRecord regardless of the result. Insert passes Me here.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAVATRT) As Boolean
        MyTable.SetCurrentRecord(Table.Record.Copy())
        InsertFromSimilarTable = MyTable.Insert()
        Record = MyTable.CurrentRecord()
    End Function
    ''' <summary>
    ''' Record is left as it was after Zap.
    ''' </summary>
    Public Function Zap() As Boolean
        Return MyTable.Zap()
    End Function
End Class
