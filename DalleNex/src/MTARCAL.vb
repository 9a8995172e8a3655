' Gives callers one IMTARCAL object for a file of ArchiveCalendarRecord rows kept by a
' CalendarTable, with just two fields, lUniqueID and dPostDate, read and written on the held
' record. Its single search takes both values: SearchByKey0 and SearchByUniqueIDPostDate pass them
' to WriteKeys, PopulateKey0 calls SaveKeys, and a Find call then moves the table and re-fetches
' the held record with CType. Open goes through the table's OpenTransaction rather than
' OpenWithTransaction.
Imports System.Runtime.InteropServices
Imports System.IO
Imports DalleNex.PervasiveSQL


''' <summary>
''' Factory Class to manipulate Btrieve File (custom version)
''' </summary>
''' <remarks>You should define all methods in this class. This class will
''' inherit from IMTARCAL. From now on, you will benefict of polymorhism/
''' overriding with this class.
''' </remarks>
Public Class [MTARCAL]
    Implements [IMTARCAL]

    ''' <summary>
    ''' Built in the constructor and never replaced, so every forwarded call reaches the same table.
    ''' </summary>
    Private _pvsq As CalendarTable
    ''' <summary>
    ''' Friend, so other code in the assembly can reach it. It is replaced after every Find call and
    ''' after an insert, so an older reference may not be the one the properties read.
    ''' </summary>
    Friend _calendarRecord As ArchiveCalendarRecord

    ''' <summary>
    ''' Creates the table and takes its first record at once, so both fields can be set before Open.
    ''' A failure in either step, or in the CType conversion, is raised again to the caller.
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
            _pvsq = New CalendarTable
            _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' A plain Integer member of the held record; the value given to SearchByUniqueIDPostDate goes
    ''' to the table and does not pass through this property.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTARCAL.lUniqueID
        Get
            lUniqueID = _calendarRecord.lUniqueID
        End Get
        Set(ByVal value As Integer)
            _calendarRecord.lUniqueID = value
        End Set
    End Property

    ''' <summary>
    ''' Held as an Integer rather than a Date, so its form is set by whoever writes it; this class
    ''' neither checks nor converts it.
    ''' </summary>
    Public Property dPostDate() As Integer Implements IMTARCAL.dPostDate
        Get
            dPostDate = _calendarRecord.dPostDate
        End Get
        Set(ByVal value As Integer)
            _calendarRecord.dPostDate = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table's Length equals the held record's GetPosition value. A Length of 8
    ''' against a position of 8 gives True, and against 4 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARCAL.RecordLengthIsValid

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        RecordLengthIsValid = _pvsq.Length = _calendarRecord.GetPosition()
    End Function

    ''' <summary>
    ''' Returns the table's last error value unchanged.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTARCAL.GetLastError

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
    ''' The new instance owns a fresh table object that Clone does not open, and it keeps the record
    ''' that table handed out; only that record's buffer is filled from this one through CopyFrom.
    ''' The IMTARCAL return type must be converted to MTARCAL before it can be passed to
    ''' InsertFromSimilarTable.
    ''' </summary>
    Public Function Clone() As IMTARCAL Implements IMTARCAL.Clone

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Dim curTab As MTARCAL

        ' Create a new instance
        curTab = New MTARCAL

        ' Duplicate record content
        curTab._calendarRecord._recordBuffer2.CopyFrom(_calendarRecord._recordBuffer2)

        Return curTab

    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetArchiveCalendarLength computes
    ''' despite its name.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTARCAL.CRC
        CRC = _calendarRecord.GetArchiveCalendarLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTARCAL.TableName
        Get
            TableName = _pvsq.TableName
        End Get
    End Property

    ''' <summary>
    ''' Count and Length are fetched from the table on each access rather than cached.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTARCAL.Count
        Get
            Count = _pvsq.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARCAL.Length
        Get
            Length = _pvsq.Length
        End Get
    End Property

    ''' <summary>
    ''' Forwarded to the table without re-fetching the held record.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTARCAL.ReIndex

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
    ''' Returns OpenTransaction's result, with all four arguments unchanged; the held record is not
    ''' refreshed by opening.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARCAL.Open

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20140118 Add first argument : the data server on which opens the
        '              file. Added for MTA version 1.13
        '*************************************************************************

        Open = _pvsq.OpenTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function

    ''' <summary>
    ''' Only the table is closed; the record field stays as it is.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTARCAL.Close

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
    ''' Sends the unique id first and the post date second to WriteKeys; SearchByUniqueIDPostDate
    ''' below is identical. Neither reads a record, so the held record changes only when a Find
    ''' method follows.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer, ByVal dPostDate As Integer) Implements IMTARCAL.SearchByKey0
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20050301 Renamed mthSearchByKey to mthSearchByKey0
        ' 3.0 20081127 Renamed SearchByKey0 to SearchByUniqueIDPostDate 
        '*************************************************************************

        _pvsq.WriteKeys(lUniqueID, dPostDate)

    End Sub

    Public Sub SearchByUniqueIDPostDate(ByVal lUniqueID As Integer, ByVal dPostDate As Integer) Implements IMTARCAL.SearchByUniqueIDPostDate

        _pvsq.WriteKeys(lUniqueID, dPostDate)

    End Sub

    ''' <summary>
    ''' Calls SaveKeys with no argument and leaves the held record field unchanged.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTARCAL.PopulateKey0

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20050301 Renamed mthPopulateKey to mthPopulateKey0
        '*************************************************************************

        _pvsq.SaveKeys()

    End Sub

    ''' <summary>
    ''' Each Find method moves the table first, then re-fetches and converts the held record whether
    ''' the move returned True or False, so after a False result the properties show whatever record
    ''' the table then reports.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindLessOrEqual
        FindLessOrEqual = _pvsq.FindLessOrEqual(LockType)
        ' Without this re-fetch, the two properties would keep reading through the reference held
        ' before the move; the CType fails on any other record type.
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindLessThan
        FindLessThan = _pvsq.FindLessThan(LockType)
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindLast
        FindLast = _pvsq.FindLast(LockType)
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindPrevious
        FindPrevious = _pvsq.FindPrevious(LockType)
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindExact
        FindExact = _pvsq.FindExact(LockType)
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindNext
        FindNext = _pvsq.FindNext(LockType)
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindFirst
        FindFirst = _pvsq.FindFirst(LockType)
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARCAL.FindNearest
        FindNearest = _pvsq.FindNearest(LockType)
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)
    End Function

    ''' <summary>
    ''' Passes no record, unlike Insert, so the write uses the table's own current record; the held
    ''' record is not re-fetched.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARCAL.Update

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
    ''' Passes Me as the source, so self-insert and insert from another instance share one path.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTARCAL.Insert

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
    ''' converted.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTARCAL) As Boolean Implements IMTARCAL.InsertFromSimilarTable

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 1.1 20080225 Renamed the AddFromSimilarTable Method to the 
        '              InsertFromSimilarTable method
        '*************************************************************************

        _pvsq.SetRecord(Table._calendarRecord.Clone())
        InsertFromSimilarTable = _pvsq.Insert()
        ' Runs even when Insert returned False.
        _calendarRecord = CType(_pvsq.GetRecord(), ArchiveCalendarRecord)

    End Function

    ''' <summary>
    ''' Forwarded as it stands; the held record field is not changed.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTARCAL.Zap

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
