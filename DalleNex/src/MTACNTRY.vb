''' <summary>
''' Wraps CountryFile behind IMTACNTRY. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class MTACNTRY : Implements IMTACNTRY
    ''' <summary>
    ''' The file object that every member of this class delegates to. It is created once in New and
    ''' never reassigned, so Open, the Search and Find calls, Update and Close all act on the same
    ''' instance.
    ''' </summary>
    Dim DataFile As CountryFile
    ''' <summary>
    ''' Every property getter and setter reads or writes through this reference, which is taken from
    ''' DataFile.CurrentRecord. Open, each Find method and InsertFromSimilarTable reassign it
    ''' afterwards, so the properties keep pointing at the record the file currently holds.
    ''' </summary>
    Friend Record As CountryRecord
    Public Sub New()
        Try
            DataFile = New CountryFile
            ' Record is bound before any Open, so the properties can be used on a fresh instance.
            ' Clone depends on this: it fills a new instance's record without ever opening that
            ' instance's file.
            Record = DataFile.CurrentRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    Public Property sCode() As String Implements IMTACNTRY.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            ' The setters change only the in-memory record. Nothing reaches the file until Update
            ' or Insert is called.
            Record.sCode = Value
        End Set
    End Property
    Public Property sECCode() As String Implements IMTACNTRY.sECCode
        Get
            sECCode = Record.sECCode
        End Get
        Set(ByVal Value As String)
            Record.sECCode = Value
        End Set
    End Property
    Public Property sISCode() As String Implements IMTACNTRY.sISCode
        Get
            sISCode = Record.sISCode
        End Get
        Set(ByVal Value As String)
            Record.sISCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTACNTRY.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sNotes() As String Implements IMTACNTRY.sNotes
        Get
            sNotes = Record.sNotes
        End Get
        Set(ByVal Value As String)
            Record.sNotes = Value
        End Set
    End Property
    Public Property sVATNoMask() As String Implements IMTACNTRY.sVATNoMask
        Get
            sVATNoMask = Record.sVATNoMask
        End Get
        Set(ByVal Value As String)
            Record.sVATNoMask = Value
        End Set
    End Property
    Public Property sECMemberState() As String Implements IMTACNTRY.sECMemberState
        Get
            sECMemberState = Record.sECMemberState
        End Get
        Set(ByVal Value As String)
            Record.sECMemberState = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IMTACNTRY.RecordLengthIsValid
        ' Returns True only when the file's Length equals the record's GetPosition(). For example,
        ' a Length of 120 with a position of 118 gives False.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IMTACNTRY.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IMTACNTRY Implements IMTACNTRY.Clone
        ' New builds its own CountryFile, so the clone shares no file object with this instance,
        ' and the clone's file has not been opened.
        Dim cloned As New MTACNTRY
        ' Only the record buffer is carried over. None of this instance's other DataFile state
        ' reaches the clone.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IMTACNTRY.CRC
        ' Returns the value of Record.GetRecordLength(), not a value computed from the field
        ' contents.
        CRC = Record.GetRecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IMTACNTRY.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTACNTRY.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTACNTRY.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IMTACNTRY.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(DataPath As String, Optional FileName As String = "", Optional OpenMode As DalleNex.btrOpen = DalleNex.btrOpen.Normal, Optional TrxID As DalleNex.TransactionIds = DalleNex.TransactionIds.eTrxNone) As Boolean Implements IMTACNTRY.Open
        ' All four arguments are passed on unchanged. An omitted FileName arrives as "", and an
        ' omitted OpenMode and TrxID arrive as Normal and eTrxNone.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Rebinds Record after opening, so the properties act on the record the opened file now
        ' holds.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Close() As Boolean Implements IMTACNTRY.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByCode both call WriteCountryCode, so they are interchangeable. The
    ''' Find methods take no key argument, so a search value has to be written to DataFile like this
    ''' before calling one of them.
    ''' </summary>
    Public Sub SearchByKey0(sCode As String) Implements IMTACNTRY.SearchByKey0
        DataFile.WriteCountryCode(sCode)
    End Sub
    Public Sub SearchByCode(sCode As String) Implements IMTACNTRY.SearchByCode
        DataFile.WriteCountryCode(sCode)
    End Sub
    ''' <summary>
    ''' Builds key 0 from the sCode already in the current record rather than from an argument. The
    ''' order of use is: set sCode, call this, then call a Find method.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTACNTRY.PopulateKey0
        DataFile.WriteCountryCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Does the same as SearchByECCode. It writes the value for key 1.
    ''' </summary>
    Public Sub SearchByKey1(sECCode As String) Implements IMTACNTRY.SearchByKey1
        DataFile.WriteECCode(sECCode)
    End Sub
    Public Sub SearchByECCode(sECCode As String) Implements IMTACNTRY.SearchByECCode
        DataFile.WriteECCode(sECCode)
    End Sub
    ''' <summary>
    ''' Takes key 1 from the record's current sECCode.
    ''' </summary>
    Public Sub PopulateKey1() Implements IMTACNTRY.PopulateKey1
        DataFile.WriteECCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Does the same as SearchByISCode. It writes the value for key 2.
    ''' </summary>
    Public Sub SearchByKey2(sISCode As String) Implements IMTACNTRY.SearchByKey2
        DataFile.WriteISCode(sISCode)
    End Sub
    Public Sub SearchByISCode(sISCode As String) Implements IMTACNTRY.SearchByISCode
        DataFile.WriteISCode(sISCode)
    End Sub
    Public Sub PopulateKey2() Implements IMTACNTRY.PopulateKey2
        DataFile.WriteISCodeFromRecord()
    End Sub
    ''' <summary>
    ''' Does the same as SearchByName. It writes the value for key 3.
    ''' </summary>
    Public Sub SearchByKey3(sName As String) Implements IMTACNTRY.SearchByKey3
        DataFile.WriteCountryName(sName)
    End Sub
    Public Sub SearchByName(sName As String) Implements IMTACNTRY.SearchByName
        DataFile.WriteCountryName(sName)
    End Sub
    Public Sub PopulateKey3() Implements IMTACNTRY.PopulateKey3
        DataFile.WriteCountryNameFromRecord()
    End Sub
    ''' <summary>
    ''' Key 4 has two parts, member state first and IS code second. Swapping the arguments puts each
    ''' value in the other's slot.
    ''' </summary>
    Public Sub SearchByKey4(sECMemberState As String, sISCode As String) Implements IMTACNTRY.SearchByKey4
        DataFile.WriteECMemberStateAndISCode(sECMemberState, sISCode)
    End Sub
    Public Sub SearchByECMemberStateISCode(sECMemberState As String, sISCode As String) Implements IMTACNTRY.SearchByECMemberStateISCode
        DataFile.WriteECMemberStateAndISCode(sECMemberState, sISCode)
    End Sub
    ''' <summary>
    ''' Takes both parts of key 4 from the current record, so set sECMemberState and sISCode first.
    ''' </summary>
    Public Sub PopulateKey4() Implements IMTACNTRY.PopulateKey4
        DataFile.WriteECMemberStateAndISCodeFromRecord()
    End Sub
    ''' <summary>
    ''' LockType defaults to btrLock.None. Record is rebound whether or not the find succeeds, so
    ''' after a False result the properties show whatever the file now reports as its current
    ''' record.
    ''' </summary>
    Public Function FindExact(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessOrEqual(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLessThan(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindLast(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindPrevious(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Like every Find method here, this returns the file's own result and only rebinds Record
    ''' afterwards. It adds no checks of its own.
    ''' </summary>
    Public Function FindNext(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindFirst(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.CurrentRecord
    End Function
    Public Function FindNearest(Optional LockType As DalleNex.btrLock = btrLock.None) As Boolean Implements IMTACNTRY.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.CurrentRecord
    End Function
    ''' <summary>
    ''' Update does not rebind Record. It writes the record the file currently holds, which is the
    ''' one the setters changed, because Record was last bound to DataFile.CurrentRecord.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTACNTRY.Update
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IMTACNTRY.Insert
        ' Passes Me, so a table's own insert and an insert copied from another table follow one
        ' path.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(Table As MTACNTRY) As Boolean Implements IMTACNTRY.InsertFromSimilarTable
        ' Reads Table.Record directly, which is why Record is Friend. The file is given
        ' Table.Record.Clone rather than Table.Record itself.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' Without this rebinding, Record would still point at the object the file held before
        ' SetRecord. Later setters and Update would then miss the inserted record.
        Record = DataFile.CurrentRecord
    End Function
    Public Function Zap() As Boolean Implements IMTACNTRY.Zap
        ' Zap does not rebind Record, so its fields stay as they were until the next Open, Find or
        ' Insert.
        Zap = DataFile.Zap()
    End Function
End Class
