''' <summary>
''' Wraps a PartTable manager and its PartRecord, exposing code, part number, part string, product
''' type and quantity as properties through IMTAPART. CurrentRecord supplies the record in the
''' constructor, after each Find method and after each insert. Inserts pass the source record's
''' Clone to SetRecord. Three keys are offered: code alone, code with the Short part number, and the
''' part string alone, each with a numbered method, a named alias and an argument-free PopulateKey
''' method. Open forwards to OpenTransactional, and the remaining operations forward under their own
''' names.
''' </summary>
Public Class MTAPART
    Implements IMTAPART

    ''' <summary>
    ''' Assigned only in the constructor. All key writes, finds, inserts and maintenance calls go
    ''' through it.
    ''' </summary>
    Private _Manager As PartTable
    ''' <summary>
    ''' Record behind every property. It is reassigned after finds and inserts, so a reference kept
    ''' from before may be stale.
    ''' </summary>
    Friend PartRecord As PartRecord

#Region " Constructor "
    Public Sub New()

        ' If creating the manager or reading its record throws, the exception reaches the caller
        ' and no instance is returned.
        Try

            ' Instantiate the manager.
            _Manager = New PartTable

            ' Get the manager's record
            PartRecord = _Manager.CurrentRecord()

        Catch Ex As System.Exception

            Throw Ex

        End Try

    End Sub

#End Region

#Region " SEGS"

#Region " sCode "
    Public Property sCode() As String Implements IMTAPART.sCode
        Get
            Return PartRecord.sCode
        End Get
        Set(ByVal Value As String)
            PartRecord.sCode = Value
        End Set
    End Property
#End Region

#Region " iPart "
    ''' <summary>
    ''' Short, the same type SearchByKey1 and SearchByCodePart take for the part number.
    ''' </summary>
    Public Property iPart() As Short Implements IMTAPART.iPart
        Get
            Return PartRecord.iPart
        End Get
        Set(ByVal Value As Short)
            PartRecord.iPart = Value
        End Set
    End Property
#End Region

#Region " sPart "
    Public Property sPart() As String Implements IMTAPART.sPart
        Get
            Return PartRecord.sPart
        End Get
        Set(ByVal Value As String)
            PartRecord.sPart = Value
        End Set
    End Property
#End Region

#Region " sProdType "
    Public Property sProdType() As String Implements IMTAPART.sProdType
        Get
            Return PartRecord.sProdType
        End Get
        Set(ByVal Value As String)
            PartRecord.sProdType = Value
        End Set
    End Property
#End Region

#Region " sngQty "
    Public Property sngQty() As Single Implements IMTAPART.sngQty
        Get
            Return PartRecord.sngQty
        End Get
        Set(ByVal Value As Single)
            PartRecord.sngQty = Value
        End Set
    End Property
#End Region

#End Region

#Region " Methods "

#Region " ** RecordLengthIsValid **"
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPART.RecordLengthIsValid

        Dim bValid As Boolean

        ' True when Length equals GetPosition, for example 96 and 96. 96 against 92 gives False.
        bValid = (_Manager.Length = PartRecord.GetPosition())

        Return bValid

    End Function
#End Region

#Region " ** GetLastError **"

    ''' <summary>
    ''' The other methods return only a Boolean, so the manager's last error value is read here and
    ''' returned unchanged.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTAPART.GetLastError

        Dim x As Integer

        ' Get the returned function value
        x = _Manager.GetLastError()

        Return x

    End Function
#End Region

#Region " Clone "

    Public Function Clone() As IMTAPART Implements IMTAPART.Clone

        Dim d As New MTAPART

        ' The new MTAPART already built its own manager and record. Only the buffer is copied in,
        ' and the clone's manager is not opened here.
        d.PartRecord._recordBuffer2.CopyFrom(PartRecord._recordBuffer2)

        Return d

    End Function

#End Region

#Region " CRC "

    ''' <summary>
    ''' Returns the record's buffer checksum, which GetPartRecordSize computes despite
    ''' its name.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTAPART.CRC
        Return PartRecord.GetPartRecordSize()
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
    Public ReadOnly Property TableName() As String Implements IMTAPART.TableName
        Get

            Dim msg As String

            msg = _Manager.TableName

            Return msg

        End Get
    End Property
#End Region

#Region " ** Count"
    Public ReadOnly Property Count() As Integer Implements IMTAPART.Count
        Get
            Return _Manager.Count
        End Get
    End Property
#End Region

#Region " ** Length"
    Public ReadOnly Property Length() As Integer Implements IMTAPART.Length
        Get
            Return _Manager.Length
        End Get
    End Property
#End Region

#End Region

#Region " ** Manager Class Methods."

#Region " ** ReIndex()"
    Public Function ReIndex() As Boolean Implements IMTAPART.ReIndex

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
                         Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPART.Open
        ' Forwards all four arguments to OpenTransactional and returns its result. PartRecord is
        ' not re-read.
        Return _Manager.OpenTransactional(DataPath, FileName, OpenMode, TrxID)
    End Function
#End Region

#Region " ** Close()"
    Public Function Close() As Boolean Implements IMTAPART.Close

        Dim bSuccess As Boolean

        ' Call the Manager's close method
        bSuccess = _Manager.Close()

        Return bSuccess

    End Function
#End Region

    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTAPART.SearchByKey0
        ' Code-only key. SearchByCode makes the identical call.
        _Manager.WriteCode(sCode)
    End Sub

    Public Sub SearchByCode(ByVal sCode As String) Implements IMTAPART.SearchByCode
        _Manager.WriteCode(sCode)
    End Sub

    Public Sub PopulateKey0() Implements IMTAPART.PopulateKey0
        ' Takes no argument, so the code key is produced on the manager's side.
        _Manager.WriteCurrentCode()
    End Sub

    Public Sub SearchByKey1(ByVal sCode As String, ByVal iPart As Short) Implements IMTAPART.SearchByKey1
        ' Two-part key, code first and then the Short part number. SearchByCodePart is identical,
        ' and PopulateKey1 is the argument-free form.
        _Manager.WriteCodeAndPart(sCode, iPart)
    End Sub

    Public Sub SearchByCodePart(ByVal sCode As String, ByVal iPart As Short) Implements IMTAPART.SearchByCodePart
        _Manager.WriteCodeAndPart(sCode, iPart)
    End Sub

    Public Sub PopulateKey1() Implements IMTAPART.PopulateKey1
        _Manager.WriteCurrentCodeAndPart()
    End Sub

    Public Sub SearchByKey2(ByVal sPart As String) Implements IMTAPART.SearchByKey2
        ' Part-string key. SearchByPart is identical, and PopulateKey2 writes it without an
        ' argument.
        _Manager.WritePart(sPart)
    End Sub

    Public Sub SearchByPart(ByVal sPart As String) Implements IMTAPART.SearchByPart
        _Manager.WritePart(sPart)
    End Sub

    Public Sub PopulateKey2() Implements IMTAPART.PopulateKey2
        _Manager.WriteCurrentPart()
    End Sub

    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindLessOrEqual
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessOrEqual(LockType)
        ' PartRecord is refreshed whether or not the find succeeded, so only bSuccess shows that a
        ' match was read. The other Find methods below keep this order.
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindLessThan
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLessThan(LockType)
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindLast
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindLast(LockType)
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindPrevious
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindPrevious(LockType)
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindExact
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindExact(LockType)
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindNext
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNext(LockType)
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindFirst
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindFirst(LockType)
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAPART.FindNearest
        Dim bSuccess As Boolean
        bSuccess = _Manager.FindNearest(LockType)
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager
        Return bSuccess
    End Function

#Region " ** Update record."
    Public Function Update() As Boolean Implements IMTAPART.Update
        ' The manager's Update receives no record, and PartRecord is not re-read afterwards.
        Return _Manager.Update()
    End Function
#End Region

#Region " ** Insert record."
    Public Function Insert() As Boolean Implements IMTAPART.Insert
        ' Self-insert goes through InsertFromSimilarTable(Me), sharing the clone, bind, insert and
        ' refresh steps.
        Return Me.InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' SetRecord gets the source record's Clone rather than the record object itself. After Insert,
    ''' PartRecord is reloaded from CurrentRecord even when bSuccess is False.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTAPART) As Boolean Implements IMTAPART.InsertFromSimilarTable

        Dim bSuccess As Boolean

        ' Set the manager's data from the passed tables values
        _Manager.SetRecord(Table.PartRecord.Clone())

        ' Get the returned function value
        bSuccess = _Manager.Insert()
        PartRecord = _Manager.CurrentRecord() 'refresh the record base with the data returned from the manager

        Return bSuccess

    End Function

#End Region

#Region " ** Zap()"
    ''' <summary>
    ''' Zap is forwarded, and the in-memory PartRecord is left as it was.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTAPART.Zap

        Dim bSuccess As Boolean

        ' Call the Manager's zap method
        bSuccess = _Manager.Zap()

        Return bSuccess

    End Function
#End Region

#End Region

#End Region

End Class
