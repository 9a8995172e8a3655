' Gives callers one IMTARBL object for a file of BlRecord rows kept by a BlTable. The properties
' read and write the held record's members, and opening, searching and writing are passed to the
' table. One search is offered: an id and line pair set through SetIdLine and written by
' WriteCurrent. The search methods only pass values to the table, and a following Find call
' re-fetches the held record with CType. Insert hands a Clone of the held record to the table
' before inserting, while Update passes nothing and relies on the table's current record.
Imports System.Runtime.InteropServices
Imports System.IO
Imports DalleNex.PervasiveSQL


''' <summary>
''' Factory Class to manipulate Btrieve File (custom version)
''' </summary>
''' <remarks>You should define all methods in this class. This class will
''' inherit from IMTARBL. From now on, you will benefict of polymorhism/
''' overriding with this class.
''' </remarks>
Public Class [MTARBL]
    Implements [IMTARBL]

    ''' <summary>
    ''' Built in the constructor and never replaced, so every forwarded call reaches the same table.
    ''' </summary>
    Private _pvsq As BlTable
    ''' <summary>
    ''' Friend, so other code in the assembly can reach it. It is replaced after every Find call and
    ''' after an insert, so an older reference may no longer be the one the properties read.
    ''' </summary>
    Friend _batchLineRecord As BlRecord

    ''' <summary>
    ''' Creates the table and takes its first record at once, so fields can be set before Open. If
    ''' either step or the CType conversion fails, the exception is raised again and no instance is
    ''' produced.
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
            _pvsq = New BlTable
            _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' A plain member of the held record, with no checks here. The id and line given to
    ''' SearchByIDLine go to the table and do not pass through this property or lLine.
    ''' </summary>
    Public Property lID() As Integer Implements IMTARBL.lID
        Get
            lID = _batchLineRecord.lID
        End Get
        Set(ByVal value As Integer)
            _batchLineRecord.lID = value
        End Set
    End Property

    Public Property lLine() As Integer Implements IMTARBL.lLine
        Get
            lLine = _batchLineRecord.lLine
        End Get
        Set(ByVal value As Integer)
            _batchLineRecord.lLine = value
        End Set
    End Property

    ''' <summary>
    ''' Passed through as an Integer with no lookup or validation in this class.
    ''' </summary>
    Public Property lNLAcct() As Integer Implements IMTARBL.lNLAcct
        Get
            lNLAcct = _batchLineRecord.lNLAcct
        End Get
        Set(ByVal value As Integer)
            _batchLineRecord.lNLAcct = value
        End Set
    End Property

    Public Property sNLDept() As String Implements IMTARBL.sNLDept
        Get
            sNLDept = _batchLineRecord.sNLDept
        End Get
        Set(ByVal value As String)
            _batchLineRecord.sNLDept = value
        End Set
    End Property

    Public Property sType() As String Implements IMTARBL.sType
        Get
            sType = _batchLineRecord.sType
        End Get
        Set(ByVal value As String)
            _batchLineRecord.sType = value
        End Set
    End Property

    Public Property sDesc() As String Implements IMTARBL.sDesc
        Get
            sDesc = _batchLineRecord.sDesc
        End Get
        Set(ByVal value As String)
            _batchLineRecord.sDesc = value
        End Set
    End Property

    ''' <summary>
    ''' cAmt and cRBal are stored as given; nothing here computes one from the other.
    ''' </summary>
    Public Property cAmt() As Decimal Implements IMTARBL.cAmt
        Get
            cAmt = _batchLineRecord.cAmt
        End Get
        Set(ByVal value As Decimal)
            _batchLineRecord.cAmt = value
        End Set
    End Property

    Public Property cRBal() As Decimal Implements IMTARBL.cRBal
        Get
            cRBal = _batchLineRecord.cRBal
        End Get
        Set(ByVal value As Decimal)
            _batchLineRecord.cRBal = value
        End Set
    End Property

    ''' <summary>
    ''' Still backed by a record member, so writing it changes the record like any other property.
    ''' </summary>
    Public Property sUnused() As String Implements IMTARBL.sUnused
        Get
            sUnused = _batchLineRecord.sUnused
        End Get
        Set(ByVal value As String)
            _batchLineRecord.sUnused = value
        End Set
    End Property

    ''' <summary>
    ''' True only when the table's Length equals the held record's GetPosition value. A Length of 90
    ''' against a position of 90 gives True, and against 88 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTARBL.RecordLengthIsValid

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        RecordLengthIsValid = _pvsq.Length = _batchLineRecord.GetPosition()
    End Function

    ''' <summary>
    ''' Returns the table's last error value unchanged.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTARBL.GetLastError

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
    ''' The new instance owns a fresh table object that is not opened here, so it needs its own Open
    ''' before file work. It keeps the record its table handed out, and only that record's buffer is
    ''' filled from this one with CopyFrom. The IMTARBL return type must be converted to MTARBL
    ''' before it can be passed to InsertFromSimilarTable.
    ''' </summary>
    Public Function Clone() As IMTARBL Implements IMTARBL.Clone

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        '*************************************************************************

        Dim curTab As MTARBL

        ' Create a new instance
        curTab = New MTARBL

        ' Duplicate record content
        curTab._batchLineRecord._recordBuffer2.CopyFrom(_batchLineRecord._recordBuffer2)

        Return curTab

    End Function

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTARBL.CRC
        CRC = _batchLineRecord.GetLength()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTARBL.TableName
        Get
            TableName = _pvsq.TableName
        End Get
    End Property

    ''' <summary>
    ''' Count and Length are fetched from the table on each access rather than cached.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IMTARBL.Count
        Get
            Count = _pvsq.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer Implements IMTARBL.Length
        Get
            Length = _pvsq.Length
        End Get
    End Property

    ''' <summary>
    ''' Forwarded to the table without re-fetching the held record.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTARBL.ReIndex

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
    ''' Returns OpenWithTransaction's result, with all four arguments unchanged; the held record is
    ''' not refreshed by opening.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTARBL.Open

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
    ''' Only the table is closed; the record field stays as it is.
    ''' </summary>
    Public Function Close() As Boolean Implements IMTARBL.Close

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
    ''' Sends the id and then the line to SetIdLine, both as Integer; SearchByIDLine below is
    ''' identical. Neither reads a record, so the held record changes only when a Find method
    ''' follows.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lID As Integer, ByVal lLine As Integer) Implements IMTARBL.SearchByKey0
        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 2.0 20050301 Renamed mthSearchByKey to mthSearchByKey0
        ' 3.0 20081127 Renamed SearchByKey0 to SearchByIDLine
        '*************************************************************************

        _pvsq.SetIdLine(lID, lLine)

    End Sub

    Public Sub SearchByIDLine(ByVal lID As Integer, ByVal lLine As Integer) Implements IMTARBL.SearchByIDLine

        _pvsq.SetIdLine(lID, lLine)

    End Sub

    ''' <summary>
    ''' Calls WriteCurrent with no argument and leaves the held record field unchanged.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTARBL.PopulateKey0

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
    ''' Each Find method moves the table first, then re-fetches and converts the held record whether
    ''' the move returned True or False, so after a False result the properties show whatever record
    ''' the table then reports.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindLessOrEqual
        FindLessOrEqual = _pvsq.FindLessOrEqual(LockType)
        ' Without this re-fetch, the properties would keep reading through the reference held
        ' before the move; the CType fails with InvalidCastException on any other record type.
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindLessThan
        FindLessThan = _pvsq.FindLessThan(LockType)
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindLast
        FindLast = _pvsq.FindLast(LockType)
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindPrevious
        FindPrevious = _pvsq.FindPrevious(LockType)
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindExact
        FindExact = _pvsq.FindExact(LockType)
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindNext
        FindNext = _pvsq.FindNext(LockType)
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindFirst
        FindFirst = _pvsq.FindFirst(LockType)
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTARBL.FindNearest
        FindNearest = _pvsq.FindNearest(LockType)
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)
    End Function

    ''' <summary>
    ''' Passes no record, unlike Insert, so the write uses the table's own current record; the held
    ''' record is not re-fetched.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTARBL.Update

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
    ''' Passes Me as the source, so one code path serves both self-insert and insert from another
    ''' instance.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTARBL.Insert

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
    ''' receives Clone() of the source record, Insert runs, and the held record is re-fetched, so
    ''' this wrapper then reads the table's record.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTARBL) As Boolean Implements IMTARBL.InsertFromSimilarTable

        '*************************************************************************
        ' Version History:
        '
        ' Ver Date     Notes
        ' --- -------- ----------------------------------------------------------
        ' 1.0 20050301 Initial
        ' 1.1 20080225 Renamed the AddFromSimilarTable Method to the 
        '              InsertFromSimilarTable method
        '*************************************************************************

        _pvsq.SetRecord(Table._batchLineRecord.Clone())
        InsertFromSimilarTable = _pvsq.Insert()
        ' Runs even when Insert returned False.
        _batchLineRecord = CType(_pvsq.GetRecord(), BlRecord)

    End Function

    ''' <summary>
    ''' Forwarded as it stands; the held record field is not changed.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTARBL.Zap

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
