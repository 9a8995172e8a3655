''' <summary>
''' Wraps a CategoryTable manager and the CategoryRecord it hands out, exposing the record's fields
''' as typed properties and the manager's table operations through IMTANCAT. The constructor takes
''' the manager's current record. The properties read and write that record, and every Find method
''' and InsertFromSimilarTable replace it with CurrentRecord once the manager call returns. Lookups
''' are two-step: a SearchBy or PopulateKey method writes key values to the manager, then a Find
''' method, which takes only a lock type, is called. Open, Close, ReIndex, Zap, Update and the
''' Count, Length and TableName properties pass straight to the manager.
''' </summary>
Public Class MTANCAT
    Implements IMTANCAT

    ''' <summary>
    ''' Assigned only in the constructor and never replaced, so every key write, find, insert and
    ''' maintenance call in the class goes through this one manager.
    ''' </summary>
    Private _Manager As CategoryTable
    ''' <summary>
    ''' The working record behind every field property. It is reassigned from
    ''' _Manager.CurrentRecord() after each Find method and after InsertFromSimilarTable, so a
    ''' reference captured before such a call may no longer be the object these properties read and
    ''' write.
    ''' </summary>
    Friend CategoryRecord As CategoryRecord

#Region " Constructor "
    Public Sub New()

        ' Either both the manager and its record are obtained, or the exception from creating the
        ' manager or calling CurrentRecord reaches the caller through the Catch below and no
        ' instance is produced.
        Try

            ' Instantiate the manager.
            _Manager = New CategoryTable

            ' Get the manager's record
            CategoryRecord = _Manager.CurrentRecord()

        Catch Ex As System.Exception

            Throw Ex

        End Try

    End Sub

#End Region

#Region " SEGS"

#Region " sParent "
    Public Property sParent() As String Implements IMTANCAT.sParent
        Get
            Return CategoryRecord.sParent
        End Get
        Set(ByVal Value As String)
            CategoryRecord.sParent = Value
        End Set
    End Property
#End Region

#Region " iReportOrder "
    Public Property iReportOrder() As Short Implements IMTANCAT.iReportOrder
        Get
            Return CategoryRecord.iReportOrder
        End Get
        Set(ByVal Value As Short)
            CategoryRecord.iReportOrder = Value
        End Set
    End Property
#End Region

#Region " CategoryCode "
    Public Property CategoryCode() As String Implements IMTANCAT.CategoryCode
        Get
            Return CategoryRecord.CategoryCode
        End Get
        Set(ByVal Value As String)
            CategoryRecord.CategoryCode = Value
        End Set
    End Property
#End Region

#Region " sDesc "
    Public Property sDesc() As String Implements IMTANCAT.sDesc
        Get
            Return CategoryRecord.sDesc
        End Get
        Set(ByVal Value As String)
            CategoryRecord.sDesc = Value
        End Set
    End Property
#End Region

#Region " cAmt "

    ''' <summary>
    ''' Two-index amount accessor forwarded to CategoryRecord.cAmt(x, y). It has no Implements
    ''' clause, so code holding only an IMTANCAT reference cannot reach it. x and y are passed on
    ''' without any range check here.
    ''' </summary>
    Public Property cAmt(ByVal x As Integer, ByVal y As Integer) As Decimal
        Get
            Return CategoryRecord.cAmt(x, y)
        End Get
        Set(ByVal Value As Decimal)
            CategoryRecord.cAmt(x, y) = Value
        End Set
    End Property
#End Region

#Region " lNLAccounts "
    Public Property lNLAccounts() As Integer Implements IMTANCAT.lNLAccounts
        Get
            Return CategoryRecord.lNLAccounts
        End Get
        Set(ByVal Value As Integer)
            CategoryRecord.lNLAccounts = Value
        End Set
    End Property
#End Region

#End Region

#Region " Methods "

#Region " ** RecordLengthIsValid **"
    Public Function RecordLengthIsValid() As Boolean Implements IMTANCAT.RecordLengthIsValid

        Dim bValid As Boolean

        ' True only when the manager's Length equals the position the record reports from
        ' GetPosition. For example, 120 against 120 gives True, and 120 against 118 gives False.
        ' Nothing is changed by the check.
        bValid = (_Manager.Length = CategoryRecord.GetPosition())

        Return bValid

    End Function
#End Region

#Region " ** GetLastError **"

    ''' <summary>
    ''' The Boolean results of Open, Close, the Find methods, Insert, Update, ReIndex and Zap carry
    ''' no error code, so the manager's last error value is read here and returned unchanged.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTANCAT.GetLastError

        Dim x As Integer

        ' Get the returned function value
        x = _Manager.GetLastError()

        Return x

    End Function
#End Region

#Region " Clone "

    Public Function Clone() As IMTANCAT Implements IMTANCAT.Clone

        Dim d As New MTANCAT

        ' New MTANCAT has already built a fresh CategoryTable and taken its current record. Only
        ' the source record's buffer is then copied into that record, so the clone starts with the
        ' same field values. Clone makes no Open call on the new manager, and the clone's next
        ' Find or insert replaces its record again.
        d.CategoryRecord._recordBuffer2.CopyFrom(CategoryRecord._recordBuffer2)

        Return d

    End Function

#End Region

#Region " CRC "

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTANCAT.CRC
        Return CategoryRecord.RecordLength()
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
    Public ReadOnly Property TableName() As String Implements IMTANCAT.TableName
        Get

            Dim msg As String

            msg = _Manager.TableName

            Return msg

        End Get
    End Property
#End Region

#Region " ** Count"
    Public ReadOnly Property Count() As Integer Implements IMTANCAT.Count
        Get
            Return _Manager.Count
        End Get
    End Property
#End Region

#Region " ** Length"
    Public ReadOnly Property Length() As Integer Implements IMTANCAT.Length
        Get
            Return _Manager.Length
        End Get
    End Property
#End Region

#End Region

#Region " ** Manager Class Methods."

#Region " ** ReIndex()"
    Public Function ReIndex() As Boolean Implements IMTANCAT.ReIndex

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
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTANCAT.Open
        ' All four arguments go unchanged to OpenTable, and its result is returned as is.
        ' CategoryRecord is not refreshed on open.
        Return _Manager.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
#End Region

#Region " ** Close()"
    Public Function Close() As Boolean Implements IMTANCAT.Close

        Dim bSuccess As Boolean

        ' Call the Manager's close method
        bSuccess = _Manager.Close()

        Return bSuccess

    End Function
#End Region

    ''' <summary>
    ''' Writes the category code as a key value on the manager. SearchByCat below makes the
    ''' identical call, so either name can be used.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCat As String) Implements IMTANCAT.SearchByKey0
        _Manager.WriteCategoryCode(sCat)
    End Sub

    Public Sub SearchByCat(ByVal sCat As String) Implements IMTANCAT.SearchByCat
        _Manager.WriteCategoryCode(sCat)
    End Sub

    ''' <summary>
    ''' Takes no argument, so the category-code key comes from the manager's side rather than from
    ''' the caller.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTANCAT.PopulateKey0
        _Manager.WriteCategoryCodeFromRecord()
    End Sub

    ''' <summary>
    ''' Two-part key written as parent first, then category code. SearchByParentCat makes the same
    ''' call, and PopulateKey1 is its argument-free counterpart.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sParent As String, ByVal sCat As String) Implements IMTANCAT.SearchByKey1
        _Manager.WriteParentAndCategory(sParent, sCat)
    End Sub

    Public Sub SearchByParentCat(ByVal sParent As String, ByVal sCat As String) Implements IMTANCAT.SearchByParentCat
        _Manager.WriteParentAndCategory(sParent, sCat)
    End Sub

    Public Sub PopulateKey1() Implements IMTANCAT.PopulateKey1
        _Manager.WriteParentAndCategoryFromRecord()
    End Sub

    ''' <summary>
    ''' Two-part key of the Short report order followed by the category code, passed without
    ''' conversion. SearchByReportOrderCat and PopulateKey2 follow the same pattern as the other
    ''' keys.
    ''' </summary>
    Public Sub SearchByKey2(ByVal iReportOrder As Short, ByVal sCat As String) Implements IMTANCAT.SearchByKey2
        _Manager.WriteReportOrderAndCategory(iReportOrder, sCat)
    End Sub

    Public Sub SearchByReportOrderCat(ByVal iReportOrder As Short, ByVal sCat As String) Implements IMTANCAT.SearchByReportOrderCat
        _Manager.WriteReportOrderAndCategory(iReportOrder, sCat)
    End Sub

    Public Sub PopulateKey2() Implements IMTANCAT.PopulateKey2
        _Manager.WriteReportOrderAndCategoryFromRecord()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindLessOrEqual
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessOrEqual(LockType)
        ' The refresh runs whether bSuccess is True or False, so after a failed find
        ' CategoryRecord still becomes whatever CurrentRecord returns. Only the Boolean, or
        ' GetLastError, tells whether a match was read. Every Find method below uses the same
        ' call-then-refresh order.
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindLessThan
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessThan(LockType)
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindLast
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLast(LockType)
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindPrevious
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindPrevious(LockType)
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindExact
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindExact(LockType)
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindNext
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNext(LockType)
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindFirst
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindFirst(LockType)
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANCAT.FindNearest
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNearest(LockType)
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

#Region " ** Update record."
    Public Function Update() As Boolean Implements IMTANCAT.Update
        ' Only the manager's Update is called. Unlike InsertFromSimilarTable, no record is handed
        ' over and CategoryRecord is not re-read afterwards.
        Return _Manager.Update()
    End Function
#End Region

#Region " ** Insert record."
    Public Function Insert() As Boolean Implements IMTANCAT.Insert
        ' Inserting this instance's own record reuses InsertFromSimilarTable with Me as the
        ' source, so both paths share the clone, bind, insert and refresh steps.
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' The source may be another MTANCAT with its own manager, but only its record is used. The
    ''' manager is bound to the result of the source record's Clone, not the source's CategoryRecord
    ''' object itself. After Insert, this instance's CategoryRecord is reloaded from CurrentRecord
    ''' whether or not the insert succeeded.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTANCAT) As Boolean Implements IMTANCAT.InsertFromSimilarTable

        Dim bSuccess As Boolean

        ' Set the manager's data from the passed tables values
        _Manager.BindRecord(Table.CategoryRecord.Clone())

        ' Get the returned function value
        bSuccess = _Manager.Insert()
        CategoryRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager

        Return bSuccess

    End Function

#End Region

#Region " ** Zap()"
    ''' <summary>
    ''' Forwards to the manager's Zap. CategoryRecord is left as it was, so its fields are not
    ''' cleared by this call.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTANCAT.Zap

        Dim bSuccess As Boolean

        ' Call the Manager's zap method
        bSuccess = _Manager.Zap()

        Return bSuccess

    End Function
#End Region

#End Region

#End Region

End Class
