''' <summary>
''' Wraps an EffectiveDateTable manager and its InterestRateRecord, exposing effective date, base
''' and additional rate, change date and the change author as properties through IMTAODINT.
''' GetEffectiveDateRecord supplies the record in the constructor, after each Find method and after
''' each insert. Inserts pass the source record's Clone to AssignEffectiveDateRecord. The only key
''' is the effective date, written by SearchByKey0 or SearchByEffectiveDate, or by the argument-free
''' PopulateKey0, ahead of a Find. Open forwards to OpenWithTransaction, and the other operations
''' forward under their own names.
''' </summary>
Public Class MTAODINT
    Implements IMTAODINT

    ''' <summary>
    ''' Set only in the constructor. Every table call in the class uses it.
    ''' </summary>
    Private _Manager As EffectiveDateTable
    ''' <summary>
    ''' Record behind all five properties. It is reassigned after finds and inserts, so earlier
    ''' references can go stale.
    ''' </summary>
    Friend RateHistoryRecord As InterestRateRecord

#Region " Constructor "
    Public Sub New()

        ' Failure to create the manager or read its record propagates to the caller through the
        ' Catch below.
        Try

            ' Instantiate the manager.
            _Manager = New EffectiveDateTable

            ' Get the manager's record
            RateHistoryRecord = _Manager.GetEffectiveDateRecord()

        Catch Ex As System.Exception

            Throw Ex

        End Try

    End Sub

#End Region

#Region " SEGS"

#Region " dEffectiveDate "
    ''' <summary>
    ''' The date is held as an Integer, the same type SearchByKey0 and SearchByEffectiveDate take,
    ''' so a value read here can be passed to them directly.
    ''' </summary>
    Public Property dEffectiveDate() As Integer Implements IMTAODINT.dEffectiveDate
        Get
            Return RateHistoryRecord.dEffectiveDate
        End Get
        Set(ByVal Value As Integer)
            RateHistoryRecord.dEffectiveDate = Value
        End Set
    End Property
#End Region

#Region " sngBaseRate "
    ''' <summary>
    ''' Rates are Single values passed straight to and from the record, with no rounding or
    ''' validation here.
    ''' </summary>
    Public Property sngBaseRate() As Single Implements IMTAODINT.sngBaseRate
        Get
            Return RateHistoryRecord.sngBaseRate
        End Get
        Set(ByVal Value As Single)
            RateHistoryRecord.sngBaseRate = Value
        End Set
    End Property
#End Region

#Region " sngAddRate "
    Public Property sngAddRate() As Single Implements IMTAODINT.sngAddRate
        Get
            Return RateHistoryRecord.sngAddRate
        End Get
        Set(ByVal Value As Single)
            RateHistoryRecord.sngAddRate = Value
        End Set
    End Property
#End Region

#Region " dChgDate "
    Public Property dChgDate() As Integer Implements IMTAODINT.dChgDate
        Get
            Return RateHistoryRecord.dChgDate
        End Get
        Set(ByVal Value As Integer)
            RateHistoryRecord.dChgDate = Value
        End Set
    End Property
#End Region

#Region " ChangedBy "
    ''' <summary>
    ''' The property name differs from the record field it uses, sChgWho. Renaming either side must
    ''' keep this mapping intact.
    ''' </summary>
    Public Property ChangedBy() As String Implements IMTAODINT.ChangedBy
        Get
            Return RateHistoryRecord.sChgWho
        End Get
        Set(ByVal Value As String)
            RateHistoryRecord.sChgWho = Value
        End Set
    End Property
#End Region

#End Region

#Region " Methods "

#Region " ** RecordLengthIsValid **"
    Public Function RecordLengthIsValid() As Boolean Implements IMTAODINT.RecordLengthIsValid

        Dim bValid As Boolean

        ' For example, Length 48 with GetPosition 48 gives True, while 48 against 44 gives False.
        bValid = (_Manager.Length = RateHistoryRecord.GetPosition())

        Return bValid

    End Function
#End Region

#Region " ** GetLastError **"

    ''' <summary>
    ''' Returns the manager's last error value unchanged, because the other calls report only a
    ''' Boolean.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAODINT.GetLastError

        Dim x As Integer

        ' Get the returned function value
        x = _Manager.GetLastError()

        Return x

    End Function
#End Region

#Region " Clone "

    Public Function Clone() As IMTAODINT Implements IMTAODINT.Clone

        Dim d As New MTAODINT

        ' The new instance has its own manager and record from its constructor. The buffer copy
        ' brings over the field values, and no Open is made.
        d.RateHistoryRecord._recordBuffer2.CopyFrom(RateHistoryRecord._recordBuffer2)

        Return d

    End Function

#End Region

#Region " CRC "

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAODINT.CRC
        Return RateHistoryRecord.RecordLength()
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
    Public ReadOnly Property TableName() As String Implements IMTAODINT.TableName
        Get

            Dim msg As String

            msg = _Manager.TableName

            Return msg

        End Get
    End Property
#End Region

#Region " ** Count"
    Public ReadOnly Property Count() As Integer Implements IMTAODINT.Count
        Get
            Return _Manager.Count
        End Get
    End Property
#End Region

#Region " ** Length"
    Public ReadOnly Property Length() As Integer Implements IMTAODINT.Length
        Get
            Return _Manager.Length
        End Get
    End Property
#End Region

#End Region

#Region " ** Manager Class Methods."

#Region " ** ReIndex()"
    Public Function ReIndex() As Boolean Implements IMTAODINT.ReIndex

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
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAODINT.Open
        ' Arguments are forwarded unchanged to OpenWithTransaction. No refresh of
        ' RateHistoryRecord follows.
        Return _Manager.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
#End Region

#Region " ** Close()"
    Public Function Close() As Boolean Implements IMTAODINT.Close

        Dim bSuccess As Boolean

        ' Call the Manager's close method
        bSuccess = _Manager.Close()

        Return bSuccess

    End Function
#End Region

    Public Sub SearchByKey0(ByVal dEffectiveDate As Integer) Implements IMTAODINT.SearchByKey0
        ' Writes the effective-date key. SearchByEffectiveDate makes the identical call.
        _Manager.SetEffectiveDate(dEffectiveDate)
    End Sub

    Public Sub SearchByEffectiveDate(ByVal dEffectiveDate As Integer) Implements IMTAODINT.SearchByEffectiveDate
        _Manager.SetEffectiveDate(dEffectiveDate)
    End Sub

    Public Sub PopulateKey0() Implements IMTAODINT.PopulateKey0
        ' Takes no argument, so the effective-date key comes from the manager's side.
        _Manager.RefreshEffectiveDate()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindLessOrEqual
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessOrEqual(LockType)
        ' The record is replaced even when the find fails, so bSuccess decides whether the
        ' properties hold a matched record. Every Find method below does the same.
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindLessThan
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessThan(LockType)
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindLast
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLast(LockType)
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindPrevious
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindPrevious(LockType)
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindExact
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindExact(LockType)
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindNext
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNext(LockType)
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindFirst
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindFirst(LockType)
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAODINT.FindNearest
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNearest(LockType)
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

#Region " ** Update record."
    Public Function Update() As Boolean Implements IMTAODINT.Update
        ' Nothing from this wrapper is handed to the manager, and RateHistoryRecord is not re-read
        ' afterwards.
        Return _Manager.Update()
    End Function
#End Region

#Region " ** Insert record."
    Public Function Insert() As Boolean Implements IMTAODINT.Insert
        ' Self-insert passes Me as the source, so this instance's record is cloned and bound.
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' AssignEffectiveDateRecord receives the source record's Clone, then Insert runs.
    ''' RateHistoryRecord is reloaded whatever the result.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAODINT) As Boolean Implements IMTAODINT.InsertFromSimilarTable

        Dim bSuccess As Boolean

        ' Set the manager's data from the passed tables values
        _Manager.AssignEffectiveDateRecord(Table.RateHistoryRecord.Clone())

        ' Get the returned function value
        bSuccess = _Manager.Insert()
        RateHistoryRecord = _Manager.GetEffectiveDateRecord() 'refresh the record base with the data returned from the manager

        Return bSuccess

    End Function

#End Region

#Region " ** Zap()"
    ''' <summary>
    ''' Zap is forwarded, and RateHistoryRecord is not cleared or refreshed.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAODINT.Zap

        Dim bSuccess As Boolean

        ' Call the Manager's zap method
        bSuccess = _Manager.Zap()

        Return bSuccess

    End Function
#End Region

#End Region

#End Region

End Class
