' Wraps a VersionTable keyed by the string sKey, exposing a version code, major and minor numbers,
' a product text and a spare text as properties over Record. Callers open the table, set the key
' with SearchByKey0 or SearchByKey, call a Find and read the properties. Record is reassigned from
' CurrentRecord after each Find and insert. The read-only sGUID reads the same stored field as
' sUnused.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAVER
    Implements IMTAVER
    Private MyTable As VersionTable
    ''' <summary>
    ''' Friend so InsertFromSimilarTable and Clone can reach another instance's record; it is
    ''' reassigned after each Find and insert.
    ''' </summary>
    Friend Record As VersionRecord
    Public Sub New()
        MyBase.New()
        ' If the table cannot be built, or CurrentRecord is not a VersionRecord, the exception
        ' leaves the constructor.
        Try
            MyTable = New VersionTable
            Record = CType(MyTable.CurrentRecord(), VersionRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sKey() As String Implements IMTAVER.sKey
        Get
            Return Record.sKey
        End Get
        Set(ByVal value As String)
            Record.sKey = value
        End Set
    End Property
    ''' <summary>
    ''' The property is named Version, but the field behind it is VersionCode.
    ''' </summary>
    Public Property Version() As String Implements IMTAVER.Version
        Get
            Return Record.VersionCode
        End Get
        Set(ByVal value As String)
            Record.VersionCode = value
        End Set
    End Property
    Public Property iMajorVer() As Short Implements IMTAVER.iMajorVer
        Get
            Return Record.iMajorVer
        End Get
        Set(ByVal value As Short)
            Record.iMajorVer = value
        End Set
    End Property
    Public Property iMinorVer() As Short Implements IMTAVER.iMinorVer
        Get
            Return Record.iMinorVer
        End Get
        Set(ByVal value As Short)
            Record.iMinorVer = value
        End Set
    End Property
    Public Property sProd() As String Implements IMTAVER.sProd
        Get
            Return Record.sProd
        End Get
        Set(ByVal value As String)
            Record.sProd = value
        End Set
    End Property
    ''' <summary>
    ''' Writing here also changes what sGUID returns, since both read Record.sUnused.
    ''' </summary>
    Public Property sUnused() As String Implements IMTAVER.sUnused
        Get
            Return Record.sUnused
        End Get
        Set(ByVal value As String)
            Record.sUnused = value
        End Set
    End Property
    ''' <summary>
    ''' The system identifier that DBLibrary compares with the company record's sGUID. The version
    ''' record has no field of its own for it, so it is the text held in the record's unused area.
    ''' </summary>
    Public ReadOnly Property sGUID() As String
        Get
            Return Record.sUnused
        End Get
    End Property
    ''' <summary>
    ''' True only if MyTable.Length equals Record.GetPosition(); a Length of 50 with a position of
    ''' 48 returns False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAVER.RecordLengthIsValid
        Return (MyTable.Length = Record.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IMTAVER.GetLastError
        Return MyTable.GetLastError()
    End Function
    ''' <summary>
    ''' The clone gets a new table and record from its constructor, then this record's
    ''' _recordBuffer2 is copied into its record. No Open happens on the clone here.
    ''' </summary>
    Public Function Clone() As IMTAVER Implements IMTAVER.Clone
        Dim MyClone As New MTAVER
        MyClone.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Return MyClone
    End Function
    Public Function CRC() As Integer Implements IMTAVER.CRC
        ' Returns the record's buffer checksum, which GetRecordSize computes.
        Return Record.GetRecordSize()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAVER.TableName
        Get
            Return MyTable.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAVER.Count
        Get
            Return MyTable.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAVER.Length
        Get
            Return MyTable.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVER.ReIndex
        Return MyTable.ReIndex()
    End Function
    ''' <summary>
    ''' Passed through to OpenWithTransaction; the defaults give an empty FileName and no
    ''' transaction.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAVER.Open
        Return MyTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVER.Close
        Return MyTable.Close()
    End Function
    ''' <summary>
    ''' The only key is the string sKey, and SearchByKey makes the same call. The Find methods take
    ''' no key, so they act on what this sets.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sKey As String) Implements IMTAVER.SearchByKey0
        MyTable.WriteKey(sKey)
    End Sub
    Public Sub SearchByKey(ByVal sKey As String) Implements IMTAVER.SearchByKey
        MyTable.WriteKey(sKey)
    End Sub
    ''' <summary>
    ''' Takes no value; the key comes from what MyTable already holds.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAVER.PopulateKey0
        MyTable.WriteKeyFromRecord()
    End Sub
    ''' <summary>
    ''' Record is re-read whether the find returns True or False; each Find method below does the
    ''' same.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindLessOrEqual
        FindLessOrEqual = MyTable.FindLessOrEqual(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindLessThan
        FindLessThan = MyTable.FindLessThan(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindLast
        FindLast = MyTable.FindLast(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindPrevious
        FindPrevious = MyTable.FindPrevious(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindExact
        FindExact = MyTable.FindExact(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindNext
        FindNext = MyTable.FindNext(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindFirst
        FindFirst = MyTable.FindFirst(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVER.FindNearest
        FindNearest = MyTable.FindNearest(LockType)
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    ''' <summary>
    ''' Record is not handed to the table; it updates from what it holds.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAVER.Update
        Return MyTable.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVER.Insert
        Return InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' SetRecord, not SetCurrentRecord, receives the clone here. Record is still read back through
    ''' CurrentRecord after Insert, whatever its result.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAVER) As Boolean Implements IMTAVER.InsertFromSimilarTable
        MyTable.SetRecord(Table.Record.Clone())
        InsertFromSimilarTable = MyTable.Insert()
        Record = CType(MyTable.CurrentRecord(), VersionRecord)
    End Function
    ''' <summary>
    ''' Record is not re-read after Zap.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAVER.Zap
        Return MyTable.Zap()
    End Function
End Class
