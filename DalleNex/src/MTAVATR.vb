' Wraps a VatRateTable keyed by the Short iNum, with each property reading or writing the matching
' field of Record. Callers open the table through OpenWithTransaction, set the number with
' SearchByKey0 or SearchByNum, run a Find, and read the result from the properties. This works
' because each Find and each insert reassigns Record from MyTable.CurrentRecord. Insert hands a
' clone of Record to the table, while Update, ReIndex, Close and Zap forward to MyTable and leave
' Record as it was.
Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Public Class MTAVATR
    Implements IMTAVATR
    ''' <summary>
    ''' Assigned only in the constructor, so every wrapper, a clone included, has its own table
    ''' object.
    ''' </summary>
    Private MyTable As VatRateTable
    Friend Record As VatRateRecord
    Public Sub New()
        MyBase.New()
        ' Exceptions from creating the table, or from the CType cast when CurrentRecord is not a
        ' VatRateRecord, propagate to the caller.
        Try
            MyTable = New VatRateTable
            Record = CType(MyTable.CurrentRecord(), VatRateRecord)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' This is the field that key 0 searches on, but the Search methods take the number as an
    ''' argument rather than reading it from here.
    ''' </summary>
    Public Property iNum() As Short Implements IMTAVATR.iNum
        Get
            Return Record.iNum
        End Get
        Set(ByVal value As Short)
            Record.iNum = value
        End Set
    End Property
    Public Property sBASDACode() As String Implements IMTAVATR.sBASDACode
        Get
            Return Record.sBASDACode
        End Get
        Set(ByVal value As String)
            Record.sBASDACode = value
        End Set
    End Property
    Public Property sngRate() As Single Implements IMTAVATR.sngRate
        Get
            Return Record.sngRate
        End Get
        Set(ByVal value As Single)
            Record.sngRate = value
        End Set
    End Property
    Public Property lNLAcct() As Integer Implements IMTAVATR.lNLAcct
        Get
            Return Record.lNLAcct
        End Get
        Set(ByVal value As Integer)
            Record.lNLAcct = value
        End Set
    End Property
    Public Property sNLDept() As String Implements IMTAVATR.sNLDept
        Get
            Return Record.sNLDept
        End Get
        Set(ByVal value As String)
            Record.sNLDept = value
        End Set
    End Property
    Public Property sDesc() As String Implements IMTAVATR.sDesc
        Get
            Return Record.sDesc
        End Get
        Set(ByVal value As String)
            Record.sDesc = value
        End Set
    End Property
    Public Property sIrlResale() As String Implements IMTAVATR.sIrlResale
        Get
            Return Record.sIrlResale
        End Get
        Set(ByVal value As String)
            Record.sIrlResale = value
        End Set
    End Property
    Public Property sInUse() As String Implements IMTAVATR.sInUse
        Get
            Return Record.sInUse
        End Get
        Set(ByVal value As String)
            Record.sInUse = value
        End Set
    End Property
    ''' <summary>
    ''' Compares MyTable.Length with Record.GetPosition(); they must be equal, so a table Length of
    ''' 40 with a record position of 42 returns False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAVATR.RecordLengthIsValid
        Return (MyTable.Length = Record.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IMTAVATR.GetLastError
        Return MyTable.GetLastError()
    End Function
    ''' <summary>
    ''' A new MTAVATR is built with its own table and record, and then this record's _recordBuffer2
    ''' contents are copied into it. Open is not called on the clone's table here.
    ''' </summary>
    Public Function Clone() As IMTAVATR Implements IMTAVATR.Clone
        Dim MyClone As New MTAVATR
        MyClone.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Return MyClone
    End Function
    Public Function CRC() As Integer Implements IMTAVATR.CRC
        ' Returns the record's buffer checksum, which GetRecordSize computes.
        Return Record.GetRecordSize()
    End Function

    Public ReadOnly Property TableName() As String Implements IMTAVATR.TableName
        Get
            Return MyTable.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAVATR.Count
        Get
            Return MyTable.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAVATR.Length
        Get
            Return MyTable.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAVATR.ReIndex
        Return MyTable.ReIndex()
    End Function
    ''' <summary>
    ''' Goes through OpenWithTransaction with all four arguments; with the defaults, FileName is an
    ''' empty string and TrxID is TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAVATR.Open
        Return MyTable.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAVATR.Close
        Return MyTable.Close()
    End Function
    ''' <summary>
    ''' Sets the number key on MyTable for the next Find, which itself takes only a lock type;
    ''' SearchByNum is an identical second entry point.
    ''' </summary>
    Public Sub SearchByKey0(ByVal iNum As Short) Implements IMTAVATR.SearchByKey0
        MyTable.WriteKeyNumber(iNum)
    End Sub
    Public Sub SearchByNum(ByVal iNum As Short) Implements IMTAVATR.SearchByNum
        MyTable.WriteKeyNumber(iNum)
    End Sub
    ''' <summary>
    ''' No argument, so the key is built from what MyTable already holds, not from a caller value.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAVATR.PopulateKey0
        MyTable.WriteCurrentNumber()
    End Sub
    ''' <summary>
    ''' The Find result is returned, but Record is reassigned from CurrentRecord on both success and
    ''' failure; the other Find methods repeat this pattern.
    ''' </summary>
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindLessOrEqual
        FindLessOrEqual = MyTable.FindLessOrEqual(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindLessThan
        FindLessThan = MyTable.FindLessThan(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindLast
        FindLast = MyTable.FindLast(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindPrevious
        FindPrevious = MyTable.FindPrevious(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindExact
        FindExact = MyTable.FindExact(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindNext
        FindNext = MyTable.FindNext(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindFirst
        FindFirst = MyTable.FindFirst(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAVATR.FindNearest
        FindNearest = MyTable.FindNearest(LockType)
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    ''' <summary>
    ''' Nothing from Record is passed; the table updates from its own state.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAVATR.Update
        Return MyTable.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAVATR.Insert
        Return InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' SetCurrentRecord receives a clone of Table.Record, Insert then runs, and Record is
    ''' reassigned from CurrentRecord whatever Insert returned. Insert calls this with Me, so both
    ''' entry points share one path.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAVATR) As Boolean Implements IMTAVATR.InsertFromSimilarTable
        MyTable.SetCurrentRecord(Table.Record.Clone())
        InsertFromSimilarTable = MyTable.Insert()
        Record = CType(MyTable.CurrentRecord(), VatRateRecord)
    End Function
    ''' <summary>
    ''' Record is not reassigned after Zap, so the properties still show the last record read.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAVATR.Zap
        Return MyTable.Zap()
    End Function
End Class
