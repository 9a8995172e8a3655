''' <summary>
''' Wraps an AccountPeriodTable manager and the TextBlockRecord it returns, exposing four Integer
''' values and a text body as properties through numbered getter and setter calls on the record.
''' Unlike the neighbouring wrappers it implements no interface, and Clone returns MTANOTEV
''' directly. The record comes from GetAccountPeriodRecord in the constructor, after every Find
''' method and after inserts, which hand the result of CloneRecord to AssignAccountPeriodRecord. Two
''' keys are offered: one value through SetAccountPeriod and two through SetPeriodValues, each with
''' an argument-free Refresh counterpart.
''' </summary>
Public Class MTANOTEV
    ''' <summary>
    ''' Assigned only in the constructor. All key, find, insert and maintenance calls use it.
    ''' </summary>
    Private _Manager As AccountPeriodTable
    ''' <summary>
    ''' Working record for the five properties. It is reassigned after finds and inserts, so an
    ''' earlier reference may no longer be the one the properties use.
    ''' </summary>
    Friend NoteVariableRecord As TextBlockRecord

#Region " Constructor "
    Public Sub New()

        ' Exceptions from creating the manager or getting its record propagate to the caller, and
        ' no instance is returned.
        Try

            ' Instantiate the manager.
            _Manager = New AccountPeriodTable

            ' Get the manager's record
            NoteVariableRecord = _Manager.GetAccountPeriodRecord()

        Catch Ex As System.Exception

            Throw Ex

        End Try

    End Sub

#End Region

#Region " SEGS"

#Region " lNoteId "
    Public Property lNoteId() As Integer
        Get
            ' Maps to the record's first value. lNoteTypeId, lvblength and lvboffset map in turn
            ' to the second, third and fourth, and sText to the text body.
            Return NoteVariableRecord.GetFirstValue()
        End Get
        Set(ByVal Value As Integer)
            NoteVariableRecord.SetFirstValue(Value)
        End Set
    End Property
#End Region

#Region " lNoteTypeId "
    Public Property lNoteTypeId() As Integer
        Get
            Return NoteVariableRecord.GetSecondValue()
        End Get
        Set(ByVal Value As Integer)
            NoteVariableRecord.SetSecondValue(Value)
        End Set
    End Property
#End Region

#Region " lvblength "
    Public Property lvblength() As Integer
        Get
            Return NoteVariableRecord.GetThirdValue()
        End Get
        Set(ByVal Value As Integer)
            NoteVariableRecord.SetThirdValue(Value)
        End Set
    End Property
#End Region

#Region " lvboffset "
    Public Property lvboffset() As Integer
        Get
            Return NoteVariableRecord.GetFourthValue()
        End Get
        Set(ByVal Value As Integer)
            NoteVariableRecord.SetFourthValue(Value)
        End Set
    End Property
#End Region

#Region " sText "
    Public Property sText() As String
        Get
            Return NoteVariableRecord.GetTextBody()
        End Get
        Set(ByVal Value As String)
            NoteVariableRecord.SetTextBody(Value)
        End Set
    End Property
#End Region

#End Region

#Region " Methods "

#Region " ** RecordLengthIsValid **"
    Public Function RecordLengthIsValid() As Boolean

        Dim bValid As Boolean

        ' True when Length equals GetPosition, for example 80 and 80. 80 against 76 gives False.
        bValid = (_Manager.Length = NoteVariableRecord.GetPosition())

        Return bValid

    End Function
#End Region

#Region " ** GetLastError **"

    ''' <summary>
    ''' The manager's last error value is returned unchanged, since the other calls return only a
    ''' Boolean.
    ''' </summary>
    Public Function GetLastError() As Integer

        Dim x As Integer

        ' Get the returned function value
        x = _Manager.GetLastError()

        Return x

    End Function
#End Region

#Region " Clone "

    Public Function Clone() As MTANOTEV

        Dim d As New MTANOTEV

        ' Unlike the other wrappers, this replaces the clone's field with the CloneRecord result
        ' instead of copying a buffer into the record its constructor obtained. The clone's field
        ' therefore no longer refers to the record its own manager returned, until its next Find
        ' or insert replaces it again. Clone does not open the new manager.
        d.NoteVariableRecord = NoteVariableRecord.CloneRecord()

        Return d

    End Function

#End Region

#Region " CRC "

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer
        Return NoteVariableRecord.RecordLength()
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
    Public ReadOnly Property TableName() As String
        Get

            Dim msg As String

            msg = _Manager.TableName

            Return msg

        End Get
    End Property
#End Region

#Region " ** Count"
    Public ReadOnly Property Count() As Integer
        Get
            Return _Manager.Count
        End Get
    End Property
#End Region

#Region " ** Length"
    Public ReadOnly Property Length() As Integer
        Get
            Return _Manager.Length
        End Get
    End Property
#End Region

#End Region

#Region " ** Manager Class Methods."

#Region " ** ReIndex()"
    Public Function ReIndex() As Boolean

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
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
        ' Forwards to OpenWithTransaction and returns its result. The record is not re-read.
        Return _Manager.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
#End Region

#Region " ** Close()"
    Public Function Close() As Boolean

        Dim bSuccess As Boolean

        ' Call the Manager's close method
        bSuccess = _Manager.Close()

        Return bSuccess

    End Function
#End Region

    Public Sub SearchByKey0(ByVal lNoteId As Integer)
        ' One-value key through SetAccountPeriod. SearchByNoteId is identical, and PopulateKey0
        ' calls RefreshAccountPeriod with no argument instead.
        _Manager.SetAccountPeriod(lNoteId)
    End Sub

    Public Sub SearchByNoteId(ByVal lNoteId As Integer)
        _Manager.SetAccountPeriod(lNoteId)
    End Sub

    Public Sub PopulateKey0()
        _Manager.RefreshAccountPeriod()
    End Sub

    Public Sub SearchByKey1(ByVal lNoteTypeId As Integer, ByVal lNoteId As Integer)
        ' The note type goes first and the note ID second in SetPeriodValues.
        ' SearchByNoteTypeIdNoteId is identical, and PopulateKey1 calls RefreshPeriodValues
        ' instead.
        _Manager.SetPeriodValues(lNoteTypeId, lNoteId)
    End Sub

    Public Sub SearchByNoteTypeIdNoteId(ByVal lNoteTypeId As Integer, ByVal lNoteId As Integer)
        _Manager.SetPeriodValues(lNoteTypeId, lNoteId)
    End Sub

    Public Sub PopulateKey1()
        _Manager.RefreshPeriodValues()
    End Sub


    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessOrEqual(LockType)
        ' The refresh happens even on failure, so bSuccess must be checked before reading the
        ' properties. The remaining Find methods repeat this order.
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessThan(LockType)
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLast(LockType)
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindPrevious(LockType)
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindExact(LockType)
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function


    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNext(LockType)
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindFirst(LockType)
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNearest(LockType)
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

#Region " ** Update record."
    Public Function Update() As Boolean
        ' No record is passed to the manager, and NoteVariableRecord is not re-read.
        Return _Manager.Update()
    End Function
#End Region

#Region " ** Insert record."
    Public Function Insert() As Boolean
        ' Inserts this instance's own record through InsertFromSimilarTable(Me).
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' Passes the CloneRecord result, not the source record, to AssignAccountPeriodRecord, then
    ''' inserts. NoteVariableRecord is reloaded regardless of the outcome.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTANOTEV) As Boolean

        Dim bSuccess As Boolean

        ' Set the manager's data from the passed tables values
        _Manager.AssignAccountPeriodRecord(Table.NoteVariableRecord.CloneRecord())

        ' Get the returned function value
        bSuccess = _Manager.Insert()
        NoteVariableRecord = _Manager.GetAccountPeriodRecord() 'refresh the record base with the data returned from the manager

        Return bSuccess

    End Function

#End Region

#Region " ** Zap()"
    ''' <summary>
    ''' Zap is forwarded, and the in-memory record is kept as it was.
    ''' </summary>
    Public Function Zap() As Boolean

        Dim bSuccess As Boolean

        ' Call the Manager's zap method
        bSuccess = _Manager.Zap()

        Return bSuccess

    End Function
#End Region

#End Region

#End Region

End Class
