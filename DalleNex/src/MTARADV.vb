' Gives callers one IMTARADV object for a file of RemittanceAdviceRecord rows kept by an AdvTable.
' The properties read and write members of the held record directly, and file work is passed to
' the table. Every record taken from the table is converted with CType, so if GetRecord returned
' another type, the constructor, a Find call or an insert would raise InvalidCastException. Two
' searches are offered: a code and line pair through SetCodeLine and WriteCurrent, and a batch
' number through SetBatch and WriteBatch. Search methods only hand values to the table, and a
' following Find call re-fetches the held record.
Imports System.Runtime.InteropServices
Imports System.IO
Imports DalleNex.PervasiveSQL


''' <summary>
''' Factory Class to manipulate Btrieve File (custom version)
''' </summary>
''' <remarks>You should define all methods in this class. This class will
''' inherit from IMTARADV. From now on, you will benefict of polymorhism/
''' overriding with this class.
''' </remarks>
Public Class [MTARADV]
    Implements [IMTARADV]

    ''' <summary>
    ''' Table object built in the constructor and never replaced here, so every forwarded call acts
    ''' on the same instance.
    ''' </summary>
    Private _pvsq As AdvTable
    ''' <summary>
    ''' Friend, so other code in the assembly can reach the record; Clone reaches its _recordBuffer2
    ''' directly. It is replaced after each Find call and after an insert.
    ''' </summary>
    Friend _advanceRecord As RemittanceAdviceRecord

    ''' <summary>
    ''' Creates the table and takes its first record at once, so fields can be set before Open. A
    ''' failure in either step, including a failed CType conversion, is raised again to the caller.
    ''' </summary>
    Sub New()

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Try
            ' Instantiate Current Record
            _pvsq = New AdvTable
            _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Read and written as a plain member of the held record, with no checks in this class. The
    ''' code and line given to SearchByCodeLine go to the table and do not pass through this
    ''' property or iLine.
    ''' </summary>
    Public Property sCode() As String Implements IMTARADV.sCode
        Get
            sCode = _advanceRecord.sCode
        End Get
        Set(ByVal value As String)
            _advanceRecord.sCode = value
        End Set
    End Property

    Public Property sType() As String Implements IMTARADV.sType
        Get
            sType = _advanceRecord.sType
        End Get
        Set(ByVal value As String)
            _advanceRecord.sType = value
        End Set
    End Property

    Public Property iLine() As Short Implements IMTARADV.iLine
        Get
            iLine = _advanceRecord.iLine
        End Get
        Set(ByVal value As Short)
            _advanceRecord.iLine = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer, not a Date, so whatever date form it uses is set by the code that writes
    ''' it; this class passes it on unchanged, as it does for dInvDate, dDiscDueDate and dChgDate.
    ''' </summary>
    Public Property dRemDate() As Integer Implements IMTARADV.dRemDate
        Get
            dRemDate = _advanceRecord.dRemDate
        End Get
        Set(ByVal value As Integer)
            _advanceRecord.dRemDate = value
        End Set
    End Property

    ''' <summary>
    ''' The search methods that take a batch number send it to SetBatch and neither read nor set
    ''' this property.
    ''' </summary>
    Public Property lBatch() As Integer Implements IMTARADV.lBatch
        Get
            lBatch = _advanceRecord.lBatch
        End Get
        Set(ByVal value As Integer)
            _advanceRecord.lBatch = value
        End Set
    End Property

    Public Property sInvNum() As String Implements IMTARADV.sInvNum
        Get
            sInvNum = _advanceRecord.sInvNum
        End Get
        Set(ByVal value As String)
            _advanceRecord.sInvNum = value
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IMTARADV.dInvDate
        Get
            dInvDate = _advanceRecord.dInvDate
        End Get
        Set(ByVal value As Integer)
            _advanceRecord.dInvDate = value
        End Set
    End Property

    Public Property dDiscDueDate() As Integer Implements IMTARADV.dDiscDueDate
        Get
            dDiscDueDate = _advanceRecord.dDiscDueDate
        End Get
        Set(ByVal value As Integer)
            _advanceRecord.dDiscDueDate = value
        End Set
    End Property

    ''' <summary>
    ''' None of the Decimal amount properties is computed or checked here; each goes straight to or
    ''' from the record, so any relation between them is kept by the caller, not by this class.
    ''' </summary>
    Public Property cDiscAmt() As Decimal Implements IMTARADV.cDiscAmt
        Get
            cDiscAmt = _advanceRecord.cDiscAmt
        End Get
        Set(ByVal value As Decimal)
            _advanceRecord.cDiscAmt = value
        End Set
    End Property

    Public Property cAllocDiscAmt() As Decimal Implements IMTARADV.cAllocDiscAmt
        Get
            cAllocDiscAmt = _advanceRecord.cAllocDiscAmt
        End Get
        Set(ByVal value As Decimal)
            _advanceRecord.cAllocDiscAmt = value
        End Set
    End Property

    Public Property cAllocCashAmt() As Decimal Implements IMTARADV.cAllocCashAmt
        Get
            cAllocCashAmt = _advanceRecord.cAllocCashAmt
        End Get
        Set(ByVal value As Decimal)
            _advanceRecord.cAllocCashAmt = value
        End Set
    End Property

    Public Property cRemBal() As Decimal Implements IMTARADV.cRemBal
        Get
            cRemBal = _advanceRecord.cRemBal
        End Get
        Set(ByVal value As Decimal)
            _advanceRecord.cRemBal = value
        End Set
    End Property

    Public Property cInvAmt() As Decimal Implements IMTARADV.cInvAmt
        Get
            cInvAmt = _advanceRecord.cInvAmt
        End Get
        Set(ByVal value As Decimal)
            _advanceRecord.cInvAmt = value
        End Set
    End Property

    Public Property cVATContent() As Decimal Implements IMTARADV.cVATContent
        Get
            cVATContent = _advanceRecord.cVATContent
        End Get
        Set(ByVal value As Decimal)
            _advanceRecord.cVATContent = value
        End Set
    End Property

    ''' <summary>
    ''' Held as Single, so it carries about seven significant digits. A value such as 17.5 is stored
    ''' exactly, while one such as 0.1 is not.
    ''' </summary>
    Public Property sngVATAppPerc() As Single Implements IMTARADV.sngVATAppPerc
        Get
            sngVATAppPerc = _advanceRecord.sngVATAppPerc
        End Get
        Set(ByVal value As Single)
            _advanceRecord.sngVATAppPerc = value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTARADV.sDesc
        Get
            sDesc = _advanceRecord.sDesc
        End Get
        Set(ByVal value As String)
            _advanceRecord.sDesc = value
        End Set
    End Property

    ''' <summary>
    ''' Set and read like any other member; this class never fills it in on its own during Update or
    ''' Insert.
    ''' </summary>
    Public Property sChgWho() As String Implements IMTARADV.sChgWho
        Get
            sChgWho = _advanceRecord.sChgWho
        End Get
        Set(ByVal value As String)
            _advanceRecord.sChgWho = value
        End Set
    End Property

    Public Property dChgDate() As Integer Implements IMTARADV.dChgDate
        Get
            dChgDate = _advanceRecord.dChgDate
        End Get
        Set(ByVal value As Integer)
            _advanceRecord.dChgDate = value
        End Set
    End Property

    Public Property cChqAmt() As Decimal Implements IMTARADV.cChqAmt
        Get
            cChqAmt = _advanceRecord.cChqAmt
        End Get
        Set(ByVal value As Decimal)
            _advanceRecord.cChqAmt = value
        End Set
    End Property

    Public Property sPrinted() As String Implements IMTARADV.sPrinted
        Get
            sPrinted = _advanceRecord.sPrinted
        End Get
        Set(ByVal value As String)
            _advanceRecord.sPrinted = value
        End Set
    End Property

    Public Property sBACS() As String Implements IMTARADV.sBACS
        Get
            sBACS = _advanceRecord.sBACS
        End Get
        Set(ByVal value As String)
            _advanceRecord.sBACS = value
        End Set
    End Property

    Public Property sDiscType() As String Implements IMTARADV.sDiscType
        Get
            sDiscType = _advanceRecord.sDiscType
        End Get
        Set(ByVal value As String)
            _advanceRecord.sDiscType = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table's Length equals the held record's GetPosition value. A Length of
    ''' 200 against a position of 200 gives True, and against 196 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARADV.RecordLengthIsValid

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        RecordLengthIsValid = _pvsq.Length = _advanceRecord.GetPosition()
    End Function

    ''' <summary>
    ''' Returns the table's last error value unchanged, for reading after any of the
    ''' Boolean-returning calls.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTARADV.GetLastError

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '
        '*************************************************************************

        GetLastError = _pvsq.GetLastError
    End Function

    ''' <summary>
    ''' The new instance has its own table object, which Clone does not open, and it keeps the
    ''' record that its table's GetRecord returned. Only that record's buffer is filled from this
    ''' one through CopyFrom. The result is typed as IMTARADV, so passing it to
    ''' InsertFromSimilarTable needs a conversion to MTARADV.
    ''' </summary>
    Public Function Clone() As IMTARADV Implements IMTARADV.Clone

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Dim curTab As MTARADV

        ' Create a new instance
        curTab = New MTARADV

        ' Duplicate record content
        curTab._advanceRecord._recordBuffer2.CopyFrom(_advanceRecord._recordBuffer2)

        Return curTab

    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTARADV.CRC
        CRC = _advanceRecord.GetLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTARADV.TableName
        Get
            TableName = _pvsq.TableName
        End Get
    End Property

    ''' <summary>
    ''' Count and Length are read from the table on each access and never cached here.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTARADV.Count
        Get
            Count = _pvsq.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARADV.Length
        Get
            Length = _pvsq.Length
        End Get
    End Property

    ''' <summary>
    ''' Forwarded to the table; the held record is not re-fetched afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTARADV.ReIndex

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        ReIndex = _pvsq.ReIndex()
    End Function

    ''' <summary>
    ''' Returns OpenWithTransaction's result, with the four arguments unchanged. The held record is
    ''' not refreshed, so a Find call is still needed before the fields show a row from the file.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARADV.Open

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20140118 Add first argument : the data server on which opens the
        '              file. Added for MTA version 1.13
        '*************************************************************************

        Open = _pvsq.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    ''' <summary>
    ''' Only the table is closed; the record field is not reassigned.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTARADV.Close

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Close = _pvsq.Close()

    End Function

    ''' <summary>
    ''' Sends the code and line to SetCodeLine in that order and does nothing else; SearchByCodeLine
    ''' below does the same, so either name can be used. The held record changes only once a Find
    ''' method runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String, ByVal iLine As Short) Implements IMTARADV.SearchByKey0
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20050301 Renamed mthSearchByKey to mthSearchByKey0
        ' 3.0 20070404 Renamed SearchByKey0 to SearchByCodeLine Renamed 
        '              SearchByKey1 to SearchByBatch
        ' 3.0 20081127 Add SearchByKey1 interface for compatibility purpose
        '*************************************************************************

        _pvsq.SetCodeLine(sCode, iLine)

    End Sub

    Public Sub SearchByCodeLine(ByVal sCode As String, ByVal iLine As Short) Implements IMTARADV.SearchByCodeLine

        _pvsq.SetCodeLine(sCode, iLine)

    End Sub

    ''' <summary>
    ''' Calls WriteCurrent with no argument; the held record field is left as it is.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTARADV.PopulateKey0

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20050301 Renamed mthPopulateKey to mthPopulateKey0
        '*************************************************************************

        _pvsq.WriteCurrent()

    End Sub

    ''' <summary>
    ''' Sends the batch number to SetBatch; SearchByBatch below is identical. Like the code and line
    ''' search, it does not read a record.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer) Implements IMTARADV.SearchByKey1

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20070404 Renamed SearchByKey0 to SearchByCodeLine Renamed 
        '              SearchByKey1 to SearchByBatch
        '*************************************************************************

        _pvsq.SetBatch(lBatch)

    End Sub

    Public Sub SearchByBatch(ByVal lBatch As Integer) Implements IMTARADV.SearchByBatch

        _pvsq.SetBatch(lBatch)

    End Sub

    ''' <summary>
    ''' Calls WriteBatch with no argument; the held record field is left as it is.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTARADV.PopulateKey1

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        _pvsq.WriteBatch()

    End Sub

    ''' <summary>
    ''' Each Find method moves the table, then re-fetches and converts the held record whether the
    ''' move returned True or False. After a False result, the properties show whatever record the
    ''' table then reports.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindLessOrEqual
        FindLessOrEqual = _pvsq.FindLessOrEqual(LockType)
        ' Without this line, the properties would keep reading through the reference held before
        ' the move; the CType raises InvalidCastException if the table returns another type.
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindLessThan
        FindLessThan = _pvsq.FindLessThan(LockType)
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindLast
        FindLast = _pvsq.FindLast(LockType)
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindPrevious
        FindPrevious = _pvsq.FindPrevious(LockType)
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindExact
        FindExact = _pvsq.FindExact(LockType)
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindNext
        FindNext = _pvsq.FindNext(LockType)
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindFirst
        FindFirst = _pvsq.FindFirst(LockType)
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARADV.FindNearest
        FindNearest = _pvsq.FindNearest(LockType)
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)
    End Function

    ''' <summary>
    ''' Unlike Insert, this passes no record, so the write uses the table's own current record; the
    ''' held record is not re-fetched.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARADV.Update

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Update = _pvsq.Update
    End Function

    ''' <summary>
    ''' Passes Me as the source, so inserting itself and inserting from another instance share one
    ''' path.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTARADV.Insert

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 1.1 20080225 Renamed the Add Method to the Insert Method 
        '*************************************************************************

        Insert = InsertFromSimilarTable(Me)

    End Function

    ''' <summary>
    ''' Table must not be Nothing, since its record is read first. The order is fixed: the table
    ''' receives the result of Clone() on the source record, Insert runs, and the held record is
    ''' re-fetched and converted, so afterwards this wrapper reads the table's record rather than
    ''' the source's.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTARADV) As Boolean Implements IMTARADV.InsertFromSimilarTable

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 1.1 20080225 Renamed the AddFromSimilarTable Method to the 
        '              InsertFromSimilarTable method
        '*************************************************************************

        _pvsq.SetRecord(Table._advanceRecord.Clone())
        InsertFromSimilarTable = _pvsq.Insert()
        ' Runs even when Insert returned False.
        _advanceRecord = CType(_pvsq.GetRecord(), RemittanceAdviceRecord)

    End Function

    ''' <summary>
    ''' Forwarded to the table; the held record field is not changed.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTARADV.Zap

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20080225 Initial
        '*************************************************************************

        Zap = _pvsq.Zap()

    End Function

End Class
