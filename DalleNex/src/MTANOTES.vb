''' <summary>
''' Wraps a NoteTable manager and its NoteRecord, exposing note ID, type, batch, date-time, code,
''' author and text as properties through IMTANOTES. GetNoteRecord supplies the record in the
''' constructor, after each Find method and after each insert, which passes the source record's
''' Clone to SetNoteRecord. Three keys are offered: note ID; type, batch and date-time; and code
''' with date-time. Each key has a numbered method, a named alias and an argument-free PopulateKey
''' method. Open forwards to OpenWithTransaction, and the other table operations forward under their
''' own names.
''' </summary>
Public Class MTANOTES
    Implements IMTANOTES

    ''' <summary>
    ''' Set only in the constructor. All key writes and table calls in the class use it.
    ''' </summary>
    Private _Manager As NoteTable
    ''' <summary>
    ''' Record behind all seven properties. It is reassigned from GetNoteRecord after finds and
    ''' inserts, so references captured earlier may be out of date.
    ''' </summary>
    Friend NotesRecord As NoteRecord

#Region " Constructor "
    Public Sub New()

        ' If the manager or its record cannot be obtained, the exception reaches the caller and no
        ' instance is produced.
        Try

            ' Instantiate the manager.
            _Manager = New NoteTable

            ' Get the manager's record
            NotesRecord = _Manager.GetNoteRecord()

        Catch Ex As System.Exception

            Throw Ex

        End Try

    End Sub

#End Region

#Region " SEGS"

#Region " lNoteID "
    Public Property lNoteID() As Integer Implements IMTANOTES.lNoteID
        Get
            Return NotesRecord.lNoteID
        End Get
        Set(ByVal Value As Integer)
            NotesRecord.lNoteID = Value
        End Set
    End Property
#End Region

#Region " sType "
    Public Property sType() As String Implements IMTANOTES.sType
        Get
            Return NotesRecord.sType
        End Get
        Set(ByVal Value As String)
            NotesRecord.sType = Value
        End Set
    End Property
#End Region

#Region " lBatch "
    Public Property lBatch() As Integer Implements IMTANOTES.lBatch
        Get
            Return NotesRecord.lBatch
        End Get
        Set(ByVal Value As Integer)
            NotesRecord.lBatch = Value
        End Set
    End Property
#End Region

#Region " dtDateTime "
    ''' <summary>
    ''' Held as a Double, the same type used for the date-time part of SearchByKey1 and
    ''' SearchByKey2, so values pass between them without conversion.
    ''' </summary>
    Public Property dtDateTime() As Double Implements IMTANOTES.dtDateTime
        Get
            Return NotesRecord.dtDateTime
        End Get
        Set(ByVal Value As Double)
            NotesRecord.dtDateTime = Value
        End Set
    End Property
#End Region

#Region " sCode "
    Public Property sCode() As String Implements IMTANOTES.sCode
        Get
            Return NotesRecord.sCode
        End Get
        Set(ByVal Value As String)
            NotesRecord.sCode = Value
        End Set
    End Property
#End Region

#Region " NoteAuthor "
    Public Property NoteAuthor() As String Implements IMTANOTES.NoteAuthor
        Get
            Return NotesRecord.NoteAuthor
        End Get
        Set(ByVal Value As String)
            NotesRecord.NoteAuthor = Value
        End Set
    End Property
#End Region

#Region " sNote "
    Public Property sNote() As String Implements IMTANOTES.sNote
        Get
            Return NotesRecord.sNote
        End Get
        Set(ByVal Value As String)
            NotesRecord.sNote = Value
        End Set
    End Property
#End Region

#End Region

#Region " Methods "

#Region " ** RecordLengthIsValid **"
    Public Function RecordLengthIsValid() As Boolean Implements IMTANOTES.RecordLengthIsValid

        Dim bValid As Boolean

        ' Equal manager Length and record GetPosition give True, for example 300 and 300. 300
        ' against 296 gives False.
        bValid = (_Manager.Length = NotesRecord.GetPosition())

        Return bValid

    End Function
#End Region

#Region " ** GetLastError **"

    ''' <summary>
    ''' Returns the manager's last error value unchanged. The Boolean results elsewhere carry no
    ''' code.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTANOTES.GetLastError

        Dim x As Integer

        ' Get the returned function value
        x = _Manager.GetLastError()

        Return x

    End Function
#End Region

#Region " Clone "

    Public Function Clone() As IMTANOTES Implements IMTANOTES.Clone

        Dim d As New MTANOTES

        ' The new MTANOTES builds its own manager and record. Copying the buffer gives it the same
        ' field values, but Clone does not open its manager.
        d.NotesRecord._recordBuffer2.CopyFrom(NotesRecord._recordBuffer2)

        Return d

    End Function

#End Region

#Region " CRC "

    ''' <summary>
    ''' Returns the record's buffer checksum, which RecordLength computes.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTANOTES.CRC
        Return NotesRecord.RecordLength()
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
    Public ReadOnly Property TableName() As String Implements IMTANOTES.TableName
        Get

            Dim msg As String

            msg = _Manager.TableName

            Return msg

        End Get
    End Property
#End Region

#Region " ** Count"
    Public ReadOnly Property Count() As Integer Implements IMTANOTES.Count
        Get
            Return _Manager.Count
        End Get
    End Property
#End Region

#Region " ** Length"
    Public ReadOnly Property Length() As Integer Implements IMTANOTES.Length
        Get
            Return _Manager.Length
        End Get
    End Property
#End Region

#End Region

#Region " ** Manager Class Methods."

#Region " ** ReIndex()"
    Public Function ReIndex() As Boolean Implements IMTANOTES.ReIndex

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
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTANOTES.Open
        ' Arguments pass unchanged to OpenWithTransaction, and the record is not refreshed on
        ' open.
        Return _Manager.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
#End Region

#Region " ** Close()"
    Public Function Close() As Boolean Implements IMTANOTES.Close

        Dim bSuccess As Boolean

        ' Call the Manager's close method
        bSuccess = _Manager.Close()

        Return bSuccess

    End Function
#End Region

    Public Sub SearchByKey0(ByVal lNoteID As Integer) Implements IMTANOTES.SearchByKey0
        ' Note ID key. SearchByNoteID makes the identical call, and PopulateKey0 is the
        ' argument-free form.
        _Manager.WriteNoteIdKey(lNoteID)
    End Sub

    Public Sub SearchByNoteID(ByVal lNoteID As Integer) Implements IMTANOTES.SearchByNoteID
        _Manager.WriteNoteIdKey(lNoteID)
    End Sub

    Public Sub PopulateKey0() Implements IMTANOTES.PopulateKey0
        _Manager.WriteCurrentNoteIdKey()
    End Sub

    Public Sub SearchByKey1(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByKey1
        ' Three-part key written in the order type, batch, date-time. SearchByTypeBatchtDateTime
        ' is an alias, and PopulateKey1 writes the same key without arguments.
        _Manager.WriteTypeBatchDateKey(sType, lBatch, dtDateTime)
    End Sub

    Public Sub SearchByTypeBatchtDateTime(ByVal sType As String, ByVal lBatch As Integer, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByTypeBatchtDateTime
        _Manager.WriteTypeBatchDateKey(sType, lBatch, dtDateTime)
    End Sub

    Public Sub PopulateKey1() Implements IMTANOTES.PopulateKey1
        _Manager.WriteCurrentTypeBatchDateKey()
    End Sub

    Public Sub SearchByKey2(ByVal sCode As String, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByKey2
        ' Two-part key of code then date-time. SearchByCodetDateTime is an alias, and PopulateKey2
        ' is the argument-free form.
        _Manager.WriteCodeDateKey(sCode, dtDateTime)
    End Sub

    Public Sub SearchByCodetDateTime(ByVal sCode As String, ByVal dtDateTime As Double) Implements IMTANOTES.SearchByCodetDateTime
        _Manager.WriteCodeDateKey(sCode, dtDateTime)
    End Sub

    Public Sub PopulateKey2() Implements IMTANOTES.PopulateKey2
        _Manager.WriteCurrentCodeDateKey()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindLessOrEqual
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessOrEqual(LockType)
        ' The record is re-read even when the find fails, so bSuccess is the only signal that a
        ' note was read. All Find methods below follow this call-then-refresh order.
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindLessThan
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessThan(LockType)
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindLast
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLast(LockType)
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindPrevious
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindPrevious(LockType)
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindExact
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindExact(LockType)
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindNext
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNext(LockType)
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindFirst
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindFirst(LockType)
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTANOTES.FindNearest
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNearest(LockType)
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

#Region " ** Update record."
    Public Function Update() As Boolean Implements IMTANOTES.Update
        ' The manager's Update is called with nothing from this wrapper, and NotesRecord is not
        ' re-read afterwards.
        Return _Manager.Update()
    End Function
#End Region

#Region " ** Insert record."
    Public Function Insert() As Boolean Implements IMTANOTES.Insert
        ' Self-insert routes through InsertFromSimilarTable(Me), so the record inserted is a Clone
        ' of this instance's own.
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' SetNoteRecord receives the Clone of the source's record rather than the record itself. After
    ''' Insert, NotesRecord is reloaded with GetNoteRecord whatever bSuccess is.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTANOTES) As Boolean Implements IMTANOTES.InsertFromSimilarTable

        Dim bSuccess As Boolean

        ' Set the manager's data from the passed tables values
        _Manager.SetNoteRecord(Table.NotesRecord.Clone())

        ' Get the returned function value
        bSuccess = _Manager.Insert()
        NotesRecord = _Manager.GetNoteRecord() 'refresh the record base with the data returned from the manager

        Return bSuccess

    End Function

#End Region

#Region " ** Zap()"
    ''' <summary>
    ''' Forwards to Zap without touching NotesRecord.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTANOTES.Zap

        Dim bSuccess As Boolean

        ' Call the Manager's zap method
        bSuccess = _Manager.Zap()

        Return bSuccess

    End Function
#End Region

#End Region

#End Region

End Class
