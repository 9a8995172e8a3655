' Gives callers one IMTARBT object for a file of BtrRecord rows kept by a BtrTable. The properties
' read and write the held record's members, and file work is passed to the table. Four keys are
' offered, each with two search method names and one Populate method: an id (SetId, WriteCurrent),
' batch plus instance id (SetBatchInstance, WriteBatchInstance), an event time (SetEventTime,
' WriteEventTime), and who plus event time (SetWhoEvent, WriteWhoEvent). Search methods only pass
' values to the table; a Find call then moves it and re-fetches the held record with CType.
Imports System.Runtime.InteropServices
Imports System.IO
Imports DalleNex.PervasiveSQL


''' <summary>
''' Factory Class to manipulate Btrieve File (custom version)
''' </summary>
''' <remarks>You should define all methods in this class. This class will
''' inherit from IMTARBT. From now on, you will benefict of polymorhism/
''' overriding with this class.
''' </remarks>
Public Class [MTARBT]
    Implements [IMTARBT]

    ''' <summary>
    ''' Built in the constructor and never replaced, so all four key searches and every Find call
    ''' act on the same table.
    ''' </summary>
    Private _pvsq As BtrTable
    ''' <summary>
    ''' Friend, so other code in the assembly can reach it. It is replaced after each Find call and
    ''' after an insert, so an older reference may not be the one the properties read.
    ''' </summary>
    Friend _trailRecord As BtrRecord

    ''' <summary>
    ''' Creates the table and takes its first record at once, so fields can be set before Open. A
    ''' failure in either step, or in the CType conversion, is raised again to the caller.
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
            _pvsq = New BtrTable
            _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' A plain member of the held record; the value given to SearchByID goes to the table's SetId
    ''' and neither reads nor sets this property.
    ''' </summary>
    Public Property lID() As Integer Implements IMTARBT.lID
        Get
            lID = _trailRecord.lID
        End Get
        Set(ByVal value As Integer)
            _trailRecord.lID = value
        End Set
    End Property

    Public Property lBatch() As Integer Implements IMTARBT.lBatch
        Get
            lBatch = _trailRecord.lBatch
        End Get
        Set(ByVal value As Integer)
            _trailRecord.lBatch = value
        End Set
    End Property

    ''' <summary>
    ''' The instance id given to SearchByBatchInstanceID goes to the table together with a batch
    ''' number and does not pass through this property or lBatch.
    ''' </summary>
    Public Property lInstanceID() As Integer Implements IMTARBT.lInstanceID
        Get
            lInstanceID = _trailRecord.lInstanceID
        End Get
        Set(ByVal value As Integer)
            _trailRecord.lInstanceID = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer rather than a Date, so its form is set by whoever writes it, as with
    ''' dInvDate; this class passes it on unchanged.
    ''' </summary>
    Public Property dBatchDate() As Integer Implements IMTARBT.dBatchDate
        Get
            dBatchDate = _trailRecord.dBatchDate
        End Get
        Set(ByVal value As Integer)
            _trailRecord.dBatchDate = value
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IMTARBT.dInvDate
        Get
            dInvDate = _trailRecord.dInvDate
        End Get
        Set(ByVal value As Integer)
            _trailRecord.dInvDate = value
        End Set
    End Property

    Public Property sCode() As String Implements IMTARBT.sCode
        Get
            sCode = _trailRecord.sCode
        End Get
        Set(ByVal value As String)
            _trailRecord.sCode = value
        End Set
    End Property

    Public Property sSource() As String Implements IMTARBT.sSource
        Get
            sSource = _trailRecord.sSource
        End Get
        Set(ByVal value As String)
            _trailRecord.sSource = value
        End Set
    End Property

    Public Property sType() As String Implements IMTARBT.sType
        Get
            sType = _trailRecord.sType
        End Get
        Set(ByVal value As String)
            _trailRecord.sType = value
        End Set
    End Property

    Public Property sSubType() As String Implements IMTARBT.sSubType
        Get
            sSubType = _trailRecord.sSubType
        End Get
        Set(ByVal value As String)
            _trailRecord.sSubType = value
        End Set
    End Property

    Public Property sInvNum() As String Implements IMTARBT.sInvNum
        Get
            sInvNum = _trailRecord.sInvNum
        End Get
        Set(ByVal value As String)
            _trailRecord.sInvNum = value
        End Set
    End Property

    ''' <summary>
    ''' lOrdNo and lInvNo are plain Integer members, kept apart from the String sInvNum with no
    ''' conversion between them here.
    ''' </summary>
    Public Property lOrdNo() As Integer Implements IMTARBT.lOrdNo
        Get
            lOrdNo = _trailRecord.lOrdNo
        End Get
        Set(ByVal value As Integer)
            _trailRecord.lOrdNo = value
        End Set
    End Property

    Public Property lInvNo() As Integer Implements IMTARBT.lInvNo
        Get
            lInvNo = _trailRecord.lInvNo
        End Get
        Set(ByVal value As Integer)
            _trailRecord.lInvNo = value
        End Set
    End Property

    Public Property sGMV() As String Implements IMTARBT.sGMV
        Get
            sGMV = _trailRecord.sGMV
        End Get
        Set(ByVal value As String)
            _trailRecord.sGMV = value
        End Set
    End Property

    Public Property sWho() As String Implements IMTARBT.sWho
        Get
            sWho = _trailRecord.sWho
        End Get
        Set(ByVal value As String)
            _trailRecord.sWho = value
        End Set
    End Property

    Public Property sEvent() As String Implements IMTARBT.sEvent
        Get
            sEvent = _trailRecord.sEvent
        End Get
        Set(ByVal value As String)
            _trailRecord.sEvent = value
        End Set
    End Property

    ''' <summary>
    ''' A Double, passed to and from the record with no rounding here. SearchByKey2 and SearchByKey3
    ''' take a Double of the same name but send it to the table, not through this property.
    ''' </summary>
    Public Property dtEvent() As Double Implements IMTARBT.dtEvent
        Get
            dtEvent = _trailRecord.dtEvent
        End Get
        Set(ByVal value As Double)
            _trailRecord.dtEvent = value
        End Set
    End Property

    ''' <summary>
    ''' iMajVer and iMinVer are Short on both sides and are stored separately from the String
    ''' sProdVer, with nothing here linking them.
    ''' </summary>
    Public Property iMajVer() As Short Implements IMTARBT.iMajVer
        Get
            iMajVer = _trailRecord.iMajVer
        End Get
        Set(ByVal value As Short)
            _trailRecord.iMajVer = value
        End Set
    End Property

    Public Property iMinVer() As Short Implements IMTARBT.iMinVer
        Get
            iMinVer = _trailRecord.iMinVer
        End Get
        Set(ByVal value As Short)
            _trailRecord.iMinVer = value
        End Set
    End Property

    Public Property sProdVer() As String Implements IMTARBT.sProdVer
        Get
            sProdVer = _trailRecord.sProdVer
        End Get
        Set(ByVal value As String)
            _trailRecord.sProdVer = value
        End Set
    End Property

    ''' <summary>
    ''' Still backed by a record member, so writing it changes the record like any other property.
    ''' </summary>
    Public Property sUnused() As String Implements IMTARBT.sUnused
        Get
            sUnused = _trailRecord.sUnused
        End Get
        Set(ByVal value As String)
            _trailRecord.sUnused = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table's Length equals the held record's GetPosition value. A Length of
    ''' 150 against a position of 150 gives True, and against 146 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARBT.RecordLengthIsValid

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        RecordLengthIsValid = _pvsq.Length = _trailRecord.GetPosition()
    End Function

    ''' <summary>
    ''' Returns the table's last error value unchanged.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTARBT.GetLastError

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
    ''' The new instance owns a fresh, unopened table object and keeps the record that table handed
    ''' out; only that record's buffer is filled from this one through CopyFrom. The IMTARBT return
    ''' type must be converted to MTARBT before it can be passed to InsertFromSimilarTable.
    ''' </summary>
    Public Function Clone() As IMTARBT Implements IMTARBT.Clone

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Dim curTab As MTARBT

        ' Create a new instance
        curTab = New MTARBT

        ' Duplicate record content
        curTab._trailRecord._recordBuffer2.CopyFrom(_trailRecord._recordBuffer2)

        Return curTab

    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTARBT.CRC
        CRC = _trailRecord.GetLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTARBT.TableName
        Get
            TableName = _pvsq.TableName
        End Get
    End Property

    ''' <summary>
    ''' Count and Length are fetched from the table on each access rather than cached.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTARBT.Count
        Get
            Count = _pvsq.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARBT.Length
        Get
            Length = _pvsq.Length
        End Get
    End Property

    ''' <summary>
    ''' Forwarded to the table; the held record is not re-fetched afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTARBT.ReIndex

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
    ''' Returns OpenWithTransaction's result, with all four arguments unchanged; opening does not
    ''' refresh the held record, so a Find call comes before reading fields.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARBT.Open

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
    Public Function Close() As Boolean Implements IMTARBT.Close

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
    ''' Passes the id to SetId and does nothing more; SearchByID below is identical. The held record
    ''' changes only when a Find method runs afterwards.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lID As Integer) Implements IMTARBT.SearchByKey0
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20050301 Renamed mthSearchByKey to SearchByKey0
        ' 3.0 20081127 Added SearchByKey1, SearchByKey2, SearchByKey3 interface for 
        '              compatibility purpose
        '*************************************************************************

        _pvsq.SetId(lID)

    End Sub

    Public Sub SearchByID(ByVal lID As Integer) Implements IMTARBT.SearchByID

        _pvsq.SetId(lID)

    End Sub

    ''' <summary>
    ''' Calls WriteCurrent with no argument; the held record field is left alone.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTARBT.PopulateKey0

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
    ''' Sends the batch first and the instance id second to SetBatchInstance;
    ''' SearchByBatchInstanceID below does the same, so either name can be used.
    ''' </summary>
    Public Sub SearchByKey1(ByVal lBatch As Integer, ByVal lInstanceID As Integer) Implements IMTARBT.SearchByKey1

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20081127 Renamed SearchByKey1 to SearchByBatchInstanceID
        '*************************************************************************

        _pvsq.SetBatchInstance(lBatch, lInstanceID)

    End Sub

    Public Sub SearchByBatchInstanceID(ByVal lBatch As Integer, ByVal lInstanceID As Integer) Implements IMTARBT.SearchByBatchInstanceID

        _pvsq.SetBatchInstance(lBatch, lInstanceID)

    End Sub

    ''' <summary>
    ''' Calls WriteBatchInstance with no argument; the held record field is left alone.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTARBT.PopulateKey1

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        _pvsq.WriteBatchInstance()

    End Sub

    ''' <summary>
    ''' Sends the single Double to SetEventTime; SearchBytEvent below is identical. No rounding is
    ''' applied here, so the value reaches the table exactly as the caller built it.
    ''' </summary>
    Public Sub SearchByKey2(ByVal dtEvent As Double) Implements IMTARBT.SearchByKey2

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20081127 Initial
        '*************************************************************************

        _pvsq.SetEventTime(dtEvent)

    End Sub

    Public Sub SearchBytEvent(ByVal dtEvent As Double) Implements IMTARBT.SearchBytEvent

        _pvsq.SetEventTime(dtEvent)

    End Sub

    ''' <summary>
    ''' Calls WriteEventTime with no argument; the held record field is left alone.
    ''' </summary>
    Public Sub PopulateKey2() Implements IMTARBT.PopulateKey2

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        _pvsq.WriteEventTime()

    End Sub

    ''' <summary>
    ''' Sends the who value first and the Double time second to SetWhoEvent; SearchByWhotEvent below
    ''' does the same, so either name can be used.
    ''' </summary>
    Public Sub SearchByKey3(ByVal sWho As String, ByVal dtEvent As Double) Implements IMTARBT.SearchByKey3

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20081127 Initial
        '*************************************************************************

        _pvsq.SetWhoEvent(sWho, dtEvent)

    End Sub

    Public Sub SearchByWhotEvent(ByVal sWho As String, ByVal dtEvent As Double) Implements IMTARBT.SearchByWhotEvent

        _pvsq.SetWhoEvent(sWho, dtEvent)

    End Sub

    ''' <summary>
    ''' Calls WriteWhoEvent with no argument; the held record field is left alone.
    ''' </summary>
    Public Sub PopulateKey3() Implements IMTARBT.PopulateKey3

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20081127 Initial
        '*************************************************************************

        _pvsq.WriteWhoEvent()

    End Sub

    ''' <summary>
    ''' Each Find method works on whichever key values the table was last given and moves the table
    ''' first. It then re-fetches and converts the held record whether the move returned True or
    ''' False, so after a False result the properties show whatever record the table then reports.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindLessOrEqual
        FindLessOrEqual = _pvsq.FindLessOrEqual(LockType)
        ' Without this re-fetch, the properties would keep reading through the reference held
        ' before the move; the CType raises InvalidCastException on any other record type.
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindLessThan
        FindLessThan = _pvsq.FindLessThan(LockType)
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindLast
        FindLast = _pvsq.FindLast(LockType)
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindPrevious
        FindPrevious = _pvsq.FindPrevious(LockType)
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindExact
        FindExact = _pvsq.FindExact(LockType)
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindNext
        FindNext = _pvsq.FindNext(LockType)
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindFirst
        FindFirst = _pvsq.FindFirst(LockType)
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBT.FindNearest
        FindNearest = _pvsq.FindNearest(LockType)
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)
    End Function

    ''' <summary>
    ''' Unlike Insert, this passes no record, so the write uses the table's own current record; the
    ''' held record is not re-fetched.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARBT.Update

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
    Public Function Insert() As Boolean Implements IMTARBT.Insert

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
    ''' Table must not be Nothing, because its record is read first. The order is fixed: the table
    ''' receives Clone() of the source record, Insert runs, and the held record is re-fetched and
    ''' converted, so afterwards this wrapper reads the table's record.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTARBT) As Boolean Implements IMTARBT.InsertFromSimilarTable

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 1.1 20080225 Renamed the AddFromSimilarTable Method to the 
        '              InsertFromSimilarTable method
        '*************************************************************************

        _pvsq.SetRecord(Table._trailRecord.Clone())
        InsertFromSimilarTable = _pvsq.Insert()
        ' Runs even when Insert returned False.
        _trailRecord = CType(_pvsq.GetRecord(), BtrRecord)

    End Function

    ''' <summary>
    ''' Forwarded to the table; the held record field is not changed.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTARBT.Zap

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
