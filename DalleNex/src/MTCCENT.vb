''' <summary>
''' Wraps a CentTableFile table and the CentRecord it returns, so that callers can use
''' company-detail properties instead of the record's own members. Each property forwards to an fd
''' member whose name does not match the property, and sAddr, lSerialNum and lSerialNumUsage take an
''' Index that is passed straight through. Searching works in two steps: SearchByKey0 or
''' PopulateKey0 passes the key to tr, then a Find moves tr and reloads fd with tr.GetRow. Insert
''' hands tr the result of Duplicate on a record's fd through SetRow, then reloads fd.
''' </summary>
Public Class MTCCENT
   Private tr As CentTableFile
   ''' <summary>
   ''' Record the properties act on. It is set from tr.GetRow at construction, after each Find and
   ''' after each Insert, and a clone gets a Duplicate of it instead.
   ''' </summary>
   Friend fd As CentRecord

   '*************************************
   'constructors
   '*************************************
   Public Sub New()
      ' Takes the table's row immediately, so properties are usable before Open. An exception from
      ' either step reaches the caller.
      Try
         tr = New CentTableFile
         fd = tr.GetRow
      Catch ex As Exception
         Throw ex
      End Try
   End Sub

   '*************************************
   'properties
   '*************************************
   '*I*sCompanyName
   Public Property sCompanyName() As String
      Get
         ' Getters call the fd member with no value, and setters call the same member with the
         ' value. Names differ between the two sides, so this property goes to Title; when tracing
         ' a field, follow the fd member, not the property name.
         sCompanyName = fd.Title()
      End Get
      Set(ByVal Value As String)
         fd.Title(Value)
      End Set
   End Property
   '*I*sAddr
   Default Public Property sAddr(ByVal Index As Integer) As String
      Get
         ' As the Default property, indexing an instance, as in table(2), reads or writes this.
         ' Index goes to fd.TextLine unchecked, so its valid range is whatever TextLine accepts.
         sAddr = fd.TextLine(Index)
      End Get
      Set(ByVal Value As String)
         fd.TextLine(Index, Value)
      End Set
   End Property
   '*I*sPostcode
   Public Property sPostcode() As String
      Get
         sPostcode = fd.StartDate()
      End Get
      Set(ByVal Value As String)
         fd.StartDate(Value)
      End Set
   End Property
   '*I*sCountry
   Public Property sCountry() As String
      Get
         sCountry = fd.Address()
      End Get
      Set(ByVal Value As String)
         fd.Address(Value)
      End Set
   End Property
   '*I*sTelNo
   Public Property sTelNo() As String
      Get
         sTelNo = fd.Phone()
      End Get
      Set(ByVal Value As String)
         fd.Phone(Value)
      End Set
   End Property
   '*I*sFax
   Public Property sFax() As String
      Get
         sFax = fd.Fax()
      End Get
      Set(ByVal Value As String)
         fd.Fax(Value)
      End Set
   End Property
   '*I*sEmail
   Public Property sEmail() As String
      Get
         sEmail = fd.Remarks()
      End Get
      Set(ByVal Value As String)
         fd.Remarks(Value)
      End Set
   End Property
   '*I*sWWW
   Public Property sWWW() As String
      Get
         sWWW = fd.Notes()
      End Get
      Set(ByVal Value As String)
         fd.Notes(Value)
      End Set
   End Property
   '*I*sCoRegNum
   Public Property sCoRegNum() As String
      Get
         sCoRegNum = fd.Reference()
      End Get
      Set(ByVal Value As String)
         fd.Reference(Value)
      End Set
   End Property
   '*I*sDUNSNumber
   Public Property sDUNSNumber() As String
      Get
         sDUNSNumber = fd.Code()
      End Get
      Set(ByVal Value As String)
         fd.Code(Value)
      End Set
   End Property
   '*I*lDefNewDataOwner
   Public Property lDefNewDataOwner() As Integer
      Get
         lDefNewDataOwner = fd.Status()
      End Get
      Set(ByVal Value As Integer)
         fd.Status(Value)
      End Set
   End Property
   '*I*lDefNewDataStatus
   Public Property lDefNewDataStatus() As Integer
      Get
         lDefNewDataStatus = fd.Priority()
      End Get
      Set(ByVal Value As Integer)
         fd.Priority(Value)
      End Set
   End Property
   '*I*lDefRestDataOwner
   Public Property lDefRestDataOwner() As Integer
      Get
         lDefRestDataOwner = fd.Category()
      End Get
      Set(ByVal Value As Integer)
         fd.Category(Value)
      End Set
   End Property
   '*I*lDefRestDataStatus
   Public Property lDefRestDataStatus() As Integer
      Get
         lDefRestDataStatus = fd.Flags()
      End Get
      Set(ByVal Value As Integer)
         fd.Flags(Value)
      End Set
   End Property
   '*I*sDefAccess
   Public Property sDefAccess() As String
      Get
         sDefAccess = fd.Body()
      End Get
      Set(ByVal Value As String)
         fd.Body(Value)
      End Set
   End Property
   '*I*sRSSFeedURL
   Public Property sRSSFeedURL() As String
      Get
         sRSSFeedURL = fd.Signature()
      End Get
      Set(ByVal Value As String)
         fd.Signature(Value)
      End Set
   End Property
   '*I*lNextDataFolderSuffix
   Public Property lNextDataFolderSuffix() As Integer
      Get
         lNextDataFolderSuffix = fd.Sequence()
      End Get
      Set(ByVal Value As Integer)
         fd.Sequence(Value)
      End Set
   End Property
   '*I*lSerialNum
   Public Property lSerialNum(ByVal Index As Integer) As Integer
      Get
         ' Indexed like sAddr but not Default, so it must be named. It and lSerialNumUsage take
         ' separate Index arguments against fd.Period and fd.Quota, and nothing here keeps the two
         ' in step.
         lSerialNum = fd.Period(Index)
      End Get
      Set(ByVal Value As Integer)
         fd.Period(Index, Value)
      End Set
   End Property
   '*I*lSerialNumUsage
   Public Property lSerialNumUsage(ByVal Index As Integer) As Integer
      Get
         lSerialNumUsage = fd.Quota(Index)
      End Get
      Set(ByVal Value As Integer)
         fd.Quota(Index, Value)
      End Set
   End Property
   '*I*sGUID
   Public Property sGUID() As String
      Get
         sGUID = fd.Owner()
      End Get
      Set(ByVal Value As String)
         fd.Owner(Value)
      End Set
   End Property
   '*I*lTFBSerialNum
   Public Property lTFBSerialNum() As Integer
      Get
         ' The TFB and TSB serial numbers and their usage counts are four independent integers,
         ' stored through Level, Rank, Version and Limit.
         lTFBSerialNum = fd.Level()
      End Get
      Set(ByVal Value As Integer)
         fd.Level(Value)
      End Set
   End Property
   '*I*lTFBSerialNumUsage
   Public Property lTFBSerialNumUsage() As Integer
      Get
         lTFBSerialNumUsage = fd.Rank()
      End Get
      Set(ByVal Value As Integer)
         fd.Rank(Value)
      End Set
   End Property
   '*I*lTSBSerialNum
   Public Property lTSBSerialNum() As Integer
      Get
         lTSBSerialNum = fd.Version()
      End Get
      Set(ByVal Value As Integer)
         fd.Version(Value)
      End Set
   End Property
   '*I*lTSBSerialNumUsage
   Public Property lTSBSerialNumUsage() As Integer
      Get
         lTSBSerialNumUsage = fd.Limit()
      End Get
      Set(ByVal Value As Integer)
         fd.Limit(Value)
      End Set
   End Property


   '*************************************
   'Base properties and methods
   '*************************************
   Public Function RecordLengthIsValid() As Boolean
      ' True only when the table's Length exactly equals the position fd reports; for example, 120
      ' against 118 gives False.
      RecordLengthIsValid = (tr.Length = fd.GetPosition)
   End Function
   Public Function GetLastError() As Integer
      GetLastError = tr.GetLastError
   End Function
   Public Function Clone() As MTCCENT
      ' Clone here is the function's return variable, not a recursive call. The new instance is
      ' built first, with its own unopened table.
      Clone = New MTCCENT
      ' Replaces the fd that the clone's constructor took from its own tr.GetRow, so afterwards
      ' the clone's fd is not the row its own table returned.
      Clone.fd = fd.Duplicate
   End Function
   ''' <summary>
   ''' Returns the record's buffer checksum, which GetSize computes.
   ''' </summary>
   Public Function CRC() As Integer
      CRC = fd.GetSize
   End Function
   Public ReadOnly Property TableName() As String
      Get
         TableName = tr.TableName
      End Get
   End Property
   Public ReadOnly Property Count() As Integer
      Get
         Count = tr.Count
      End Get
   End Property
   Public ReadOnly Property Length() As Integer
      Get
         Length = tr.Length
      End Get
   End Property
   Public Function ReIndex() As Boolean
      ReIndex = tr.ReIndex
   End Function
   Public Function Open(ByVal DataPath As String, _
          Optional ByVal FileName As String = "", _
          Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
          Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
      ' Arguments are forwarded unchanged, and fd is not reloaded.
      Open = tr.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
   End Function
   Public Function Close() As Boolean
      Close = tr.Close
   End Function

   '*************************************
   'Search methods and properties
   '*************************************
   '*Key*Key0*Key0*
   Public Sub SearchByKey0(ByVal sCompanyName As String)
      ' Key0 is the company name, which sCompanyName stores through fd.Title; SearchByCompanyName
      ' makes the same call. It positions nothing, so a Find must follow.
      tr.SetKey(sCompanyName)
   End Sub
   Public Sub SearchByCompanyName(ByVal sCompanyName As String)
      tr.SetKey(sCompanyName)
   End Sub
   Public Sub PopulateKey0()
      ' Takes no argument, so the key value is left to tr.RefreshKey; fd is not touched.
      tr.RefreshKey()
   End Sub

   '*Navigation methods
   Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      ' Every Find reloads fd with tr.GetRow even when it returns False, so check the result
      ' before reading properties.
      FindLessOrEqual = tr.FindLessOrEqual(LockType)
      fd = tr.GetRow
   End Function
   Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindLessThan = tr.FindLessThan(LockType)
      fd = tr.GetRow
   End Function
   Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindLast = tr.FindLast(LockType)
      fd = tr.GetRow
   End Function
   Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindPrevious = tr.FindPrevious(LockType)
      fd = tr.GetRow
   End Function
   Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindExact = tr.FindExact(LockType)
      fd = tr.GetRow
   End Function
   Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindNext = tr.FindNext(LockType)
      fd = tr.GetRow
   End Function
   Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindFirst = tr.FindFirst(LockType)
      fd = tr.GetRow
   End Function
   Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindNearest = tr.FindNearest(LockType)
      fd = tr.GetRow
   End Function
   Public Function Update() As Boolean
      ' Passes no row to tr and does not reload fd.
      Update = tr.Update()
   End Function

   '*Modify methods
   Public Function Insert() As Boolean
      Insert = InsertFromSimilarTable(Me)
   End Function
   Public Function InsertFromSimilarTable(ByVal Table As MTCCENT) As Boolean
      ' Hands tr the value returned by Table.fd.Duplicate; with Table as Me from Insert, this
      ' instance's own record is the one inserted.
      tr.SetRow(Table.fd.Duplicate)
      InsertFromSimilarTable = tr.Insert
      ' fd is reloaded whatever Insert returned.
      fd = tr.GetRow
   End Function
   Public Function Zap() As Boolean
      ' fd is not reloaded after clearing.
      Zap = tr.Zap
   End Function

End Class
