''' <summary>
''' Wraps DeliveryTable behind IMTADEL. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTADEL : Implements IMTADEL
    ''' <summary>
    ''' The delivery table this class wraps. Its current record is an AddressRecord, so the
    ''' properties below use that record's field names.
    ''' </summary>
    Dim DataFile As DeliveryTable
    Friend Record As AddressRecord
    Public Sub New()
        Try
            DataFile = New DeliveryTable
            ' Binding the record here lets address fields be set before Open and then inserted.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sSLCode() As String Implements IMTADEL.sSLCode
        Get
            ' The accessors only change the in-memory record. The file changes only through Update
            ' or Insert.
            sSLCode = Record.sSLCode
        End Get
        Set(ByVal Value As String)
            Record.sSLCode = Value
        End Set
    End Property
    Public Property sDCode() As String Implements IMTADEL.sDCode
        Get
            sDCode = Record.sDCode
        End Get
        Set(ByVal Value As String)
            Record.sDCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTADEL.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sPostCode() As String Implements IMTADEL.sPostCode
        Get
            sPostCode = Record.sPostCode
        End Get
        Set(ByVal Value As String)
            Record.sPostCode = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTADEL.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    Public Property sContact() As String Implements IMTADEL.sContact
        Get
            sContact = Record.sContact
        End Get
        Set(ByVal Value As String)
            Record.sContact = Value
        End Set
    End Property
    Public Property sEMail() As String Implements IMTADEL.sEMail
        Get
            sEMail = Record.sEMail
        End Get
        Set(ByVal Value As String)
            Record.sEMail = Value
        End Set
    End Property
    Public Property stel() As String Implements IMTADEL.stel
        Get
            ' stel maps to the record's Telephone field.
            stel = Record.Telephone
        End Get
        Set(ByVal Value As String)
            Record.Telephone = Value
        End Set
    End Property
    Public Property sFax() As String Implements IMTADEL.sFax
        Get
            ' sFax maps to the record's Fax field.
            sFax = Record.Fax
        End Get
        Set(ByVal Value As String)
            Record.Fax = Value
        End Set
    End Property
    Public Property sECCode() As String Implements IMTADEL.sECCode
        Get
            sECCode = Record.sECCode
        End Get
        Set(ByVal Value As String)
            Record.sECCode = Value
        End Set
    End Property
    Public Property dFirstUsed() As Integer Implements IMTADEL.dFirstUsed
        Get
            ' dFirstUsed, dLastUsed and lTimesUsed are plain pass-throughs. Nothing here keeps
            ' them consistent with each other or increments lTimesUsed.
            dFirstUsed = Record.dFirstUsed
        End Get
        Set(ByVal Value As Integer)
            Record.dFirstUsed = Value
        End Set
    End Property
    Public Property dLastUsed() As Integer Implements IMTADEL.dLastUsed
        Get
            dLastUsed = Record.dLastUsed
        End Get
        Set(ByVal Value As Integer)
            Record.dLastUsed = Value
        End Set
    End Property
    Public Property lTimesUsed() As Integer Implements IMTADEL.lTimesUsed
        Get
            lTimesUsed = Record.lTimesUsed
        End Get
        Set(ByVal Value As Integer)
            Record.lTimesUsed = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTADEL.sType
        Get
            ' sType is the first argument of SearchByKey0, ahead of sSLCode and sDCode.
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property lUniqueID() As Integer Implements IMTADEL.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTADEL.RecordLengthIsValid
        ' The same check as in the other wrappers: the table's Length must equal the record's
        ' GetPosition, so 200 against 200 gives True.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTADEL.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTADEL Implements IMTADEL.Clone
        Dim cloned As New MTADEL
        ' Copies the raw buffer into the clone's record. The clone's constructor bound that record
        ' to its own DeliveryTable, which is not opened.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTADEL.CRC
        ' Returns what RecordLength reports for the record; no checksum is computed over the field
        ' contents here.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTADEL.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTADEL.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTADEL.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTADEL.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTADEL.Open
        ' Opens with OpenTable rather than OpenForTransaction, passing the same four arguments,
        ' including TrxID.
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
        ' Rebinds whatever the result, so the properties follow the table's current record after
        ' opening.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTADEL.Close
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(sType As String, sSLCode As String, sDCode As String) Implements IMTADEL.SearchByKey0
        ' Arguments go to SetDeliveryKey in the order type, SL code, delivery code. This differs
        ' from the order the properties are declared in, so passing values in property order would
        ' build the wrong key.
        DataFile.SetDeliveryKey(sType, sSLCode, sDCode)
    End Sub
    Public Sub SearchByTypeSLCodeDCode(sType As String, sSLCode As String, sDCode As String) Implements IMTADEL.SearchByTypeSLCodeDCode
        DataFile.SetDeliveryKey(sType, sSLCode, sDCode)
    End Sub
    Public Sub PopulateKey0() Implements IMTADEL.PopulateKey0
        ' Calls SeekByDelivery where the other wrappers call a Set...KeyFromCurrent method. Set
        ' sType, sSLCode and sDCode on the record before calling it.
        DataFile.SeekByDelivery()
    End Sub
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindExact
        ' The result is captured before rebinding, and Record is refreshed even when the search
        ' fails.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindNext
        ' FindNext and FindPrevious move from the table's current position, so they follow a
        ' search that has set one.
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTADEL.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function Update() As Boolean Implements IMTADEL.Update
        ' Record is not rebound, so the properties keep showing the object that was current before
        ' Update.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTADEL.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTADEL) As Boolean Implements IMTADEL.InsertFromSimilarTable
        ' Uses BindRecord where the other wrappers use UseRecord. The table gets a clone of
        ' Table's record, so the caller's object is not the one inserted.
        DataFile.BindRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After the insert, property writes on this instance go to the table's current record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTADEL.Zap
        ' The call goes straight through to the table without rebinding, so the properties still
        ' show the record held before Zap.
        Zap = DataFile.Zap()
    End Function
End Class
