''' <summary>
''' Wraps an AnalysisSegmentTable manager and its AnalysisSegmentRecord, exposing type, code,
''' description, the indexed account and department entries and sUnused as properties. The record is
''' fetched with GetRecord in the constructor, after each Find method and after inserting. Inserts
''' hand the manager the source record's Clone through SetRecord. The single key is type plus code:
''' SearchByKey0 or SearchByTypeCode pass both to SetKey, or PopulateKey0 calls UseRecordKey, before
''' a Find is called. Open forwards to OpenWithTrx, and the remaining table operations forward under
''' their own names.
''' </summary>
Public Class MTANLDS
    Implements IMTANLDS

    ''' <summary>
    ''' Assigned only in the constructor. Every key, find, insert and maintenance call goes through
    ''' it.
    ''' </summary>
    Private _Manager As AnalysisSegmentTable
    ''' <summary>
    ''' Working record for all the properties. It is replaced by GetRecord after finds and inserts,
    ''' so an earlier reference to it can go stale.
    ''' </summary>
    Friend LedgerDetailSetRecord As AnalysisSegmentRecord

#Region " Constructor "
    Public Sub New()

        ' Errors from creating the manager or from GetRecord reach the caller through the Catch
        ' below.
        Try

            ' Instantiate the manager.
            _Manager = New AnalysisSegmentTable

            ' Get the manager's record
            LedgerDetailSetRecord = _Manager.GetRecord()

        Catch Ex As System.Exception

            Throw Ex

        End Try

    End Sub

#End Region

#Region " SEGS"

#Region " sType "
    Public Property sType() As String Implements IMTANLDS.sType
        Get
            Return LedgerDetailSetRecord.sType
        End Get
        Set(ByVal Value As String)
            LedgerDetailSetRecord.sType = Value
        End Set
    End Property
#End Region

#Region " sCode "
    Public Property sCode() As String Implements IMTANLDS.sCode
        Get
            Return LedgerDetailSetRecord.sCode
        End Get
        Set(ByVal Value As String)
            LedgerDetailSetRecord.sCode = Value
        End Set
    End Property
#End Region

#Region " sDesc "
    Public Property sDesc() As String Implements IMTANLDS.sDesc
        Get
            Return LedgerDetailSetRecord.sDesc
        End Get
        Set(ByVal Value As String)
            LedgerDetailSetRecord.sDesc = Value
        End Set
    End Property
#End Region

#Region " lNLAcct "

    ''' <summary>
    ''' Indexed account accessor with no Implements clause, so it is reachable only through an
    ''' MTANLDS reference and not through IMTANLDS. x goes to the record unchecked.
    ''' </summary>
    Public Property lNLAcct(ByVal x As Integer) As Integer
        Get
            Return LedgerDetailSetRecord.lNLAcct(x)
        End Get
        Set(ByVal Value As Integer)
            LedgerDetailSetRecord.lNLAcct(x) = Value
        End Set
    End Property
#End Region

#Region " sNLDept "

    ''' <summary>
    ''' Indexed like lNLAcct but part of IMTANLDS. x is likewise forwarded without a range check
    ''' here.
    ''' </summary>
    Public Property sNLDept(ByVal x As Integer) As String Implements IMTANLDS.sNLDept
        Get
            Return LedgerDetailSetRecord.sNLDept(x)
        End Get
        Set(ByVal Value As String)
            LedgerDetailSetRecord.sNLDept(x) = Value
        End Set
    End Property
#End Region

#Region " sUnused "
    Public Property sUnused() As String Implements IMTANLDS.sUnused
        Get
            Return LedgerDetailSetRecord.sUnused
        End Get
        Set(ByVal Value As String)
            LedgerDetailSetRecord.sUnused = Value
        End Set
    End Property
#End Region

#End Region

#Region " Methods "

#Region " ** RecordLengthIsValid **"
    Public Function RecordLengthIsValid() As Boolean Implements IMTANLDS.RecordLengthIsValid

        Dim bValid As Boolean

        ' True exactly when the manager's Length equals the record's GetPosition. For example, 200
        ' against 200 gives True, and 200 against 196 gives False.
        bValid = (_Manager.Length = LedgerDetailSetRecord.GetPosition())

        Return bValid

    End Function
#End Region

#Region " ** GetLastError **"

    ''' <summary>
    ''' Finds, inserts and the maintenance calls return only a Boolean, so the manager's last error
    ''' value is read here and returned as is.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTANLDS.GetLastError

        Dim x As Integer

        ' Get the returned function value
        x = _Manager.GetLastError()

        Return x

    End Function
#End Region

#Region " Clone "

    Public Function Clone() As IMTANLDS Implements IMTANLDS.Clone

        Dim d As New MTANLDS

        ' The new instance's constructor has already made its own manager and record. The source
        ' buffer is copied into that record, and the new manager is not opened here.
        d.LedgerDetailSetRecord._recordBuffer2.CopyFrom(LedgerDetailSetRecord._recordBuffer2)

        Return d

    End Function

#End Region

#Region " CRC "

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTANLDS.CRC
        Return LedgerDetailSetRecord.RecordLength()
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
    Public ReadOnly Property TableName() As String Implements IMTANLDS.TableName
        Get

            Dim msg As String

            msg = _Manager.TableName

            Return msg

        End Get
    End Property
#End Region

#Region " ** Count"
    Public ReadOnly Property Count() As Integer Implements IMTANLDS.Count
        Get
            Return _Manager.Count
        End Get
    End Property
#End Region

#Region " ** Length"
    Public ReadOnly Property Length() As Integer Implements IMTANLDS.Length
        Get
            Return _Manager.Length
        End Get
    End Property
#End Region

#End Region

#Region " ** Manager Class Methods."

#Region " ** ReIndex()"
    Public Function ReIndex() As Boolean Implements IMTANLDS.ReIndex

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
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTANLDS.Open
        ' Forwards all four arguments to OpenWithTrx and returns its result. The record is not
        ' re-read.
        Return _Manager.OpenWithTrx(DataPath, FileName, OpenMode, TrxID)
    End Function
#End Region

#Region " ** Close()"
    Public Function Close() As Boolean Implements IMTANLDS.Close

        Dim bSuccess As Boolean

        ' Call the Manager's close method
        bSuccess = _Manager.Close()

        Return bSuccess

    End Function
#End Region

    Public Sub SearchByKey0(ByVal sType As String, ByVal sCode As String) Implements IMTANLDS.SearchByKey0
        ' Type and code are passed together to SetKey in that order. SearchByTypeCode makes the
        ' identical call.
        _Manager.SetKey(sType, sCode)
    End Sub

    Public Sub SearchByTypeCode(ByVal sType As String, ByVal sCode As String) Implements IMTANLDS.SearchByTypeCode
        _Manager.SetKey(sType, sCode)
    End Sub

    Public Sub PopulateKey0() Implements IMTANLDS.PopulateKey0
        ' UseRecordKey takes no argument, so the key comes from the manager's side rather than
        ' from the caller.
        _Manager.UseRecordKey()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindLessOrEqual
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessOrEqual(LockType)
        ' GetRecord runs even when the find fails, so bSuccess is what shows whether a record was
        ' read. The later Find methods repeat this order.
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindLessThan
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessThan(LockType)
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindLast
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLast(LockType)
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindPrevious
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindPrevious(LockType)
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindExact
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindExact(LockType)
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindNext
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNext(LockType)
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindFirst
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindFirst(LockType)
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANLDS.FindNearest
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNearest(LockType)
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

#Region " ** Update record."
    Public Function Update() As Boolean Implements IMTANLDS.Update
        ' No record is passed to the manager, and LedgerDetailSetRecord is not refreshed after the
        ' update.
        Return _Manager.Update()
    End Function
#End Region

#Region " ** Insert record."
    Public Function Insert() As Boolean Implements IMTANLDS.Insert
        ' Inserts this instance's data by naming itself as the source table.
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' SetRecord receives the result of the source record's Clone, then Insert runs. This instance
    ''' then takes GetRecord's result regardless of bSuccess.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTANLDS) As Boolean Implements IMTANLDS.InsertFromSimilarTable

        Dim bSuccess As Boolean

        ' Set the manager's data from the passed tables values
        _Manager.SetRecord(Table.LedgerDetailSetRecord.Clone())

        ' Get the returned function value
        bSuccess = _Manager.Insert()
        LedgerDetailSetRecord = _Manager.GetRecord() 'refresh the record base with the data returned from the manager

        Return bSuccess

    End Function

#End Region

#Region " ** Zap()"
    ''' <summary>
    ''' Zap is forwarded, and the in-memory record is left untouched.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTANLDS.Zap

        Dim bSuccess As Boolean

        ' Call the Manager's zap method
        bSuccess = _Manager.Zap()

        Return bSuccess

    End Function
#End Region

#End Region

#End Region

End Class
