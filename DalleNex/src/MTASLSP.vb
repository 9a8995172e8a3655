''' <summary>
''' Wraps SalespersonTable behind IMTASLSP. Record is Friend so that Clone and
''' InsertFromSimilarTable can reach another instance's record; each Find and Insert rebinds it to
''' the file's current record.
''' </summary>
Public Class MTASLSP : Implements IMTASLSP
    ''' <summary>
    ''' Table object behind every file-level call here; each instance builds its own in the
    ''' constructor, so two MTASLSP objects never share an open file.
    ''' </summary>
    Dim DataFile As SalespersonTable
    ''' <summary>
    ''' Every property getter and setter reads or writes through this reference, so property values
    ''' are those of whichever record was last bound by the constructor, a Find or an Insert.
    ''' </summary>
    Friend Record As SalespersonRecord
    ''' <summary>
    ''' Binds Record before returning, so property access works as soon as the object exists, even
    ''' before Open. Any exception from the table is passed on to the caller, and no instance is
    ''' produced.
    ''' </summary>
    Public Sub New()
        ' Setting a property changes only Record, and no file call is made here; a change reaches
        ' the file only through Update or Insert.
        Try
            DataFile = New SalespersonTable
            Record = DataFile.GetSalespersonRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each scalar property maps one to one onto the same-named field of Record, with no conversion
    ''' or validation in this class.
    ''' </summary>
    Public Property sCode() As String Implements IMTASLSP.sCode
        Get
            sCode = Record.sCode
        End Get
        Set(ByVal Value As String)
            Record.sCode = Value
        End Set
    End Property
    Public Property sName() As String Implements IMTASLSP.sName
        Get
            sName = Record.sName
        End Get
        Set(ByVal Value As String)
            Record.sName = Value
        End Set
    End Property
    Public Property sPostCode() As String Implements IMTASLSP.sPostCode
        Get
            sPostCode = Record.sPostCode
        End Get
        Set(ByVal Value As String)
            Record.sPostCode = Value
        End Set
    End Property
    Public Property sCountry() As String Implements IMTASLSP.sCountry
        Get
            sCountry = Record.sCountry
        End Get
        Set(ByVal Value As String)
            Record.sCountry = Value
        End Set
    End Property
    Public Property sTelephone() As String Implements IMTASLSP.sTelephone
        Get
            sTelephone = Record.sTelephone
        End Get
        Set(ByVal Value As String)
            Record.sTelephone = Value
        End Set
    End Property
    Public Property sMobile() As String Implements IMTASLSP.sMobile
        Get
            sMobile = Record.sMobile
        End Get
        Set(ByVal Value As String)
            Record.sMobile = Value
        End Set
    End Property
    Public Property sEMail() As String Implements IMTASLSP.sEMail
        Get
            sEMail = Record.sEMail
        End Get
        Set(ByVal Value As String)
            Record.sEMail = Value
        End Set
    End Property
    Public Property sAreaCov() As String Implements IMTASLSP.sAreaCov
        Get
            sAreaCov = Record.sAreaCov
        End Get
        Set(ByVal Value As String)
            Record.sAreaCov = Value
        End Set
    End Property
    Public Property sCountryCov() As String Implements IMTASLSP.sCountryCov
        Get
            sCountryCov = Record.sCountryCov
        End Get
        Set(ByVal Value As String)
            Record.sCountryCov = Value
        End Set
    End Property
    Public Property sCalcRate1SM() As String Implements IMTASLSP.sCalcRate1SM
        Get
            sCalcRate1SM = Record.sCalcRate1SM
        End Get
        Set(ByVal Value As String)
            Record.sCalcRate1SM = Value
        End Set
    End Property
    Public Property sCalcRate2SM() As String Implements IMTASLSP.sCalcRate2SM
        Get
            sCalcRate2SM = Record.sCalcRate2SM
        End Get
        Set(ByVal Value As String)
            Record.sCalcRate2SM = Value
        End Set
    End Property
    Public Property sReserved() As String Implements IMTASLSP.sReserved
        Get
            sReserved = Record.sReserved
        End Get
        Set(ByVal Value As String)
            Record.sReserved = Value
        End Set
    End Property
    Public Property sngCommRate1() As Single Implements IMTASLSP.sngCommRate1
        Get
            sngCommRate1 = Record.sngCommRate1
        End Get
        Set(ByVal Value As Single)
            Record.sngCommRate1 = Value
        End Set
    End Property
    Public Property sngCommRate2() As Single Implements IMTASLSP.sngCommRate2
        Get
            sngCommRate2 = Record.sngCommRate2
        End Get
        Set(ByVal Value As Single)
            Record.sngCommRate2 = Value
        End Set
    End Property
    ''' <summary>
    ''' These indexed properties select one slot of Record by the year and period pair, for example
    ''' cSales(Year, Period) reads only that pair's value.
    ''' </summary>
    Public Property cQuota(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTASLSP.cQuota
        Get
            cQuota = Record.cQuota(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cQuota(Year, Period) = Value
        End Set
    End Property
    Public Property cSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTASLSP.cSales
        Get
            cSales = Record.cSales(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cSales(Year, Period) = Value
        End Set
    End Property
    Public Property cCost(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTASLSP.cCost
        Get
            cCost = Record.cCost(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cCost(Year, Period) = Value
        End Set
    End Property
    Public Property cMargin(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTASLSP.cMargin
        Get
            cMargin = Record.cMargin(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cMargin(Year, Period) = Value
        End Set
    End Property
    Public Property cComm(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Decimal Implements IMTASLSP.cComm
        Get
            cComm = Record.cComm(Year, Period)
        End Get
        Set(ByVal Value As Decimal)
            Record.cComm(Year, Period) = Value
        End Set
    End Property
    Public Property sngCommPercSales(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single Implements IMTASLSP.sngCommPercSales
        Get
            sngCommPercSales = Record.sngCommPercSales(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Record.sngCommPercSales(Year, Period) = Value
        End Set
    End Property
    Public Property sngCommPercMargin(ByVal Year As dranovanAccountingYear, ByVal Period As dranovanAccountingPeriod) As Single Implements IMTASLSP.sngCommPercMargin
        Get
            sngCommPercMargin = Record.sngCommPercMargin(Year, Period)
        End Get
        Set(ByVal Value As Single)
            Record.sngCommPercMargin(Year, Period) = Value
        End Set
    End Property
    ''' <summary>
    ''' Year-to-date totals are stored fields in their own right, and nothing in this class derives
    ''' them from the per-period values. Setting cSales for a period therefore leaves cYTDSales
    ''' unchanged.
    ''' </summary>
    Public Property cYTDQuota() As Decimal Implements IMTASLSP.cYTDQuota
        Get
            cYTDQuota = Record.cYTDQuota
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDQuota = Value
        End Set
    End Property
    Public Property cYTDSales() As Decimal Implements IMTASLSP.cYTDSales
        Get
            cYTDSales = Record.cYTDSales
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDSales = Value
        End Set
    End Property
    Public Property cYTDCost() As Decimal Implements IMTASLSP.cYTDCost
        Get
            cYTDCost = Record.cYTDCost
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDCost = Value
        End Set
    End Property
    Public Property cYTDComm() As Decimal Implements IMTASLSP.cYTDComm
        Get
            cYTDComm = Record.cYTDComm
        End Get
        Set(ByVal Value As Decimal)
            Record.cYTDComm = Value
        End Set
    End Property
    ''' <summary>
    ''' True only when the file's Length equals the value from Record.GetPosition(). For example, a
    ''' length of 300 and a position of 300 gives True, while a position of 298 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean Implements IMTASLSP.RecordLengthIsValid
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    ''' <summary>
    ''' Returns the table's last error code, which is the way to learn why a Find, Insert, Update or
    ''' Open returned False.
    ''' </summary>
    Public Function GetLastError() As Integer Implements IMTASLSP.GetLastError
        GetLastError = DataFile.GetLastError()
    End Function
    ''' <summary>
    ''' The clone gets its own table object, not opened and not tied to this file, and only the
    ''' contents of _recordBuffer2 are copied across. Open must be called on the clone before it can
    ''' Find, Update or Insert against a file.
    ''' </summary>
    Public Function Clone() As IMTASLSP Implements IMTASLSP.Clone
        Dim cloned As New MTASLSP
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    ''' <summary>
    ''' The value comes from the record size reported by GetSalespersonRecordSize, not from the
    ''' field contents, so changing property values does not change it.
    ''' </summary>
    Public Function CRC() As Integer Implements IMTASLSP.CRC
        CRC = Record.GetSalespersonRecordSize()
    End Function
    ''' <summary>
    ''' TableName, Count and Length pass straight through to the table object and do not depend on
    ''' Record.
    ''' </summary>
    Public ReadOnly Property TableName() As String Implements IMTASLSP.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IMTASLSP.Count
        Get
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IMTASLSP.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    ''' <summary>
    ''' Returns the table's own success flag unchanged.
    ''' </summary>
    Public Function ReIndex() As Boolean Implements IMTASLSP.ReIndex
        ReIndex = DataFile.ReIndex()
    End Function
    ''' <summary>
    ''' All four arguments go unchanged to OpenWithTransaction. When the optional ones are omitted,
    ''' the defaults are btrOpen.Normal and TransactionIds.eTrxNone.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTASLSP.Open
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
    End Function
    Public Function Close() As Boolean Implements IMTASLSP.Close
        Close = DataFile.Close
    End Function
    ''' <summary>
    ''' SearchByKey0 and SearchByCode are identical: both hand the code to SetSalespersonCode and
    ''' return nothing.
    ''' </summary>
    Public Sub SearchByKey0(ByVal sCode As String) Implements IMTASLSP.SearchByKey0
        DataFile.SetSalespersonCode(sCode)
    End Sub
    Public Sub SearchByCode(ByVal sCode As String) Implements IMTASLSP.SearchByCode
        DataFile.SetSalespersonCode(sCode)
    End Sub
    ''' <summary>
    ''' Calls RefreshSalespersonCode on the table and reads or changes nothing in this class.
    ''' </summary>
    Public Sub PopulateKey0() Implements IMTASLSP.PopulateKey0
        DataFile.RefreshSalespersonCode()
    End Sub
    ''' <summary>
    ''' Each Find returns the table's result and then rebinds Record unconditionally, even when the
    ''' find returns False. After a failed find, the properties show whatever GetSalespersonRecord
    ''' returns at that point.
    ''' </summary>
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindExact
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindPrevious
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTASLSP.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetSalespersonRecord
    End Function
    ''' <summary>
    ''' Unlike Find and Insert, Update does not rebind Record, so the properties keep pointing at
    ''' the same record object after the call.
    ''' </summary>
    Public Function Update() As Boolean Implements IMTASLSP.Update
        Update = DataFile.Update()
    End Function
    ''' <summary>
    ''' Passing Me routes single inserts through the same code as cross-instance inserts.
    ''' </summary>
    Public Function Insert() As Boolean Implements IMTASLSP.Insert
        Insert = InsertFromSimilarTable(Me)
    End Function
    ''' <summary>
    ''' The table receives Table.Record.Clone rather than Table.Record itself. Record is then
    ''' rebound from the table whether or not the insert succeeded. If Table is Nothing, the access
    ''' to Table.Record raises NullReferenceException before anything reaches the file.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTASLSP) As Boolean Implements IMTASLSP.InsertFromSimilarTable
        DataFile.AssignSalespersonRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        Record = DataFile.GetSalespersonRecord
    End Function
    ''' <summary>
    ''' Returns the table's own Zap result. Record is not rebound, so the properties still show the
    ''' last bound record.
    ''' </summary>
    Public Function Zap() As Boolean Implements IMTASLSP.Zap
        Zap = DataFile.Zap()
    End Function
End Class
