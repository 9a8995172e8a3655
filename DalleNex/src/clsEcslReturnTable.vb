''' <summary>
''' Presents an ECSL return record on top of a general LedgerTable2 and LedgerRecord2, mapping each
''' named property onto one of the record's generic getter and setter pairs, such as sPeriodRef onto
''' Code and dDatePrepared onto Level. It follows the same call order as the other table wrappers:
''' open, write a key with a SearchBy or PopulateKey call, then Find, after which EcslRecord is
''' re-fetched. Unlike the other wrappers, it implements no interface, opens through OpenTable, and
''' copies records with Copy instead of copying a record buffer.
''' </summary>
Public Class EcslReturnTable
    ''' <summary>
    ''' The ledger table every method delegates to. It is assigned only in the constructor.
    ''' </summary>
    Private m_DE As LedgerTable2
    ''' <summary>
    ''' Friend so Clone and InsertFromSimilarTable can set or read another instance's record. It is
    ''' replaced after Open, each Find and each insert.
    ''' </summary>
    Friend EcslRecord As LedgerRecord2
    Public Sub New()
        MyBase.New()
        Try
            m_DE = New LedgerTable2
            EcslRecord = m_DE.GetRecord()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The record has no field with this name. Each property here reuses one generic slot, and the
    ''' trailing comments are the only record of which slot holds which value. Two properties
    ''' pointed at the same slot would overwrite each other, so a new mapping must use a free slot.
    ''' </summary>
    Public Property lRecordId() As Integer
        Get
            Return EcslRecord.GetId() ' lRecordId 
        End Get
        Set(ByVal Value As Integer)
            EcslRecord.SetId(Value)
        End Set
    End Property
    Public Property sPeriodRef() As String
        Get
            Return EcslRecord.GetCode() ' sPeriodRef 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetCode(Value)
        End Set
    End Property
    ''' <summary>
    ''' A date stored in the Level slot as an Integer, passed through unchanged.
    ''' </summary>
    Public Property dDatePrepared() As Integer
        Get
            Return EcslRecord.GetLevel() ' dDatePrepared 
        End Get
        Set(ByVal Value As Integer)
            EcslRecord.SetLevel(Value)
        End Set
    End Property
    Public Property sECSLCancelled() As String
        Get
            Return EcslRecord.GetKind() ' sECSLCancelled 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetKind(Value)
        End Set
    End Property
    Public Property sCancelledBy() As String
        Get
            Return EcslRecord.GetGroup() ' sCancelledBy 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetGroup(Value)
        End Set
    End Property
    Public Property dDateCancelled() As Integer
        Get
            Return EcslRecord.GetSequence() ' dDateCancelled 
        End Get
        Set(ByVal Value As Integer)
            EcslRecord.SetSequence(Value)
        End Set
    End Property
    ''' <summary>
    ''' As the Default property, table(x) reads or writes the amount at index x, which is passed
    ''' unchanged to GetAmount and SetAmount. No range check is made on x here.
    ''' </summary>
    Default Public Property cECSLValuesSubmitted(ByVal x As Integer) As Decimal
        Get
            Return EcslRecord.GetAmount(x) ' cECSLValuesSubmitted 
        End Get
        Set(ByVal Value As Decimal)
            EcslRecord.SetAmount(x, Value)
        End Set
    End Property
    Public Property sNotes() As String
        Get
            Return EcslRecord.GetDescription() ' sNotes 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetDescription(Value)
        End Set
    End Property
    Public Property dStartDate() As Integer
        Get
            Return EcslRecord.GetParentId() ' dStartDate 
        End Get
        Set(ByVal Value As Integer)
            EcslRecord.SetParentId(Value)
        End Set
    End Property
    Public Property dEndDate() As Integer
        Get
            Return EcslRecord.GetChildId() ' dEndDate 
        End Get
        Set(ByVal Value As Integer)
            EcslRecord.SetChildId(Value)
        End Set
    End Property
    Public Property sPreparedBy() As String
        Get
            Return EcslRecord.GetPrefix() ' sPreparedBy 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetPrefix(Value)
        End Set
    End Property
    Public Property sFileMethod() As String
        Get
            Return EcslRecord.GetStatus() ' sFileMethod 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetStatus(Value)
        End Set
    End Property
    Public Property dDateFiled() As Integer
        Get
            Return EcslRecord.GetCount() ' dDateFiled 
        End Get
        Set(ByVal Value As Integer)
            EcslRecord.SetCount(Value)
        End Set
    End Property
    Public Property sFiledBy() As String
        Get
            Return EcslRecord.GetSuffix() ' sFiledBy 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetSuffix(Value)
        End Set
    End Property
    Public Property sLegacy() As String
        Get
            Return EcslRecord.GetFlag() ' sLegacy 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetFlag(Value)
        End Set
    End Property
    Public Property sLegacyHasBeenCalculated() As String
        Get
            Return EcslRecord.GetMode() ' sLegacyHasBeenCalculated 
        End Get
        Set(ByVal Value As String)
            EcslRecord.SetMode(Value)
        End Set
    End Property
    ''' <summary>
    ''' True only when the table's Length matches what GetPosition gives for the current record.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return (m_DE.Length = EcslRecord.GetPosition())
    End Function
    Public Function GetLastError() As Integer
        Return m_DE.GetLastError()
    End Function
    Public Function Clone() As EcslReturnTable
        ' The clone's constructor builds its own table and record, and that record is then
        ' replaced by a Copy of this one. The clone's table is never opened here.
        Dim loClone As New EcslReturnTable()
        loClone.EcslRecord = EcslRecord.Copy()
        Return loClone
    End Function
    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordSize computes.
    ''' </summary>
    Public Function CRC() As Integer
        Return (EcslRecord.RecordSize())
    End Function
    Public ReadOnly Property TableName() As String
        Get
            Return m_DE.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return m_DE.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer
        Get
            Return m_DE.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean
        Return m_DE.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
        ' Opens through OpenTable rather than Open, then re-fetches EcslRecord so the properties
        ' use the record the table holds after opening.
        Open = m_DE.OpenTable(DataPath, FileName, OpenMode, TrxID)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function Close() As Boolean
        Return m_DE.Close()
    End Function
    ''' <summary>
    ''' Both forms of each key make the same Put call. PopulateKey0 and its siblings use the Write
    ''' calls, which take no argument.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lRecordId As Integer)
        m_DE.PutId(lRecordId)
    End Sub
    Public Sub SearchByRecordId(ByVal lRecordId As Integer)
        m_DE.PutId(lRecordId)
    End Sub
    Public Sub PopulateKey0()
        m_DE.WriteId()
    End Sub
    Public Sub SearchByKey1(ByVal sPeriodRef As String)
        m_DE.PutCode(sPeriodRef)
    End Sub
    Public Sub SearchByPeriodRef(ByVal sPeriodRef As String)
        m_DE.PutCode(sPeriodRef)
    End Sub
    Public Sub PopulateKey1()
        m_DE.WriteCode()
    End Sub
    ''' <summary>
    ''' The two-part key takes the period reference first and then the cancelled flag, and its twin
    ''' uses the same order.
    ''' </summary>
    Public Sub SearchByKey2(ByVal sPeriodRef As String, ByVal sECSLCancelled As String)
        m_DE.PutCodeAndKind(sPeriodRef, sECSLCancelled)
    End Sub
    Public Sub SearchByPeriodRefECSLCancelled(ByVal sPeriodRef As String, ByVal sECSLCancelled As String)
        m_DE.PutCodeAndKind(sPeriodRef, sECSLCancelled)
    End Sub
    Public Sub PopulateKey2()
        m_DE.WriteCodeAndKind()
    End Sub
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        ' The table's Boolean is returned, and EcslRecord is re-fetched even when the search
        ' fails. The other seven Find methods follow the same pattern.
        FindLessOrEqual = m_DE.FindLessOrEqual(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLessThan = m_DE.FindLessThan(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindLast = m_DE.FindLast(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindPrevious = m_DE.FindPrevious(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindExact = m_DE.FindExact(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNext = m_DE.FindNext(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindFirst = m_DE.FindFirst(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        FindNearest = m_DE.FindNearest(LockType)
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function Update() As Boolean
        Return m_DE.Update()
    End Function
    Public Function Insert() As Boolean
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As EcslReturnTable) As Boolean
        ' The source record is passed through Copy before SetRecord, then inserted, and then this
        ' instance's record is re-fetched. With Me as the source, as Insert passes, EcslRecord
        ' ends up as the table's record.
        m_DE.SetRecord(Table.EcslRecord.Copy())
        InsertFromSimilarTable = m_DE.Insert()
        EcslRecord = m_DE.GetRecord()
    End Function
    Public Function Zap() As Boolean
        Return m_DE.Zap()
    End Function
End Class
