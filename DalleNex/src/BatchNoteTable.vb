' Gives callers one object for a note file. The field properties read and write a NoteRecord2 held
' in memory, and every file operation is passed to a NoteTable2 built in the constructor. The
' Search methods only pass a key value to the table and leave the held record alone. Each Find
' method moves the table and then takes a fresh record reference from it, so reading a row means
' setting a key, calling a Find method and then reading the properties. Insert hands the held
' record to the table before inserting, while Update passes nothing and relies on the table's own
' current record.
Imports System.Runtime.InteropServices
Imports System.IO
Imports DalleNex.PervasiveSQL


''' <summary>
''' Factory Class to manipulate Btrieve File (custom version)
''' </summary>
Public Class BatchNoteTable

    ''' <summary>
    ''' Created once in the constructor and never reassigned in this class, so every call on this
    ''' wrapper reaches the same table object, including calls made after Close.
    ''' </summary>
    Private _pvsq As NoteTable2
    ''' <summary>
    ''' Friend, so other code in the assembly can read or swap it directly. It is reassigned after
    ''' every Find call and after InsertFromSimilarTable, so a reference kept from before those
    ''' calls may not be the one the properties now read.
    ''' </summary>
    Friend _noteRecord As NoteRecord2

    ''' <summary>
    ''' Builds the table and takes its first record straight away, so the properties can be set
    ''' before any file is opened; no file is touched until Open is called.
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
            _pvsq = New NoteTable2
            _noteRecord = _pvsq.GetRecord()
        Catch ex As Exception
            ' A failure in either step is raised again to the caller, so construction never
            ' completes with a missing table or record.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Reads and writes go through the held record's GetId and SetId, so the value follows
    ''' whichever record the last Find call or insert left in place.
    ''' </summary>
    Public Property lID() As Integer
        Get
            lID = _noteRecord.GetId()
        End Get
        Set(ByVal Value As Integer)
            _noteRecord.SetId(Value)
        End Set
    End Property

    ''' <summary>
    ''' Setting the text changes the held record only; nothing in this class sends it on to the file
    ''' until Update or an insert is called.
    ''' </summary>
    Public Property sNotes() As String
        Get
            sNotes = _noteRecord.GetText()
        End Get
        Set(ByVal Value As String)
            _noteRecord.SetText(Value)
        End Set
    End Property

    ''' <summary>
    ''' True only when the table's Length equals the position the held record reports. For example,
    ''' with a Length of 120, a position of 120 gives True and a position of 118 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        RecordLengthIsValid = _pvsq.Length = _noteRecord.GetPosition()
    End Function

    ''' <summary>
    ''' Returns the table's last error value unchanged. The other calls return only a Boolean, so
    ''' this is where a caller reads a code after any of them.
    ''' </summary>
    Public Function GetLastError() As Integer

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
    ''' The new instance builds and keeps its own table object, which Clone does not open, so the
    ''' clone needs its own Open before any file call. Its record field is then set from Copy() on
    ''' this record instead of the record its own table handed out.
    ''' </summary>
    Public Function Clone() As BatchNoteTable

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Dim curTab As BatchNoteTable

        ' Create a new instance
        curTab = New BatchNoteTable

        ' Duplicate record content
        curTab._noteRecord = _noteRecord.Copy()

        Return curTab

    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetLength computes.
    ''' </summary>
    Public Function CRC() As Integer
        CRC = _noteRecord.GetLength()
    End Function

    Public ReadOnly Property TableName() As String
        Get
            TableName = _pvsq.TableName
        End Get
    End Property

    ''' <summary>
    ''' Count, like TableName and Length, is read from the table on every access and never stored
    ''' here, so it reflects the table's state at the moment of the call.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = _pvsq.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Length = _pvsq.Length
        End Get
    End Property

    ''' <summary>
    ''' Passed straight to the table; unlike the Find methods, the held record is not re-fetched
    ''' afterwards.
    ''' </summary>
    Public Function ReIndex() As Boolean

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
    ''' Returns the table's OpenWithTransaction result, with all four arguments passed through
    ''' unchanged. Opening does not refresh the held record, so a Find call is still needed before
    ''' the fields show a row from the file.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean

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
    ''' Only the table is closed; the held record field is not reassigned here.
    ''' </summary>
    Public Function Close() As Boolean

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
    ''' Passes the value to the table's SetId and does nothing more; SearchByID below does the same,
    ''' so the two names are interchangeable. The held record is neither read nor changed until a
    ''' Find method runs.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lID As Integer)
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20050301 Renamed mthSearchByKey to mthSearchByKey0
        '*************************************************************************

        _pvsq.SetId(lID)

    End Sub

    Public Sub SearchByID(ByVal lID As Integer)

        _pvsq.SetId(lID)

    End Sub

    ''' <summary>
    ''' Calls the table's WriteCurrent with no argument and leaves the held record field alone.
    ''' </summary>
    Public Sub PopulateKey0()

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
    ''' Every Find method keeps this order: the table moves first, then the held record is
    ''' re-fetched from GetRecord whether the move returned True or False. After a False result, the
    ''' properties show whatever record the table then reports.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessOrEqual = _pvsq.FindLessOrEqual(LockType)
        ' Without this re-fetch, the properties would keep reading through the reference taken
        ' before the search.
        _noteRecord = _pvsq.GetRecord()
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessThan = _pvsq.FindLessThan(LockType)
        _noteRecord = _pvsq.GetRecord()
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLast = _pvsq.FindLast(LockType)
        _noteRecord = _pvsq.GetRecord()
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindPrevious = _pvsq.FindPrevious(LockType)
        _noteRecord = _pvsq.GetRecord()
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindExact = _pvsq.FindExact(LockType)
        _noteRecord = _pvsq.GetRecord()
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNext = _pvsq.FindNext(LockType)
        _noteRecord = _pvsq.GetRecord()
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindFirst = _pvsq.FindFirst(LockType)
        _noteRecord = _pvsq.GetRecord()
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNearest = _pvsq.FindNearest(LockType)
        _noteRecord = _pvsq.GetRecord()
    End Function

    ''' <summary>
    ''' Unlike Insert, this hands no record to the table, so the write uses the table's own current
    ''' record; the held record is not re-fetched afterwards.
    ''' </summary>
    Public Function Update() As Boolean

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
    ''' Passes this instance as the source, so inserting itself and inserting from another instance
    ''' share one code path.
    ''' </summary>
    Public Function Insert() As Boolean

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
    ''' Table must not be Nothing, since its record is read at once. The order is fixed: the table
    ''' receives Copy() of the source record, the insert runs, and then the held record is
    ''' re-fetched, so afterwards this wrapper reads what the table holds rather than the source's
    ''' record.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As BatchNoteTable) As Boolean

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 1.1 20080225 Renamed the AddFromSimilarTable Method to the 
        '              InsertFromSimilarTable method
        '*************************************************************************

        _pvsq.SetRecord(Table._noteRecord.Copy())
        InsertFromSimilarTable = _pvsq.Insert()
        ' The re-fetch runs even when Insert returns False.
        _noteRecord = _pvsq.GetRecord()

    End Function

    ''' <summary>
    ''' Passed to the table as it stands; the held record field is left unchanged.
    ''' </summary>
    Public Function Zap() As Boolean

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
