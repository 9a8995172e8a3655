''' <summary>
''' Wraps DeletionTable behind IMTAPDEL. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTAPDEL : Implements IMTAPDEL
    ''' <summary>
    ''' The table behind every key, find, update, insert and zap call here. It is created per
    ''' instance in New.
    ''' </summary>
    Dim DataFile As DeletionTable
    ''' <summary>
    ''' The properties read and write this object, which is bound in New and then by each Find and
    ''' insert, but not by Open.
    ''' </summary>
    Friend Record As DeliveryRecord
    ''' <summary>
    ''' The record is taken from the new table immediately, so properties can be used on an instance
    ''' that has not been opened. An exception from either line is thrown on to the caller.
    ''' </summary>
    Public Sub New()
        Try
            DataFile = New DeletionTable
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property passes straight through to a field of Record, with no checks on length or
    ''' format.
    ''' </summary>
    Public Property sDCode() As String Implements IMTAPDEL.sDCode
        Get
            sDCode = Record.sDCode
        End Get
        Set(ByVal Value As String)
            Record.sDCode = Value
        End Set
    End Property
    Public Property sSuppCode() As String Implements IMTAPDEL.sSuppCode
        Get
            sSuppCode = Record.sSuppCode
        End Get
        Set(ByVal Value As String)
            Record.sSuppCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTAPDEL.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sPostCode() As String Implements IMTAPDEL.sPostCode
        Get
            sPostCode = Record.sPostCode
        End Get
        Set(ByVal Value As String)
            Record.sPostCode = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTAPDEL.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    Public Property sContact() As String Implements IMTAPDEL.sContact
        Get
            sContact = Record.sContact
        End Get
        Set(ByVal Value As String)
            Record.sContact = Value
        End Set
    End Property
    Public Property sEMail() As String Implements IMTAPDEL.sEMail
        Get
            sEMail = Record.sEMail
        End Get
        Set(ByVal Value As String)
            Record.sEMail = Value
        End Set
    End Property
    ''' <summary>
    ''' The lower-case stel maps to Record.Telephone, and sFax below maps to Record.Fax. These two
    ''' fields have different names on the record.
    ''' </summary>
    Public Property stel() As String Implements IMTAPDEL.stel
        Get
            stel = Record.Telephone
        End Get
        Set(ByVal Value As String)
            Record.Telephone = Value
        End Set
    End Property
    Public Property sFax() As String Implements IMTAPDEL.sFax
        Get
            sFax = Record.Fax
        End Get
        Set(ByVal Value As String)
            Record.Fax = Value
        End Set
    End Property
    Public Property sECCode() As String Implements IMTAPDEL.sECCode
        Get
            sECCode = Record.sECCode
        End Get
        Set(ByVal Value As String)
            Record.sECCode = Value
        End Set
    End Property
    ''' <summary>
    ''' dFirstUsed and dLastUsed are Integers, and lTimesUsed is a plain counter. Nothing in this
    ''' class updates any of them; only the caller sets them.
    ''' </summary>
    Public Property dFirstUsed() As Integer Implements IMTAPDEL.dFirstUsed
        Get
            dFirstUsed = Record.dFirstUsed
        End Get
        Set(ByVal Value As Integer)
            Record.dFirstUsed = Value
        End Set
    End Property
    Public Property dLastUsed() As Integer Implements IMTAPDEL.dLastUsed
        Get
            dLastUsed = Record.dLastUsed
        End Get
        Set(ByVal Value As Integer)
            Record.dLastUsed = Value
        End Set
    End Property
    Public Property lTimesUsed() As Integer Implements IMTAPDEL.lTimesUsed
        Get
            lTimesUsed = Record.lTimesUsed
        End Get
        Set(ByVal Value As Integer)
            Record.lTimesUsed = Value
        End Set
    End Property
    Public Property sType() As String Implements IMTAPDEL.sType
        Get
            sType = Record.sType
        End Get
        Set(ByVal Value As String)
            Record.sType = Value
        End Set
    End Property
    Public Property lUniqueID() As Integer Implements IMTAPDEL.lUniqueID
        Get
            lUniqueID = Record.lUniqueID
        End Get
        Set(ByVal Value As Integer)
            Record.lUniqueID = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns True only when the table's Length is exactly Record.GetPosition(). Any other value
    ''' gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTAPDEL.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTAPDEL.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The new instance owns a separate table that has not been opened, and only the record buffer
    ''' is copied into it with CopyFrom. The clone keeps the field values but needs Open before its
    ''' table can be searched or written.
    ''' </summary>
    Public Function Clone() As IMTAPDEL Implements IMTAPDEL.Clone
        Dim cloned As New MTAPDEL
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTAPDEL.CRC
        ' Unlike the other tables' CRC, this one calls Record.Checksum(). The value depends on
        ' that method, not on any length.
        CRC = Record.Checksum()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTAPDEL.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTAPDEL.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTAPDEL.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTAPDEL.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' Open leaves Record as bound in New. The opened table's record is picked up by the next Find
    ''' or insert.
    ''' </summary>
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As btrOpen = btrOpen.Normal, Optional TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAPDEL.Open
        Open = DataFile.OpenTable(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTAPDEL.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' This table has a single key made of three fields, passed in the order type, DCode, SuppCode.
    ''' SearchByTypeDCodeSuppCode is the same call under a descriptive name.
    ''' </summary>
    Public Sub SearchByKey0(sType As String, sDCode As String, sSuppCode As String) Implements IMTAPDEL.SearchByKey0
        DataFile.PutTypeDCodeSuppCode(sType, sDCode, sSuppCode)
    End Sub
    Public Sub SearchByTypeDCodeSuppCode(sType As String, sDCode As String, sSuppCode As String) Implements IMTAPDEL.SearchByTypeDCodeSuppCode
        DataFile.PutTypeDCodeSuppCode(sType, sDCode, sSuppCode)
    End Sub
    ''' <summary>
    ''' No value is passed, so the key value comes from the table's own WriteTypeDCodeSuppCode.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTAPDEL.PopulateKey0
        DataFile.WriteTypeDCodeSuppCode()
    End Sub
    ''' <summary>
    ''' Find takes only a lock type, so it searches on the three-part key value last put into the
    ''' table. Record is rebound even when the result is False.
    ''' </summary>
    Public Function FindExact(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' FindLast, FindPrevious, FindNext and FindFirst take no key, so their result depends on the
    ''' table's position after earlier calls on this instance.
    ''' </summary>
    Public Function FindLast(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional LockType As btrLock = btrLock.None) As Boolean Implements IMTAPDEL.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    ''' <summary>
    ''' Update passes nothing to the table and writes from its current state. Record stays as bound.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTAPDEL.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTAPDEL.Insert
        ' Inserts through InsertFromSimilarTable, with this instance as the source.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTAPDEL) As Boolean Implements IMTAPDEL.InsertFromSimilarTable
        ' The only thing read from Table is its Record, so Table can be a separate instance. The
        ' table here receives Table.Record.Clone, not the source's own object, and a Nothing Table
        ' raises a NullReferenceException.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' The rebind means later property writes land on this table's record, not on the source
        ' instance's.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IMTAPDEL.Zap
        ' Returns whatever the table's Zap reports. Record is not rebound.
        Zap = DataFile.Zap()
    End Function
End Class
