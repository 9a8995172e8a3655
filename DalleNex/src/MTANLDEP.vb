''' <summary>
''' Wraps a DepartmentTable manager and the AnalysisDepartmentRecord it returns, presenting the
''' department code and description as properties and the table operations through IMTANLDEP. The
''' record is taken from CurrentRecord in the constructor, and again after every Find method and
''' after InsertFromSimilarTable. Only one key is offered: SearchByKey0, SearchByNLDept or
''' PopulateKey0 write the department code to the manager before a Find is called. Open, Close,
''' ReIndex, Update, Zap and the Count, Length and TableName properties forward to the manager
''' unchanged.
''' </summary>
Public Class MTANLDEP
    Implements IMTANLDEP

    ''' <summary>
    ''' Assigned only in the constructor. All key writes, finds, inserts and maintenance calls in
    ''' the class use this manager.
    ''' </summary>
    Private _Manager As DepartmentTable
    ''' <summary>
    ''' Backs sNLDept and sDescription. The reference is replaced after each Find and after
    ''' InsertFromSimilarTable, so code that kept the old reference may be looking at a different
    ''' object from the one these properties use.
    ''' </summary>
    Friend LedgerDepartmentRecord As AnalysisDepartmentRecord

#Region " Constructor "
    Public Sub New()

        ' A failure creating the manager or reading its record is passed to the caller through the
        ' Catch below, so no partly built instance is returned.
        Try

            ' Instantiate the manager.
            _Manager = New DepartmentTable

            ' Get the manager's record
            LedgerDepartmentRecord = _Manager.CurrentRecord()

        Catch Ex As System.Exception

            Throw Ex

        End Try

    End Sub

#End Region

#Region " SEGS"

#Region " sNLDept "
    Public Property sNLDept() As String Implements IMTANLDEP.sNLDept
        Get
            Return LedgerDepartmentRecord.sNLDept
        End Get
        Set(ByVal Value As String)
            LedgerDepartmentRecord.sNLDept = Value
        End Set
    End Property
#End Region

#Region " sDescription "
    Public Property sDescription() As String Implements IMTANLDEP.sDescription
        Get
            Return LedgerDepartmentRecord.sDescription
        End Get
        Set(ByVal Value As String)
            LedgerDepartmentRecord.sDescription = Value
        End Set
    End Property
#End Region

#End Region

#Region " Methods "

#Region " ** RecordLengthIsValid **"
    Public Function RecordLengthIsValid() As Boolean Implements IMTANLDEP.RecordLengthIsValid

        Dim bValid As Boolean

        ' Compares the manager's Length with the record's GetPosition. Equal values such as 64 and
        ' 64 give True, while 64 against 60 gives False.
        bValid = (_Manager.Length = LedgerDepartmentRecord.GetPosition())

        Return bValid

    End Function
#End Region

#Region " ** GetLastError **"

    ''' <summary>
    ''' The other methods report only True or False, so the manager's last error value is read here
    ''' and returned untouched.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTANLDEP.GetLastError

        Dim x As Integer

        ' Get the returned function value
        x = _Manager.GetLastError()

        Return x

    End Function
#End Region

#Region " Clone "

    Public Function Clone() As IMTANLDEP Implements IMTANLDEP.Clone

        Dim d As New MTANLDEP

        ' The new instance already has its own DepartmentTable and record from its constructor,
        ' and only the record buffer is copied across. Clone makes no Open call on the new
        ' manager.
        d.LedgerDepartmentRecord._recordBuffer2.CopyFrom(LedgerDepartmentRecord._recordBuffer2)

        Return d

    End Function

#End Region

#Region " CRC "

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTANLDEP.CRC
        Return LedgerDepartmentRecord.RecordLength()
    End Function

#End Region

#End Region

#Region " ** Objects."

#Region " ** Object Getters."

#Region " ** Field Object Getters."

#End Region

#End Region

#End Region

#Region " ** Access to data manager class methods."

#Region " ** Manager Class Properties."

#Region " ** TableName"
    Public ReadOnly Property TableName() As String Implements IMTANLDEP.TableName
        Get

            Dim msg As String

            msg = _Manager.TableName

            Return msg

        End Get
    End Property
#End Region

#Region " ** Count"
    Public ReadOnly Property Count() As Integer Implements IMTANLDEP.Count
        Get
            Return _Manager.Count
        End Get
    End Property
#End Region

#Region " ** Length"
    Public ReadOnly Property Length() As Integer Implements IMTANLDEP.Length
        Get
            Return _Manager.Length
        End Get
    End Property
#End Region

#End Region

#Region " ** Manager Class Methods."

#Region " ** ReIndex()"
    Public Function ReIndex() As Boolean Implements IMTANLDEP.ReIndex

        Dim bSuccess As Boolean

        ' Execute the manager's method
        bSuccess = _Manager.ReIndex()

        Return bSuccess
    End Function
#End Region

#Region " ** Open(...)"
    Public Function Open(ByVal DataPath As String, _
                         Optional ByVal FileName As String = "", _
                         Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTANLDEP.Open
        ' Parameters go unchanged to OpenTable. LedgerDepartmentRecord is not re-read on open.
        Return _Manager.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
#End Region

#Region " ** Close()"
    Public Function Close() As Boolean Implements IMTANLDEP.Close

        Dim bSuccess As Boolean

        ' Call the Manager's close method
        bSuccess = _Manager.Close()

        Return bSuccess

    End Function
#End Region

    ''' <summary>
    ''' Writes the department code as the key. SearchByNLDept is an identical second entry point.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sNLDept As String) Implements IMTANLDEP.SearchByKey0
        _Manager.WriteDeptCode(sNLDept)
    End Sub

    Public Sub SearchByNLDept(ByVal sNLDept As String) Implements IMTANLDEP.SearchByNLDept
        _Manager.WriteDeptCode(sNLDept)
    End Sub

    ''' <summary>
    ''' Takes no argument, so the key is produced on the manager's side instead of from a passed
    ''' value.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTANLDEP.PopulateKey0
        _Manager.WriteDeptCodeFromRecord()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindLessOrEqual
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessOrEqual(LockType)
        ' The refresh runs whether or not the find succeeded, so the Boolean, not the record
        ' contents, tells whether a match was read. Every Find method below uses the same order.
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindLessThan
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessThan(LockType)
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindLast
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLast(LockType)
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindPrevious
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindPrevious(LockType)
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindExact
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindExact(LockType)
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindNext
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNext(LockType)
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindFirst
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindFirst(LockType)
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDEP.FindNearest
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNearest(LockType)
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

#Region " ** Update record."
    Public Function Update() As Boolean Implements IMTANLDEP.Update
        ' Hands no record to the manager and does not re-read LedgerDepartmentRecord afterwards.
        Return _Manager.Update()
    End Function
#End Region

#Region " ** Insert record."
    Public Function Insert() As Boolean Implements IMTANLDEP.Insert
        ' Self-insert goes through InsertFromSimilarTable(Me), sharing its clone, bind, insert and
        ' refresh steps.
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Binds the result of the source record's Clone rather than the record object itself, then
    ''' calls Insert. This instance's record is re-read from its own manager even when Insert
    ''' returns False.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTANLDEP) As Boolean Implements IMTANLDEP.InsertFromSimilarTable

        Dim bSuccess As Boolean

        ' Set the manager's data from the passed tables values
        _Manager.BindRecord(Table.LedgerDepartmentRecord.Clone())

        ' Get the returned function value
        bSuccess = _Manager.Insert()
        LedgerDepartmentRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager

        Return bSuccess

    End Function

#End Region

#Region " ** Zap()"
    ''' <summary>
    ''' Forwards to Zap. LedgerDepartmentRecord is neither refreshed nor cleared here.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTANLDEP.Zap

        Dim bSuccess As Boolean

        ' Call the Manager's zap method
        bSuccess = _Manager.Zap()

        Return bSuccess

    End Function
#End Region

#End Region

#End Region

End Class
