''' <summary>
''' Wraps a ControlTable2 table and its ControlRecord behind client and dataset properties, each
''' stored through an fd getter and setter whose name does not match the property. Three keys are
''' offered: a unique id, a client name, and a composite of data GUID plus financial year end. A key
''' is set on tr by a SearchBy or PopulateKey call, then a Find moves tr and reassigns fd to
''' tr.CurrentRecord. Insert hands tr the result of Copy on a record's fd, then re-reads fd; Update
''' and Zap act on tr alone.
''' </summary>
Public Class MTCDATA
   Private tr As ControlTable2
   Friend fd As ControlRecord

   '*************************************
   'constructors
   '*************************************
   Public Sub New()
      Try
         tr = New ControlTable2
         ' The record is taken at construction, so properties are usable before Open. Any
         ' exception from either step is passed on to the caller.
         fd = tr.CurrentRecord
      Catch ex As Exception
         Throw ex
      End Try
   End Sub

   '*************************************
   'properties
   '*************************************
   '*I*lUniqueID
   Public Property lUniqueID() As Integer
      Get
         ' Stored through the serial getter and setter, which is also the value Key0 searches.
         lUniqueID = fd.GetSerial()
      End Get
      Set(ByVal Value As Integer)
         fd.SetSerial(Value)
      End Set
   End Property
   '*I*lStatusID
   Public Property lStatusID() As Integer
      Get
         lStatusID = fd.GetSequence()
      End Get
      Set(ByVal Value As Integer)
         fd.SetSequence(Value)
      End Set
   End Property
   '*I*sClientName
   Public Property sClientName() As String
      Get
         ' sClientName is stored through SetCode and is the Key1 value, so a value read here can
         ' go straight to SearchByClientName.
         sClientName = fd.GetCode()
      End Get
      Set(ByVal Value As String)
         fd.SetCode(Value)
      End Set
   End Property
   '*I*sDataGUID
   Public Property sDataGUID() As String
      Get
         ' sDataGUID, stored through SetTitle, is the first half of Key2.
         sDataGUID = fd.GetTitle()
      End Get
      Set(ByVal Value As String)
         fd.SetTitle(Value)
      End Set
   End Property
   '*I*sWholeAddress
   Public Property sWholeAddress() As String
      Get
         sWholeAddress = fd.GetNotes()
      End Get
      Set(ByVal Value As String)
         fd.SetNotes(Value)
      End Set
   End Property
   '*I*stel
   Public Property stel() As String
      Get
         stel = fd.GetRegion()
      End Get
      Set(ByVal Value As String)
         fd.SetRegion(Value)
      End Set
   End Property
   '*I*sClientVATCntry
   Public Property sClientVATCntry() As String
      Get
         sClientVATCntry = fd.GetShortCode()
      End Get
      Set(ByVal Value As String)
         fd.SetShortCode(Value)
      End Set
   End Property
   '*I*sClientVATNo
   Public Property sClientVATNo() As String
      Get
         sClientVATNo = fd.GetReference()
      End Get
      Set(ByVal Value As String)
         fd.SetReference(Value)
      End Set
   End Property
   '*I*dFinYearEnd
   Public Property dFinYearEnd() As Integer
      Get
         ' This Integer, stored through SetStartYear, is the second half of Key2. It passes
         ' through without conversion.
         dFinYearEnd = fd.GetStartYear()
      End Get
      Set(ByVal Value As Integer)
         fd.SetStartYear(Value)
      End Set
   End Property
   '*I*lAccountantSerial
   Public Property lAccountantSerial() As Integer
      Get
         lAccountantSerial = fd.GetEndYear()
      End Get
      Set(ByVal Value As Integer)
         fd.SetEndYear(Value)
      End Set
   End Property
   '*I*sSourceFolder
   Public Property sSourceFolder() As String
      Get
         sSourceFolder = fd.GetLongText()
      End Get
      Set(ByVal Value As String)
         fd.SetLongText(Value)
      End Set
   End Property
   '*I*lDataFolderSuffix
   Public Property lDataFolderSuffix() As Integer
      Get
         lDataFolderSuffix = fd.GetFlagCount()
      End Get
      Set(ByVal Value As Integer)
         fd.SetFlagCount(Value)
      End Set
   End Property
   '*I*dLastBackUpDate
   Public Property dLastBackUpDate() As Integer
      Get
         ' This date field, like dDateReceived and dFinYearEnd, is held as an Integer, while
         ' dtLastUpdatedOn is a Double; none is converted here.
         dLastBackUpDate = fd.GetMaxLines()
      End Get
      Set(ByVal Value As Integer)
         fd.SetMaxLines(Value)
      End Set
   End Property
   '*I*lCurrentOwnerId
   Public Property lCurrentOwnerId() As Integer
      Get
         lCurrentOwnerId = fd.GetMinLines()
      End Get
      Set(ByVal Value As Integer)
         fd.SetMinLines(Value)
      End Set
   End Property
   '*I*lLastUpdatedByID
   Public Property lLastUpdatedByID() As Integer
      Get
         lLastUpdatedByID = fd.GetPeriodCount()
      End Get
      Set(ByVal Value As Integer)
         fd.SetPeriodCount(Value)
      End Set
   End Property
   '*I*dtLastUpdatedOn
   Public Property dtLastUpdatedOn() As Double
      Get
         dtLastUpdatedOn = fd.GetRate()
      End Get
      Set(ByVal Value As Double)
         fd.SetRate(Value)
      End Set
   End Property
   '*I*lProdVariantID
   Public Property lProdVariantID() As Integer
      Get
         lProdVariantID = fd.GetBaseId()
      End Get
      Set(ByVal Value As Integer)
         fd.SetBaseId(Value)
      End Set
   End Property
   '*I*iDataVerMajor
   Public Property iDataVerMajor() As Short
      Get
         ' The major and minor data versions are separate Shorts, stored through SetMode and
         ' SetFlags, and nothing here compares or combines them.
         iDataVerMajor = fd.GetMode()
      End Get
      Set(ByVal Value As Short)
         fd.SetMode(Value)
      End Set
   End Property
   '*I*iDataVerMinor
   Public Property iDataVerMinor() As Short
      Get
         iDataVerMinor = fd.GetFlags()
      End Get
      Set(ByVal Value As Short)
         fd.SetFlags(Value)
      End Set
   End Property
   '*I*lDataSerial
   Public Property lDataSerial() As Integer
      Get
         lDataSerial = fd.GetLimit()
      End Get
      Set(ByVal Value As Integer)
         fd.SetLimit(Value)
      End Set
   End Property
   '*I*sDataHasPassword
   Public Property sDataHasPassword() As String
      Get
         ' Stored as a String like the other flag-like fields here, and passed through unchanged.
         sDataHasPassword = fd.GetOpenFlag()
      End Get
      Set(ByVal Value As String)
         fd.SetOpenFlag(Value)
      End Set
   End Property
   '*I*sLegacyConverted
   Public Property sLegacyConverted() As String
      Get
         sLegacyConverted = fd.GetCloseFlag()
      End Get
      Set(ByVal Value As String)
         fd.SetCloseFlag(Value)
      End Set
   End Property
   '*I*sClientInactive
   Public Property sClientInactive() As String
      Get
         sClientInactive = fd.GetHoldFlag()
      End Get
      Set(ByVal Value As String)
         fd.SetHoldFlag(Value)
      End Set
   End Property
   '*I*sDataClientPassword
   Public Property sDataClientPassword() As String
      Get
         sDataClientPassword = fd.GetAccountCode()
      End Get
      Set(ByVal Value As String)
         fd.SetAccountCode(Value)
      End Set
   End Property
   '*I*dDateReceived
   Public Property dDateReceived() As Integer
      Get
         dDateReceived = fd.GetCheckNumber()
      End Get
      Set(ByVal Value As Integer)
         fd.SetCheckNumber(Value)
      End Set
   End Property
   '*I*sPacioliClientRefNoX
   Public Property sPacioliClientRefNoX() As String
      Get
         ' sPacioliClientRefNoX and sPacioliClientRefNo are two separate fields, stored through
         ' BankName and Footer, not aliases of one value.
         sPacioliClientRefNoX = fd.GetBankName()
      End Get
      Set(ByVal Value As String)
         fd.SetBankName(Value)
      End Set
   End Property
   '*I*sBriefDatasetDesc
   Public Property sBriefDatasetDesc() As String
      Get
         sBriefDatasetDesc = fd.GetBankAddress()
      End Get
      Set(ByVal Value As String)
         fd.SetBankAddress(Value)
      End Set
   End Property
   '*I*sPacioliClientRefNo
   Public Property sPacioliClientRefNo() As String
      Get
         sPacioliClientRefNo = fd.GetFooter()
      End Get
      Set(ByVal Value As String)
         fd.SetFooter(Value)
      End Set
   End Property


   '*************************************
   'Base properties and methods
   '*************************************
   Public Function RecordLengthIsValid() As Boolean
      ' True only when tr.Length and the position fd reports are exactly equal.
      RecordLengthIsValid = (tr.Length = fd.GetPosition)
   End Function
   Public Function GetLastError() As Integer
      GetLastError = tr.GetLastError
   End Function
   Public Function Clone() As MTCDATA
      ' Clone is the return variable, and the new instance builds its own table, which this method
      ' does not open.
      Clone = New MTCDATA
      ' Replaces the clone's constructor-assigned fd with the result of fd.Copy.
      Clone.fd = fd.Copy
   End Function
   Public Function CRC() As Integer
      ' Returns whatever fd.GetLength gives, unchanged.
      CRC = fd.GetLength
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
      ' Arguments are forwarded unchanged, and fd is not refreshed until a Find runs.
      Open = tr.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
   End Function
   Public Function Close() As Boolean
      Close = tr.Close
   End Function

   '*************************************
   'Search methods and properties
   '*************************************
   '*Key*Key0*Key0*
   Public Sub SearchByKey0(ByVal lUniqueID As Integer)
      ' Passes the id to tr without moving; SearchByUniqueID is identical, and a Find must follow
      ' before fd changes.
      tr.SetFirstIdKey(lUniqueID)
   End Sub
   Public Sub SearchByUniqueID(ByVal lUniqueID As Integer)
      tr.SetFirstIdKey(lUniqueID)
   End Sub
   Public Sub PopulateKey0()
      tr.SetFirstIdKeyFromRecord()
   End Sub
   '*************************************
   '*Key*Key1*Key1*
   Public Sub SearchByKey1(ByVal sClientName As String)
      ' Passes the client name to tr as the Key1 value; SearchByClientName is identical.
      tr.SetNameKey(sClientName)
   End Sub
   Public Sub SearchByClientName(ByVal sClientName As String)
      tr.SetNameKey(sClientName)
   End Sub
   Public Sub PopulateKey1()
      tr.SetNameKeyFromRecord()
   End Sub
   '*************************************
   '*Key*Key2*Key2*
   Public Sub SearchByKey2(ByVal sDataGUID As String, ByVal dFinYearEnd As Integer)
      ' Sends both parts of Key2 in one call, so a composite search needs both the GUID and the
      ' year end together, in this order. SearchByDataGUIDFinYearEnd is identical.
      tr.SetCodeDateKey(sDataGUID, dFinYearEnd)
   End Sub
   Public Sub SearchByDataGUIDFinYearEnd(ByVal sDataGUID As String, ByVal dFinYearEnd As Integer)
      tr.SetCodeDateKey(sDataGUID, dFinYearEnd)
   End Sub
   Public Sub PopulateKey2()
      ' Takes no argument, so both parts of Key2 are left to tr.
      tr.SetCodeDateKeyFromRecord()
   End Sub

   '*Navigation methods
   Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      ' Each Find reassigns fd to tr.CurrentRecord whatever the result, so check the Boolean
      ' before reading fields.
      FindLessOrEqual = tr.FindLessOrEqual(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindLessThan = tr.FindLessThan(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindLast = tr.FindLast(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindPrevious = tr.FindPrevious(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindExact = tr.FindExact(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindNext = tr.FindNext(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindFirst = tr.FindFirst(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      FindNearest = tr.FindNearest(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function Update() As Boolean
      ' Passes no record and does not reassign fd.
      Update = tr.Update()
   End Function

   '*Modify methods
   Public Function Insert() As Boolean
      Insert = InsertFromSimilarTable(Me)
   End Function
   Public Function InsertFromSimilarTable(ByVal Table As MTCDATA) As Boolean
      ' Passes the result of Table.fd.Copy to tr; with Me from Insert, this instance's own record
      ' is inserted.
      tr.SetCurrentRecord(Table.fd.Copy)
      InsertFromSimilarTable = tr.Insert
      ' fd is reassigned whether or not the insert succeeded.
      fd = tr.CurrentRecord
   End Function
   Public Function Zap() As Boolean
      ' fd is not reassigned after clearing.
      Zap = tr.Zap
   End Function

End Class
