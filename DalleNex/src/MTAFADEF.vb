''' <summary>
''' Wraps a FixedAssetDefTable and keeps the record it hands out in DepreciationRecord, so each
''' property reads or writes one field of that record. Callers open the table, place a key value in
''' the table with a SearchBy or PopulateKey call, and then call one of the Find methods. Each Find
''' method keeps the table's Boolean result and re-fetches the record, so the properties show what
''' the table now holds. Insert and InsertFromSimilarTable hand the table a cloned record, insert it
''' and re-fetch, while the remaining operations pass straight through to the table.
''' </summary>
Public Class MTAFADEF 
    Implements IMTAFADEF
    ''' <summary>
    ''' The table object every method delegates to. It is assigned only in the constructor, so an
    ''' instance works against one table for its whole life, and TableName, Count, Length, ReIndex,
    ''' Close, Update and Zap return its answers unchanged.
    ''' </summary>
    Private m_DE As FixedAssetDefTable 
    ''' <summary>
    ''' Friend rather than Private because Clone and InsertFromSimilarTable reach into another
    ''' instance's record. It is reassigned from m_DE.GetRecord after the constructor, Open, each
    ''' Find and each insert, so a reference kept from before one of those calls may not be the
    ''' record the properties now use.
    ''' </summary>
    Friend DepreciationRecord As FixedAssetDefRecord
    Public Sub New()
        MyBase.New()
        ' The record is fetched right after the table is built, so the properties can be used
        ' before Open is called. If either step fails, the exception goes to the caller and no
        ' instance is created.
        Try
            m_DE = New FixedAssetDefTable 
            DepreciationRecord = m_DE.GetRecord() 
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' This and the other properties forward to the same-named field of DepreciationRecord with no
    ''' check or conversion here. The value they show therefore changes whenever Open, a Find or an
    ''' insert replaces the record.
    ''' </summary>
    Public Property lUniqueID() As Integer Implements IMTAFADEF.lUniqueID
        Get
            Return DepreciationRecord.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            DepreciationRecord.lUniqueID = Value
        End Set
    End Property
    Public Property sDescription() As String Implements IMTAFADEF.sDescription
        Get
            Return DepreciationRecord.sDescription
        End Get
        Set(ByVal Value As String)
            DepreciationRecord.sDescription = Value
        End Set
    End Property
    Public Property lDeprecMethod() As Integer Implements IMTAFADEF.lDeprecMethod
        Get
            Return DepreciationRecord.lDeprecMethod
        End Get
        Set(ByVal Value As Integer)
            DepreciationRecord.lDeprecMethod = Value
        End Set
    End Property
    Public Property lAssetLifetime() As Integer Implements IMTAFADEF.lAssetLifetime
        Get
            Return DepreciationRecord.lAssetLifetime
        End Get
        Set(ByVal Value As Integer)
            DepreciationRecord.lAssetLifetime = Value
        End Set
    End Property
    Public Property sngDeprecRate() As Single Implements IMTAFADEF.sngDeprecRate
        Get
            Return DepreciationRecord.sngDeprecRate
        End Get
        Set(ByVal Value As Single)
            DepreciationRecord.sngDeprecRate = Value
        End Set
    End Property
    Public Property lNLProvisionAcct() As Integer Implements IMTAFADEF.lNLProvisionAcct
        Get
            Return DepreciationRecord.lNLProvisionAcct
        End Get
        Set(ByVal Value As Integer)
            DepreciationRecord.lNLProvisionAcct = Value
        End Set
    End Property
    Public Property lNLExpenseAcct() As Integer Implements IMTAFADEF.lNLExpenseAcct
        Get
            Return DepreciationRecord.lNLExpenseAcct
        End Get
        Set(ByVal Value As Integer)
            DepreciationRecord.lNLExpenseAcct = Value
        End Set
    End Property
    Public Property lPostingIntervalID() As Integer Implements IMTAFADEF.lPostingIntervalID
        Get
            Return DepreciationRecord.lPostingIntervalID
        End Get
        Set(ByVal Value As Integer)
            DepreciationRecord.lPostingIntervalID = Value
        End Set
    End Property
    Public Property sNLProvisionDept() As String Implements IMTAFADEF.sNLProvisionDept
        Get
            Return DepreciationRecord.sNLProvisionDept
        End Get
        Set(ByVal Value As String)
            DepreciationRecord.sNLProvisionDept = Value
        End Set
    End Property
    Public Property sNLExpenseDept() As String Implements IMTAFADEF.sNLExpenseDept
        Get
            Return DepreciationRecord.sNLExpenseDept
        End Get
        Set(ByVal Value As String)
            DepreciationRecord.sNLExpenseDept = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTAFADEF.RecordLengthIsValid
        ' True only when the table's Length equals what GetPosition reports for the current
        ' record. For example, a Length of 120 against a position of 120 gives True, while 120
        ' against 116 gives False.
        Return (m_DE.Length = DepreciationRecord.GetPosition())
    End Function
    Public Function GetLastError() As Integer Implements IMTAFADEF.GetLastError
        Return m_DE.GetLastError()
    End Function
    Public Function Clone() As IMTAFADEF Implements IMTAFADEF.Clone
        ' The new instance builds its own table and record in its constructor, and only this
        ' record's buffer contents are copied into it. Open is never called on the clone here, so
        ' it carries field values but its table has not been opened.
        Dim loClone As New MTAFADEF() 
        loClone.DepreciationRecord._recordBuffer2.CopyFrom(DepreciationRecord._recordBuffer2)
        Return loClone
    End Function
    ''' <summary>
    ''' Returns the record's buffer checksum, which AssetDefRecordSize computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAFADEF.CRC
        Return (DepreciationRecord.AssetDefRecordSize()) 
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAFADEF.TableName
        Get
            Return m_DE.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAFADEF.Count
        Get
            Return m_DE.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAFADEF.Length
        Get
            Return m_DE.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAFADEF.ReIndex
        Return m_DE.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAFADEF.Open
        ' The result comes from the table, and the record is fetched again so the properties point
        ' at whatever record the table holds once it is open.
        Open = m_DE.Open(DataPath, FileName, OpenMode, TrxID)
        DepreciationRecord = m_DE.GetRecord()
    End Function
    Public Function Close() As Boolean Implements IMTAFADEF.Close
        Return m_DE.Close()
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByUniqueID make the identical call, so either one sets the key-0
    ''' value. The Find methods take no key argument and work from whatever the table holds.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUniqueID As Integer) Implements IMTAFADEF.SearchByKey0
        m_DE.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub SearchByUniqueID(ByVal lUniqueID As Integer) Implements IMTAFADEF.SearchByUniqueID
        m_DE.WriteUniqueId(lUniqueID)
    End Sub
    Public Sub PopulateKey0() Implements IMTAFADEF.PopulateKey0
        m_DE.WriteRecordUniqueId()
    End Sub
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindLessOrEqual
        ' The Boolean comes from the table, and the record is re-fetched whether it is True or
        ' False. After a failed search, the properties therefore show whatever record the table
        ' then returns. All eight Find methods follow this pattern.
        FindLessOrEqual = m_DE.FindLessOrEqual(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindLessThan
        FindLessThan = m_DE.FindLessThan(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindLast
        FindLast = m_DE.FindLast(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindPrevious
        FindPrevious = m_DE.FindPrevious(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindExact
        FindExact = m_DE.FindExact(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindNext
        FindNext = m_DE.FindNext(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindFirst
        FindFirst = m_DE.FindFirst(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAFADEF.FindNearest
        FindNearest = m_DE.FindNearest(LockType)
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function Update() As Boolean Implements IMTAFADEF.Update
        ' No record is passed: the property setters change the object last returned by
        ' m_DE.GetRecord, and the record is not re-fetched afterwards.
        Return m_DE.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAFADEF.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As MTAFADEF) As Boolean Implements IMTAFADEF.InsertFromSimilarTable
        ' The source's record is passed through Clone before SetRecord, then inserted, and then
        ' this instance's record is re-fetched. When Table is Me, as Insert uses it,
        ' DepreciationRecord is replaced by the table's record after the insert.
        m_DE.SetRecord(Table.DepreciationRecord.Clone())
        InsertFromSimilarTable = m_DE.Insert()
        DepreciationRecord = m_DE.GetRecord() 
    End Function
    Public Function Zap() As Boolean Implements IMTAFADEF.Zap
        Return m_DE.Zap()
    End Function
End Class
