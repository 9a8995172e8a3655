' Wraps a contractor table and its current record behind the IMTACISSC interface, exposing each
' contractor field as a property and offering three keys for positioning. New builds the table and
' takes CurrentContractorRecord. A SearchBy or PopulateKey call places key values on the table,
' and a Find call positions it. Every Find re-reads CurrentContractorRecord, so the properties
' follow the row that was reached. Insert gives the table a copy of a record and reads the current
' record back afterwards, while Update writes whatever the table already holds. Clone copies
' record contents into a fresh wrapper rather than replacing that wrapper's record.
Option Strict Off
Option Explicit On

Public Class MTACISSC
    Implements IMTACISSC

    ''' <summary>
    ''' Created once in New and never reassigned here, so all key, Find and write calls on one
    ''' instance share this table object.
    ''' </summary>
    Private _contractorTable As ContractorTable

    ''' <summary>
    ''' Friend so that InsertFromSimilarTable can read another instance's record and Clone can write
    ''' into the new wrapper's record. It is replaced after each Find and Insert, so a reference
    ''' taken earlier may no longer be the one the properties use.
    ''' </summary>
    Friend _contractorRecord As ContractorRecord

    Public Sub New()

        ' A failure while building the table or reading its current record is passed to the
        ' caller, so no wrapper is returned after a failed step.
        Try

            _contractorTable = New ContractorTable
            _contractorRecord = _contractorTable.CurrentContractorRecord

        Catch myErr As Exception

            Throw myErr

        End Try

    End Sub

    Public Property lNamID() As Integer Implements IMTACISSC.lNamID
        Get

            ' Each property reads or writes a record member directly. Nothing in this class trims,
            ' pads or checks the values, so any length or format rules belong to the record.
            lNamID = _contractorRecord.NamId

        End Get
        Set(ByVal Value As Integer)

            ' The record member is NamId; SearchByKey0 and SearchByNamID take the same value as
            ' key zero.
            _contractorRecord.NamId = Value

        End Set
    End Property

    Public Property sPLCode() As String Implements IMTACISSC.sPLCode
        Get

            ' This value is key one on its own and the second part of key two.
            sPLCode = _contractorRecord.sPLCode

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sPLCode = Value

        End Set
    End Property

    Public Property sBusType() As String Implements IMTACISSC.sBusType
        Get

            sBusType = _contractorRecord.sBusType

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sBusType = Value

        End Set
    End Property

    Public Property sUseLegalName() As String Implements IMTACISSC.sUseLegalName
        Get

            sUseLegalName = _contractorRecord.sUseLegalName

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sUseLegalName = Value

        End Set
    End Property

    Public Property sTradingName() As String Implements IMTACISSC.sTradingName
        Get

            sTradingName = _contractorRecord.sTradingName

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sTradingName = Value

        End Set
    End Property

    Public Property sLegalName() As String Implements IMTACISSC.sLegalName
        Get

            sLegalName = _contractorRecord.sLegalName

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sLegalName = Value

        End Set
    End Property

    Public Property sForename() As String Implements IMTACISSC.sForename
        Get

            sForename = _contractorRecord.sForename

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sForename = Value

        End Set
    End Property

    Public Property sMiddlename() As String Implements IMTACISSC.sMiddlename
        Get

            sMiddlename = _contractorRecord.sMiddlename

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sMiddlename = Value

        End Set
    End Property

    Public Property sSurname() As String Implements IMTACISSC.sSurname
        Get

            sSurname = _contractorRecord.sSurname

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sSurname = Value

        End Set
    End Property

    Public Property sNINO() As String Implements IMTACISSC.sNINO
        Get

            sNINO = _contractorRecord.sNINO

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sNINO = Value

        End Set
    End Property

    Public Property sUTR() As String Implements IMTACISSC.sUTR
        Get

            ' Mapped to the record's Utr member rather than to a member named sUTR.
            sUTR = _contractorRecord.Utr

        End Get
        Set(ByVal Value As String)

            _contractorRecord.Utr = Value

        End Set
    End Property

    Public Property sCoRegNo() As String Implements IMTACISSC.sCoRegNo
        Get

            sCoRegNo = _contractorRecord.sCoRegNo

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sCoRegNo = Value

        End Set
    End Property

    Public Property dLastVerified() As Integer Implements IMTACISSC.dLastVerified
        Get

            ' Held as an Integer rather than a Date, like dPre07ValidFrom and dPre07ValidTo below.
            dLastVerified = _contractorRecord.dLastVerified

        End Get
        Set(ByVal Value As Integer)

            _contractorRecord.dLastVerified = Value

        End Set
    End Property

    Public Property sVerificationStatus() As String Implements IMTACISSC.sVerificationStatus
        Get

            ' Forms the first part of key two, ahead of sPLCode.
            sVerificationStatus = _contractorRecord.sVerificationStatus

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sVerificationStatus = Value

        End Set
    End Property

    Public Property sVerificationRef() As String Implements IMTACISSC.sVerificationRef
        Get

            sVerificationRef = _contractorRecord.sVerificationRef

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sVerificationRef = Value

        End Set
    End Property

    Public Property sPaymentFrequency() As String Implements IMTACISSC.sPaymentFrequency
        Get

            sPaymentFrequency = _contractorRecord.sPaymentFrequency

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sPaymentFrequency = Value

        End Set
    End Property

    Public Property sPartnershipUTR() As String Implements IMTACISSC.sPartnershipUTR
        Get

            sPartnershipUTR = _contractorRecord.sPartnershipUTR

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sPartnershipUTR = Value

        End Set
    End Property

    Public Property sPartnershipName() As String Implements IMTACISSC.sPartnershipName
        Get

            sPartnershipName = _contractorRecord.sPartnershipName

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sPartnershipName = Value

        End Set
    End Property

    Public Property sPre07Type() As String Implements IMTACISSC.sPre07Type
        Get

            sPre07Type = _contractorRecord.sPre07Type

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sPre07Type = Value

        End Set
    End Property

    Public Property sPre07CardOrCert() As String Implements IMTACISSC.sPre07CardOrCert
        Get

            sPre07CardOrCert = _contractorRecord.sPre07CardOrCert

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sPre07CardOrCert = Value

        End Set
    End Property

    Public Property sPre07Reference() As String Implements IMTACISSC.sPre07Reference
        Get

            sPre07Reference = _contractorRecord.sPre07Reference

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sPre07Reference = Value

        End Set
    End Property

    Public Property dPre07ValidFrom() As Integer Implements IMTACISSC.dPre07ValidFrom
        Get

            dPre07ValidFrom = _contractorRecord.dPre07ValidFrom

        End Get
        Set(ByVal Value As Integer)

            _contractorRecord.dPre07ValidFrom = Value

        End Set
    End Property

    Public Property dPre07ValidTo() As Integer Implements IMTACISSC.dPre07ValidTo
        Get

            dPre07ValidTo = _contractorRecord.dPre07ValidTo

        End Get
        Set(ByVal Value As Integer)

            _contractorRecord.dPre07ValidTo = Value

        End Set
    End Property

    Public Property sUnused() As String Implements IMTACISSC.sUnused
        Get

            sUnused = _contractorRecord.sUnused

        End Get
        Set(ByVal Value As String)

            _contractorRecord.sUnused = Value

        End Set
    End Property

    Public Function RecordLengthIsValid() As Boolean Implements IMTACISSC.RecordLengthIsValid

        ' True only when the table's Length equals the record's GetPosition. For example, a Length
        ' of 120 with a position of 120 gives True, and any other position gives False.
        RecordLengthIsValid = (_contractorTable.Length = _contractorRecord.GetPosition())

    End Function

    Public Function GetLastError() As Integer Implements IMTACISSC.GetLastError

        GetLastError = _contractorTable.GetLastError()

    End Function

    Public Function Clone() As IMTACISSC Implements IMTACISSC.Clone

        Dim oClone As New MTACISSC

        ' The new wrapper keeps the record object its own table gave it. Only the contents of
        ' _recordBuffer2 are copied in, so the clone's properties match this instance's without
        ' its record object being replaced.
        oClone._contractorRecord._recordBuffer2.CopyFrom(_contractorRecord._recordBuffer2)

        ' Returned as IMTACISSC, so a caller that needs the concrete MTACISSC parameter of
        ' InsertFromSimilarTable has to cast back.
        Return oClone

    End Function

    Public Function CRC() As Integer Implements IMTACISSC.CRC

        ' Returns the record's GetLength value and makes no table call.
        CRC = _contractorRecord.GetLength()

    End Function

    '=========================================
    ' Table Info
    '=========================================
    Public ReadOnly Property TableName() As String Implements IMTACISSC.TableName
        Get

            TableName = _contractorTable.TableName

        End Get
    End Property

    Public ReadOnly Property Count() As Integer Implements IMTACISSC.Count
        Get

            Count = _contractorTable.Count

        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTACISSC.Length
        Get

            Length = _contractorTable.Length

        End Get
    End Property

    Public Function ReIndex() As Boolean Implements IMTACISSC.ReIndex

        ReIndex = _contractorTable.ReIndex

    End Function

    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTACISSC.Open

        ' Opens through OpenWithTransaction and passes TrxID on. When a caller leaves out
        ' FileName, OpenMode or TrxID, the defaults declared here reach the table unchanged.
        Open = _contractorTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    Public Function Close() As Boolean Implements IMTACISSC.Close

        Close = _contractorTable.Close

    End Function

    '=========================================
    ' Key 0 Index
    ' Nam ID
    '=========================================
    Public Sub SearchByKey0(ByVal lNamID As Integer) Implements IMTACISSC.SearchByKey0

        ' Call discards any value that FindByNamId returns, so this Sub gives the caller no
        ' success signal; the Find methods below do return the table's result.
        Call _contractorTable.FindByNamId(lNamID)

    End Sub

    ' Alias
    Public Sub SearchByNamID(ByVal lNamID As Integer) Implements IMTACISSC.SearchByNamID

        ' Makes the same call as SearchByKey0, so either name may be used.
        Call _contractorTable.FindByNamId(lNamID)

    End Sub

    Public Sub PopulateKey0() Implements IMTACISSC.PopulateKey0

        ' Takes key zero from the table's current record instead of from an argument, and reads no
        ' row itself.
        Call _contractorTable.SeekCurrentNamId()

    End Sub

    '=========================================
    ' Key 1 Index
    ' PL Code
    '=========================================
    Public Sub SearchByKey1(ByVal sPLCode As String) Implements IMTACISSC.SearchByKey1

        ' Sets key one from the PL code alone; as with key zero, a Find call must follow to reach
        ' a row.
        Call _contractorTable.FindByPlCode(sPLCode)

    End Sub

    ' Alias
    Public Sub SearchByPLCode(ByVal sPLCode As String) Implements IMTACISSC.SearchByPLCode

        Call _contractorTable.FindByPlCode(sPLCode)

    End Sub

    Public Sub PopulateKey1() Implements IMTACISSC.PopulateKey1

        Call _contractorTable.SeekCurrentPlCode()

    End Sub

    '=========================================
    ' Key 2 Index
    ' Verification Status PL Code
    '=========================================
    Public Sub SearchByKey2(ByVal sVerificationStatus As String, ByVal sPLCode As String) Implements IMTACISSC.SearchByKey2

        ' Key two puts verification status before PL code, matching the argument order; both are
        ' strings, so swapped arguments still compile.
        Call _contractorTable.FindByVerificationPlCode(sVerificationStatus, sPLCode)

    End Sub

    ' Alias
    Public Sub SearchByVerificationStatusPLCode(ByVal sVerificationStatus As String, ByVal sPLCode As String) Implements IMTACISSC.SearchByVerificationStatusPLCode

        Call _contractorTable.FindByVerificationPlCode(sVerificationStatus, sPLCode)

    End Sub

    Public Sub PopulateKey2() Implements IMTACISSC.PopulateKey2

        ' Builds key two from the table's current record, using both of its parts.
        Call _contractorTable.SeekCurrentVerificationPlCode()

    End Sub

    '=========================================
    ' BOUND FUNCTIONS
    '=========================================
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindLessOrEqual

        ' The Boolean is the table's result. CurrentContractorRecord is re-read even when the
        ' result is False, so after a failed find the properties show whatever the table then
        ' holds.
        FindLessOrEqual = _contractorTable.FindLessOrEqual(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindLessThan

        FindLessThan = _contractorTable.FindLessThan(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindLast

        FindLast = _contractorTable.FindLast(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindPrevious

        FindPrevious = _contractorTable.FindPrevious(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindExact

        FindExact = _contractorTable.FindExact(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindNext

        FindNext = _contractorTable.FindNext(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindFirst

        FindFirst = _contractorTable.FindFirst(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTACISSC.FindNearest

        FindNearest = _contractorTable.FindNearest(LockType)
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function Update() As Boolean Implements IMTACISSC.Update

        ' Passes no record and does not refresh _contractorRecord, so the table writes the record
        ' it holds at that moment.
        Update = _contractorTable.Update()

    End Function

    Public Function Insert() As Boolean Implements IMTACISSC.Insert

        ' Uses the cross-instance path with Me, so this instance's record is cloned and handed to
        ' its own table.
        Insert = InsertFromSimilarTable(Me)

    End Function

    Public Function InsertFromSimilarTable(ByVal Table As MTACISSC) As Boolean Implements IMTACISSC.InsertFromSimilarTable

        ' The parameter is the concrete MTACISSC because this line reads the Friend
        ' _contractorRecord. The record is cloned before SetCurrentRecord, so the table does not
        ' take the source's record object, and a Table of Nothing fails here.
        Call _contractorTable.SetCurrentRecord(Table._contractorRecord.Clone())
        InsertFromSimilarTable = _contractorTable.Insert()
        ' Read back after Insert, whether or not it succeeded, so the properties show the table's
        ' current record.
        _contractorRecord = _contractorTable.CurrentContractorRecord

    End Function

    Public Function Zap() As Boolean Implements IMTACISSC.Zap

        ' Returns the table's Zap result without refreshing _contractorRecord.
        Zap = _contractorTable.Zap

    End Function

End Class
