Public Class IAllocationLine2

    Implements IAllocationLine
#Region "Constructors & Destructors"

    ''' -----------------------------------------------------------------------------
    ''' Create a new instance of the record
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        Try
            ' The table object must exist before the record is fetched on the next line. Every
            ' property reads and writes through mMyData, so they can be used before the first
            ' find.
            mMyDAO = New PaymentTransactionFile
            mMyData = mMyDAO.GetRecord

        Catch E As Exception

            ' Any failure is passed on to the caller, so construction either completes both
            ' assignments or yields no instance at all.
            Throw E

        End Try
    End Sub

#End Region

#Region "Public Properties"

    Public Property sCode() As String Implements IAllocationLine.sCode
        Get
            Return mMyData.sCode
        End Get
        Set(ByVal Value As String)
            ' Setting a field makes no file call. The value reaches the file only through a later
            ' Update or Insert.
            mMyData.sCode = Value
        End Set
    End Property

    Public Property sNLDept() As String Implements IAllocationLine.sNLDept
        Get
            Return mMyData.sNLDept
        End Get
        Set(ByVal Value As String)
            mMyData.sNLDept = Value
        End Set
    End Property

    ''' <summary>
    ''' Dates are stored as Integer and passed through unchanged; no conversion happens in this
    ''' wrapper.
    ''' </summary>
    Public Property dDate() As Integer Implements IAllocationLine.dDate
        Get
            Return mMyData.dDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dDate = Value
        End Set
    End Property

    Public Property lNLAcct() As Integer Implements IAllocationLine.lNLAcct
        Get
            Return mMyData.lNLAcct
        End Get
        Set(ByVal Value As Integer)
            mMyData.lNLAcct = Value
        End Set
    End Property

    Public Property lBatch() As Integer Implements IAllocationLine.lBatch
        Get
            Return mMyData.lBatch
        End Get
        Set(ByVal Value As Integer)
            mMyData.lBatch = Value
        End Set
    End Property

    ''' <summary>
    ''' iLine is a Short, so it holds at most 32767.
    ''' </summary>
    Public Property iLine() As Short Implements IAllocationLine.iLine
        Get
            Return mMyData.iLine
        End Get
        Set(ByVal Value As Short)
            mMyData.iLine = Value
        End Set
    End Property

    Public Property sType() As String Implements IAllocationLine.sType
        Get
            Return mMyData.sType
        End Get
        Set(ByVal Value As String)
            mMyData.sType = Value
        End Set
    End Property

    Public Property cPRBal() As Decimal Implements IAllocationLine.cPRBal
        Get
            Return mMyData.cPRBal
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cPRBal = Value
        End Set
    End Property

    Public Property lAllocto() As Integer Implements IAllocationLine.lAllocto
        Get
            Return mMyData.lAllocto
        End Get
        Set(ByVal Value As Integer)
            mMyData.lAllocto = Value
        End Set
    End Property

    Public Property sInvNum() As String Implements IAllocationLine.sInvNum
        Get
            Return mMyData.sInvNum
        End Get
        Set(ByVal Value As String)
            mMyData.sInvNum = Value
        End Set
    End Property

    Public Property cAllocAmt() As Decimal Implements IAllocationLine.cAllocAmt
        Get
            Return mMyData.cAllocAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cAllocAmt = Value
        End Set
    End Property

    Public Property cDiscAmt() As Decimal Implements IAllocationLine.cDiscAmt
        Get
            Return mMyData.cDiscAmt
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cDiscAmt = Value
        End Set
    End Property

    Public Property cVATContent() As Decimal Implements IAllocationLine.cVATContent
        Get
            Return mMyData.cVATContent
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cVATContent = Value
        End Set
    End Property

    Public Property sngVATAppPerc() As Single Implements IAllocationLine.sngVATAppPerc
        Get
            Return mMyData.sngVATAppPerc
        End Get
        Set(ByVal Value As Single)
            ' A Single keeps about seven significant digits, so 17.5 is held exactly while 17.55
            ' is stored as the nearest Single value.
            mMyData.sngVATAppPerc = Value
        End Set
    End Property

    Public Property cIRBal() As Decimal Implements IAllocationLine.cIRBal
        Get
            Return mMyData.cIRBal
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cIRBal = Value
        End Set
    End Property

    Public Property lDaysToPay() As Integer Implements IAllocationLine.lDaysToPay
        Get
            Return mMyData.lDaysToPay
        End Get
        Set(ByVal Value As Integer)
            mMyData.lDaysToPay = Value
        End Set
    End Property

    Public Property dInvDate() As Integer Implements IAllocationLine.dInvDate
        Get
            Return mMyData.dInvDate
        End Get
        Set(ByVal Value As Integer)
            mMyData.dInvDate = Value
        End Set
    End Property

    Public Property cCISDeduction() As Decimal Implements IAllocationLine.cCISDeduction
        Get
            Return mMyData.cCISDeduction
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cCISDeduction = Value
        End Set
    End Property

    Public Property cCISOtherTaxable() As Decimal Implements IAllocationLine.cCISOtherTaxable
        Get
            Return mMyData.cCISOtherTaxable
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cCISOtherTaxable = Value
        End Set
    End Property

    Public Property cCISOtherNonTaxable() As Decimal Implements IAllocationLine.cCISOtherNonTaxable
        Get
            Return mMyData.cCISOtherNonTaxable
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cCISOtherNonTaxable = Value
        End Set
    End Property

    Public Property cCISLabour() As Decimal Implements IAllocationLine.cCISLabour
        Get
            Return mMyData.cCISLabour
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cCISLabour = Value
        End Set
    End Property

    Public Property cCISMaterials() As Decimal Implements IAllocationLine.cCISMaterials
        Get
            Return mMyData.cCISMaterials
        End Get
        Set(ByVal Value As Decimal)
            mMyData.cCISMaterials = Value
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' -----------------------------------------------------------------------------
    ''' Check if the data structure matches the length of the record in the file.
    ''' -----------------------------------------------------------------------------
    Public Function RecordLengthIsValid() As Boolean Implements IAllocationLine.RecordLengthIsValid
        ' True only when the table's record length equals the position mMyData reports. For
        ' example, a length of 120 against a position of 118 gives False.
        Return (mMyDAO.Length = mMyData.GetPosition())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Returns the last error happened with the file operations
    ''' (open, update, insert, reindex, ...)
    ''' -----------------------------------------------------------------------------
    Public Function GetLastError() As Integer Implements IAllocationLine.GetLastError
        Return mMyDAO.GetLastError()
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Creates a new instance of this class holding a copy of the current record,
    ''' so that more than one record can be kept on the same file at the same time.
    ''' -----------------------------------------------------------------------------
    Public Function Clone() As IAllocationLine Implements IAllocationLine.Clone
        ' The constructor of the new instance builds a fresh table object and Open is never called
        ' on it here. The copy therefore carries field values only, and finds, updates, inserts
        ' and deletes on it need their own Open first.
        Dim ret As New IAllocationLine2
        ' Fills the new instance's own record buffer from this one. ret.mMyData is left as the
        ' record obtained from the clone's table object.
        ret.mMyData._recordBuffer2.CopyFrom(mMyData._recordBuffer2)
        Return (ret)
    End Function

    Public Function CRC() As Integer Implements IAllocationLine.CRC
        ' Returns the record's buffer checksum, which mMyData.RecordLength computes despite its
        ' name, so a change to the record's contents changes the value.
        Return mMyData.RecordLength()
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Return the Table Name
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property TableName() As String Implements IAllocationLine.TableName
        Get
            Return mMyDAO.TableName
        End Get
    End Property
    ''' -----------------------------------------------------------------------------
    ''' Return the number of the records in the file
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer Implements IAllocationLine.Count
        Get
            Return mMyDAO.Count
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' Return the length of the record
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Length() As Integer Implements IAllocationLine.Length
        Get
            Return mMyDAO.Length
        End Get
    End Property
    ''' -----------------------------------------------------------------------------
    ''' ReIndex: Reindexes the physical file directly.
    ''' -----------------------------------------------------------------------------
    Public Function ReIndex() As Boolean Implements IAllocationLine.ReIndex
        Return (mMyDAO.ReIndex())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Open: opens the table and makes the file available.
    ''' Parameters:
    '''   DataPath - is the path to the file. The file name is not included.
    '''   FileName - is the name of the file to open without the path.
    ''' -----------------------------------------------------------------------------
    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IAllocationLine.Open
        ' DataPath is the folder only. An empty FileName and the defaults Normal and eTrxNone are
        ' handed on unchanged.
        Return mMyDAO.OpenTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Close: closes the table.
    ''' -----------------------------------------------------------------------------
    Public Function Close() As Boolean Implements IAllocationLine.Close
        Return mMyDAO.Close
    End Function
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey0: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: lNLAcct as System.Int32
    ''' lBatch as System.Int32
    ''' iLine as System.Int16
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey0(ByVal lNLAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short) Implements IAllocationLine.SearchByKey0
        ' Sets the key only; no record is read and mMyData is unchanged until one of the Find
        ' functions runs. Key parts are lNLAcct, lBatch and iLine, in that order.
        mMyDAO.SetAcctBatchLineKey(lNLAcct, lBatch, iLine)
    End Sub
    ''' Alias See Also SearchByKey0
    Public Overloads Sub SearchByNLAcctBatchLine(ByVal lNLAcct As Integer, ByVal lBatch As Integer, ByVal iLine As Short) Implements IAllocationLine.SearchByNLAcctBatchLine
        ' Makes the same call as SearchByKey0, so change both together to keep the alias matching.
        mMyDAO.SetAcctBatchLineKey(lNLAcct, lBatch, iLine)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey0: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey0() Implements IAllocationLine.PopulateKey0
        mMyDAO.SetCurrentKey()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey1: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: lBatch as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey1(ByVal lBatch As Integer) Implements IAllocationLine.SearchByKey1
        ' Keys on lBatch alone, unlike key 0, which also carries lNLAcct and iLine.
        mMyDAO.SetBatchKey(lBatch)
    End Sub
    ''' Alias See Also SearchByKey1
    Public Overloads Sub SearchByBatch(ByVal lBatch As Integer) Implements IAllocationLine.SearchByBatch
        mMyDAO.SetBatchKey(lBatch)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey1: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey1() Implements IAllocationLine.PopulateKey1
        mMyDAO.SeekCurrentBatch()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' SearchByKey2: sets the current key for all operations in order to get the
    '''               cursor positioned to the matching record
    '''
    ''' Parameters: lAllocto as System.Int32
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub SearchByKey2(ByVal lAllocto As Integer) Implements IAllocationLine.SearchByKey2
        ' Keys on lAllocto alone, and nothing is read until a find runs.
        mMyDAO.SetAllocToKey(lAllocto)
    End Sub
    ''' Alias See Also SearchByKey2
    Public Overloads Sub SearchByAllocto(ByVal lAllocto As Integer) Implements IAllocationLine.SearchByAllocto
        mMyDAO.SetAllocToKey(lAllocto)
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' PopulateKey2: Fills the key with the current record values
    ''' -----------------------------------------------------------------------------
    Public Overloads Sub PopulateKey2() Implements IAllocationLine.PopulateKey2
        mMyDAO.SetCurrentAllocToKey()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' Record navigation on the current key. Each function returns TRUE when
    ''' the operation succeeded and refreshes the record data afterwards.
    '''
    ''' FindLessOrEqual: positions on the first record less or equal the searched one.
    ''' FindLessThan:    positions on the first record less than the searched one.
    ''' FindLast:        positions on the last record of the file.
    ''' FindPrevious:    gets the previous record.
    ''' FindExact:       positions on the record equal to the searched one.
    ''' FindNext:        gets the next record.
    ''' FindFirst:       positions on the first record of the file.
    ''' FindNearest:     positions on the nearest record following the searched one.
    ''' -----------------------------------------------------------------------------
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindLessOrEqual
        ' LockType defaults to btrLock.None, so the record is requested without a lock unless the
        ' caller asks for one.
        Dim ret As Boolean = mMyDAO.FindLessOrEqual(LockType)
        ' The record is re-read even when the find fails, so test the return value first. On False
        ' the fields show whatever record the table object holds at that point.
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindLessThan
        Dim ret As Boolean = mMyDAO.FindLessThan(LockType)
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindLast
        Dim ret As Boolean = mMyDAO.FindLast(LockType)
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindPrevious
        Dim ret As Boolean = mMyDAO.FindPrevious(LockType)
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindExact
        Dim ret As Boolean = mMyDAO.FindExact(LockType)
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindNext
        Dim ret As Boolean = mMyDAO.FindNext(LockType)
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindFirst
        Dim ret As Boolean = mMyDAO.FindFirst(LockType)
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IAllocationLine.FindNearest
        Dim ret As Boolean = mMyDAO.FindNearest(LockType)
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Update: Updates the current record with the current values into the file.
    ''' -----------------------------------------------------------------------------
    Public Function Update() As Boolean Implements IAllocationLine.Update
        ' The table object writes its own current record. mMyData is not re-read afterwards, and a
        ' False result leaves the fields as they were edited.
        Return (mMyDAO.Update())
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Insert: Inserts the current record with the current values into the file.
    ''' -----------------------------------------------------------------------------
    Public Overloads Function Insert() As Boolean Implements IAllocationLine.Insert
        Return (InsertFromSimilarTable(Me))
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Inserts a copy of the record of the given table into the file.
    ''' -----------------------------------------------------------------------------
    Public Overloads Function InsertFromSimilarTable(ByVal Table As IAllocationLine2) As Boolean Implements IAllocationLine.InsertFromSimilarTable
        ' Only the record of Table is used and its table object is never touched, so the source
        ' may be a wrapper opened on another file, or this same instance, as Insert does when it
        ' passes Me. What gets bound is the result of Clone on that record, not Table's own
        ' mMyData object.
        mMyDAO.BindRecord(Table.mMyData.Clone())
        Dim ret As Boolean = mMyDAO.Insert()
        ' The record is re-read whether the insert succeeded or not, so this wrapper's fields
        ' follow the record the table object now holds. Check the return value before trusting
        ' them.
        mMyData = mMyDAO.GetRecord
        Return ret
    End Function
    ''' -----------------------------------------------------------------------------
    ''' Zap: Deletes the current record.
    ''' -----------------------------------------------------------------------------
    Public Function Zap() As Boolean Implements IAllocationLine.Zap
        ' Deletes whatever record the table object currently holds and does not re-read mMyData,
        ' so the fields keep showing the deleted record's values afterwards.
        Return (mMyDAO.Zap)
    End Function

#End Region

#Region "Public Members"

    Private mMyDAO As PaymentTransactionFile
    ''' <summary>
    ''' Friend, so code elsewhere in the assembly can read or replace the record directly, bypassing
    ''' these properties.
    ''' </summary>
    Friend mMyData As AllocationRecord

#End Region
End Class
