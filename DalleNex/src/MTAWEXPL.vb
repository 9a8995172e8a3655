''' <summary>
''' Exposes one record of an ExplTableFile table through the IMTAWEXPL interface, keeping the table
''' object in tr and the record being worked on in fd. Every field property reads or writes fd
''' directly, while opening, closing, counting, reindexing and clearing are handed straight to tr. A
''' search takes two calls in order: first a SearchBy or PopulateKey method passes a key value to tr
''' without moving or touching fd, then a Find method moves tr and reassigns fd to tr.CurrentRecord.
''' Insert hands tr the result of Clone on a record's fd, then re-reads fd from tr.
''' </summary>
Public Class MTAWEXPL
   Implements IMTAWEXPL

   ''' <summary>
   ''' Every file operation in this class goes through this one table object. It is created once in
   ''' the constructor and never replaced, so Open, the key methods, the Find methods, Insert and
   ''' Update all act on the same instance.
   ''' </summary>
   Private tr As ExplTableFile
   ''' <summary>
   ''' Holds the record that the properties read and write. It is Friend so that Clone and
   ''' InsertFromSimilarTable can reach another instance's record. It is reassigned after every Find
   ''' and every Insert, so a reference taken from it earlier may no longer be the object this
   ''' instance uses.
   ''' </summary>
   Friend fd As ExplRecord

   '*************************************
   'constructors
   '*************************************
   Public Sub New()
      ' Builds the table and takes its current record at once, so property access works on a new
      ' instance before Open or any Find has run. An exception from either step is passed on to
      ' the caller, so a failed construction yields no instance.
      Try
         tr = New ExplTableFile
         fd = tr.CurrentRecord
      Catch ex As Exception
         Throw ex
      End Try
   End Sub

   '*************************************
   'properties
   '*************************************
   '*I*sUniqueID
   Public Property sUniqueID() As String Implements IMTAWEXPL.sUniqueID
      Get
         ' Getters read fd at the moment of the call, so after a Find they return whatever record
         ' that Find reassigned fd to. fd is reassigned even when Find returns False, so check the
         ' Find result before trusting any field read here.
         sUniqueID = fd.sUniqueID
      End Get
      Set(ByVal Value As String)
         ' Setters change fd only and call nothing on tr; of the methods in this class, only
         ' Insert and InsertFromSimilarTable pass fd's contents to tr.
         fd.sUniqueID = Value
      End Set
   End Property
   '*I*lStatusCode
   Public Property lStatusCode() As Integer Implements IMTAWEXPL.lStatusCode
      Get
         lStatusCode = fd.lStatusCode
      End Get
      Set(ByVal Value As Integer)
         fd.lStatusCode = Value
      End Set
   End Property
   '*I*sType
   Public Property sType() As String Implements IMTAWEXPL.sType
      Get
         sType = fd.sType
      End Get
      Set(ByVal Value As String)
         fd.sType = Value
      End Set
   End Property
   '*I*lOrderNumber
   Public Property lOrderNumber() As Integer Implements IMTAWEXPL.lOrderNumber
      Get
         lOrderNumber = fd.lOrderNumber
      End Get
      Set(ByVal Value As Integer)
         fd.lOrderNumber = Value
      End Set
   End Property
   '*I*PrintLetterFlag
   Public Property PrintLetterFlag() As Short Implements IMTAWEXPL.PrintLetterFlag
      Get
         ' Flag-like fields here are Short, not Boolean, and any Short value is stored unchanged;
         ' this class does not limit them to particular values.
         PrintLetterFlag = fd.PrintLetterFlag
      End Get
      Set(ByVal Value As Short)
         fd.PrintLetterFlag = Value
      End Set
   End Property
   '*I*lLetter
   Public Property lLetter() As Integer Implements IMTAWEXPL.lLetter
      Get
         lLetter = fd.lLetter
      End Get
      Set(ByVal Value As Integer)
         fd.lLetter = Value
      End Set
   End Property
   '*I*sCustomerCode
   Public Property sCustomerCode() As String Implements IMTAWEXPL.sCustomerCode
      Get
         sCustomerCode = fd.sCustomerCode
      End Get
      Set(ByVal Value As String)
         fd.sCustomerCode = Value
      End Set
   End Property
   '*I*sUserName
   Public Property sUserName() As String Implements IMTAWEXPL.sUserName
      Get
         sUserName = fd.sUserName
      End Get
      Set(ByVal Value As String)
         fd.sUserName = Value
      End Set
   End Property
   '*I*sCompanyName
   Public Property sCompanyName() As String Implements IMTAWEXPL.sCompanyName
      Get
         sCompanyName = fd.sCompanyName
      End Get
      Set(ByVal Value As String)
         fd.sCompanyName = Value
      End Set
   End Property
   '*I*sAddress1
   Public Property sAddress1() As String Implements IMTAWEXPL.sAddress1
      Get
         sAddress1 = fd.sAddress1
      End Get
      Set(ByVal Value As String)
         fd.sAddress1 = Value
      End Set
   End Property
   '*I*sAddress2
   Public Property sAddress2() As String Implements IMTAWEXPL.sAddress2
      Get
         sAddress2 = fd.sAddress2
      End Get
      Set(ByVal Value As String)
         fd.sAddress2 = Value
      End Set
   End Property
   '*I*sAddress3
   Public Property sAddress3() As String Implements IMTAWEXPL.sAddress3
      Get
         sAddress3 = fd.sAddress3
      End Get
      Set(ByVal Value As String)
         fd.sAddress3 = Value
      End Set
   End Property
   '*I*sAddress4
   Public Property sAddress4() As String Implements IMTAWEXPL.sAddress4
      Get
         sAddress4 = fd.sAddress4
      End Get
      Set(ByVal Value As String)
         fd.sAddress4 = Value
      End Set
   End Property
   '*I*sPostCode
   Public Property sPostCode() As String Implements IMTAWEXPL.sPostCode
      Get
         sPostCode = fd.sPostCode
      End Get
      Set(ByVal Value As String)
         fd.sPostCode = Value
      End Set
   End Property
   '*I*sCountry
   Public Property sCountry() As String Implements IMTAWEXPL.sCountry
      Get
         sCountry = fd.sCountry
      End Get
      Set(ByVal Value As String)
         fd.sCountry = Value
      End Set
   End Property
   '*I*lSerialNumber
   Public Property lSerialNumber() As Integer Implements IMTAWEXPL.lSerialNumber
      Get
         lSerialNumber = fd.lSerialNumber
      End Get
      Set(ByVal Value As Integer)
         fd.lSerialNumber = Value
      End Set
   End Property
   '*I*lLevel
   Public Property lLevel() As Integer Implements IMTAWEXPL.lLevel
      Get
         lLevel = fd.lLevel
      End Get
      Set(ByVal Value As Integer)
         fd.lLevel = Value
      End Set
   End Property
   '*I*dLetterDate
   Public Property dLetterDate() As Double Implements IMTAWEXPL.dLetterDate
      Get
         ' Date fields travel as Double and pass through without conversion or range checks, in
         ' both directions.
         dLetterDate = fd.dLetterDate
      End Get
      Set(ByVal Value As Double)
         fd.dLetterDate = Value
      End Set
   End Property
   '*I*lProductType
   Public Property lProductType() As Integer Implements IMTAWEXPL.lProductType
      Get
         lProductType = fd.lProductType
      End Get
      Set(ByVal Value As Integer)
         fd.lProductType = Value
      End Set
   End Property
   '*I*dExpiryDate
   Public Property dExpiryDate() As Double Implements IMTAWEXPL.dExpiryDate
      Get
         dExpiryDate = fd.dExpiryDate
      End Get
      Set(ByVal Value As Double)
         fd.dExpiryDate = Value
      End Set
   End Property
   '*I*bIsMultiUser
   Public Property bIsMultiUser() As Short Implements IMTAWEXPL.bIsMultiUser
      Get
         bIsMultiUser = fd.bIsMultiUser
      End Get
      Set(ByVal Value As Short)
         fd.bIsMultiUser = Value
      End Set
   End Property
   '*I*bIsMultiCompany
   Public Property bIsMultiCompany() As Short Implements IMTAWEXPL.bIsMultiCompany
      Get
         bIsMultiCompany = fd.bIsMultiCompany
      End Get
      Set(ByVal Value As Short)
         fd.bIsMultiCompany = Value
      End Set
   End Property
   '*I*lRenewalYear
   Public Property lRenewalYear() As Integer Implements IMTAWEXPL.lRenewalYear
      Get
         lRenewalYear = fd.lRenewalYear
      End Get
      Set(ByVal Value As Integer)
         fd.lRenewalYear = Value
      End Set
   End Property
   '*I*cNetAmount
   Public Property cNetAmount() As Decimal Implements IMTAWEXPL.cNetAmount
      Get
         ' cNetAmount and cTotAmount are stored independently as Decimal; nothing in this class
         ' derives one from the other or checks that they agree.
         cNetAmount = fd.cNetAmount
      End Get
      Set(ByVal Value As Decimal)
         fd.cNetAmount = Value
      End Set
   End Property
   '*I*cTotAmount
   Public Property cTotAmount() As Decimal Implements IMTAWEXPL.cTotAmount
      Get
         cTotAmount = fd.cTotAmount
      End Get
      Set(ByVal Value As Decimal)
         fd.cTotAmount = Value
      End Set
   End Property
   '*I*bFlag1
   Public Property bFlag1() As Short Implements IMTAWEXPL.bFlag1
      Get
         bFlag1 = fd.bFlag1
      End Get
      Set(ByVal Value As Short)
         fd.bFlag1 = Value
      End Set
   End Property
   '*I*bFlag2
   Public Property bFlag2() As Short Implements IMTAWEXPL.bFlag2
      Get
         bFlag2 = fd.bFlag2
      End Get
      Set(ByVal Value As Short)
         fd.bFlag2 = Value
      End Set
   End Property
   '*I*bFlag3
   Public Property bFlag3() As Short Implements IMTAWEXPL.bFlag3
      Get
         bFlag3 = fd.bFlag3
      End Get
      Set(ByVal Value As Short)
         fd.bFlag3 = Value
      End Set
   End Property
   '*I*bFlag4
   Public Property bFlag4() As Short Implements IMTAWEXPL.bFlag4
      Get
         bFlag4 = fd.bFlag4
      End Get
      Set(ByVal Value As Short)
         fd.bFlag4 = Value
      End Set
   End Property
   '*I*bFlag5
   Public Property bFlag5() As Short Implements IMTAWEXPL.bFlag5
      Get
         bFlag5 = fd.bFlag5
      End Get
      Set(ByVal Value As Short)
         fd.bFlag5 = Value
      End Set
   End Property
   '*I*bFlag6
   Public Property bFlag6() As Short Implements IMTAWEXPL.bFlag6
      Get
         bFlag6 = fd.bFlag6
      End Get
      Set(ByVal Value As Short)
         fd.bFlag6 = Value
      End Set
   End Property
   '*I*bFlag7
   Public Property bFlag7() As Short Implements IMTAWEXPL.bFlag7
      Get
         bFlag7 = fd.bFlag7
      End Get
      Set(ByVal Value As Short)
         fd.bFlag7 = Value
      End Set
   End Property
   '*I*bFlag8
   Public Property bFlag8() As Short Implements IMTAWEXPL.bFlag8
      Get
         bFlag8 = fd.bFlag8
      End Get
      Set(ByVal Value As Short)
         fd.bFlag8 = Value
      End Set
   End Property
   '*I*bFlag9
   Public Property bFlag9() As Short Implements IMTAWEXPL.bFlag9
      Get
         bFlag9 = fd.bFlag9
      End Get
      Set(ByVal Value As Short)
         fd.bFlag9 = Value
      End Set
   End Property
   '*I*bFlag10
   Public Property bFlag10() As Short Implements IMTAWEXPL.bFlag10
      Get
         bFlag10 = fd.bFlag10
      End Get
      Set(ByVal Value As Short)
         fd.bFlag10 = Value
      End Set
   End Property
   '*I*bFlag11
   Public Property bFlag11() As Short Implements IMTAWEXPL.bFlag11
      Get
         bFlag11 = fd.bFlag11
      End Get
      Set(ByVal Value As Short)
         fd.bFlag11 = Value
      End Set
   End Property
   '*I*bCompleteFlag
   Public Property bCompleteFlag() As Short Implements IMTAWEXPL.bCompleteFlag
      Get
         ' This field is also the Key1 value, and SearchByCompleteFlag takes the same Short type,
         ' so a value read here can be passed straight to it.
         bCompleteFlag = fd.bCompleteFlag
      End Get
      Set(ByVal Value As Short)
         fd.bCompleteFlag = Value
      End Set
   End Property
   '*I*lLastError
   Public Property lLastError() As Integer Implements IMTAWEXPL.lLastError
      Get
         ' This record field is also the Key2 value. It is distinct from GetLastError, which asks
         ' tr and never reads fd, so the two can return different numbers.
         lLastError = fd.lLastError
      End Get
      Set(ByVal Value As Integer)
         fd.lLastError = Value
      End Set
   End Property


   '*************************************
   'Base properties and methods
   '*************************************
   Public Function RecordLengthIsValid() As Boolean Implements IMTAWEXPL.RecordLengthIsValid
      ' True only when the table's Length equals the position fd reports. For example, a Length of
      ' 200 against a position of 200 gives True, while a position of 198 or 202 gives False; the
      ' comparison is exact in both directions.
      RecordLengthIsValid = (tr.Length = fd.GetPosition)
   End Function
   Public Function GetLastError() As Integer Implements IMTAWEXPL.GetLastError
      ' Comes from tr, not from the lLastError field of fd.
      GetLastError = tr.GetLastError
   End Function
   Public Function Clone() As IMTAWEXPL Implements IMTAWEXPL.Clone
      ' The new instance builds its own ExplTableFile in its constructor, and this method never
      ' opens it, so the clone carries record values but no open table.
      Dim NewTable As New MTAWEXPL
      ' Copies this record's buffer into the record the new instance took from its own table at
      ' construction. The clone's fd therefore stays the object its own tr returned, unlike Clone
      ' in MTCCENT, MTCCOM and MTCDATA, which replace the clone's fd outright.
      NewTable.fd._recordBuffer2.CopyFrom(fd._recordBuffer2)
      Clone = NewTable
   End Function
   Public Function CRC() As Integer Implements IMTAWEXPL.CRC
      ' Returns the record's buffer checksum, which GetSize computes.
      CRC = fd.GetSize
   End Function
   Public ReadOnly Property TableName() As String Implements IMTAWEXPL.TableName
      Get
         TableName = tr.TableName
      End Get
   End Property
   Public ReadOnly Property Count() As Integer Implements IMTAWEXPL.Count
      Get
         ' Read from tr on every access and never cached, so it follows the table's state at the
         ' time of the call.
         Count = tr.Count
      End Get
   End Property
   Public ReadOnly Property Length() As Integer Implements IMTAWEXPL.Length
      Get
         ' This is the same Length that RecordLengthIsValid compares with the position fd reports.
         Length = tr.Length
      End Get
   End Property
   Public Function ReIndex() As Boolean Implements IMTAWEXPL.ReIndex
      ' Forwarded unchanged; fd is not reassigned afterwards, so it keeps the record it held
      ' before the call.
      ReIndex = tr.ReIndex
   End Function
   Public Function Open(ByVal DataPath As String, _
          Optional ByVal FileName As String = "", _
          Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
          Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IMTAWEXPL.Open
      ' Optional arguments reach tr exactly as given, or as their declared defaults when left out.
      ' fd is not reassigned here, so it still holds the record from construction or from the last
      ' Find until another Find runs.
      Open = tr.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
   End Function
   Public Function Close() As Boolean Implements IMTAWEXPL.Close
      ' fd is not touched here, so the object it refers to stays the same after the table is
      ' closed.
      Close = tr.Close
   End Function

   '*************************************
   'Search methods and properties
   '*************************************
   '*Key*Key0*Key0*
   Public Sub SearchByKey0(ByVal sUniqueID As String) Implements IMTAWEXPL.SearchByKey0
      ' Passes the key value to tr and moves nothing, so a Find call must follow before fd
      ' changes. SearchByUniqueID makes the identical call, so either name can be used.
      tr.WriteUniqueId(sUniqueID)
   End Sub
   Public Sub SearchByUniqueID(ByVal sUniqueID As String) Implements IMTAWEXPL.SearchByUniqueID
      tr.WriteUniqueId(sUniqueID)
   End Sub
   Public Sub PopulateKey0() Implements IMTAWEXPL.PopulateKey0
      ' Takes no argument and calls the FromRecord form, so the Key0 value is left to tr instead
      ' of coming from the caller. Like the search methods, it neither moves nor reassigns fd.
      tr.WriteUniqueIdFromRecord()
   End Sub
   '*************************************
   '*Key*Key1*Key1*
   Public Sub SearchByKey1(ByVal bCompleteFlag As Short) Implements IMTAWEXPL.SearchByKey1
      ' Key1 uses the Short complete flag; SearchByCompleteFlag below makes the identical call.
      tr.WriteCompleteFlag(bCompleteFlag)
   End Sub
   Public Sub SearchByCompleteFlag(ByVal bCompleteFlag As Short) Implements IMTAWEXPL.SearchByCompleteFlag
      tr.WriteCompleteFlag(bCompleteFlag)
   End Sub
   Public Sub PopulateKey1() Implements IMTAWEXPL.PopulateKey1
      tr.WriteCompleteFlagFromRecord()
   End Sub
   '*************************************
   '*Key*Key2*Key2*
   Public Sub SearchByKey2(ByVal lLastError As Integer) Implements IMTAWEXPL.SearchByKey2
      ' Key2 uses the Integer last-error field; SearchByLastError below makes the identical call.
      tr.WriteLastError(lLastError)
   End Sub
   Public Sub SearchByLastError(ByVal lLastError As Integer) Implements IMTAWEXPL.SearchByLastError
      tr.WriteLastError(lLastError)
   End Sub
   Public Sub PopulateKey2() Implements IMTAWEXPL.PopulateKey2
      tr.WriteLastErrorFromRecord()
   End Sub
   '*************************************
   '*Key*Key3*Key3*
   Public Sub SearchByKey3(ByVal sCustomerCode As String) Implements IMTAWEXPL.SearchByKey3
      ' Key3 uses the customer code string; SearchByCustomerCode below makes the identical call.
      tr.WriteCustomerCode(sCustomerCode)
   End Sub
   Public Sub SearchByCustomerCode(ByVal sCustomerCode As String) Implements IMTAWEXPL.SearchByCustomerCode
      tr.WriteCustomerCode(sCustomerCode)
   End Sub
   Public Sub PopulateKey3() Implements IMTAWEXPL.PopulateKey3
      tr.WriteCustomerCodeFromRecord()
   End Sub

   '*Navigation methods
   Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindLessOrEqual
      ' Each Find returns tr's result and then reassigns fd to tr.CurrentRecord whether that
      ' result is True or False. LockType defaults to btrLock.None and is passed on unchanged.
      FindLessOrEqual = tr.FindLessOrEqual(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindLessThan
      FindLessThan = tr.FindLessThan(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindLast
      FindLast = tr.FindLast(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindPrevious
      FindPrevious = tr.FindPrevious(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindExact
      FindExact = tr.FindExact(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindNext
      ' Steps from tr's current position rather than from a fresh key, and fd is re-read exactly
      ' as in FindLessOrEqual.
      FindNext = tr.FindNext(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindFirst
      FindFirst = tr.FindFirst(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IMTAWEXPL.FindNearest
      FindNearest = tr.FindNearest(LockType)
      fd = tr.CurrentRecord
   End Function
   Public Function Update() As Boolean Implements IMTAWEXPL.Update
      ' Passes no record to tr and does not reassign fd, unlike Insert, so what gets written is
      ' decided entirely inside tr.Update.
      Update = tr.Update()
   End Function

   '*Modify methods
   Public Function Insert() As Boolean Implements IMTAWEXPL.Insert
      ' Passing Me sends this instance's own record down the same path that InsertFromSimilarTable
      ' uses for another instance.
      Insert = InsertFromSimilarTable(Me)
   End Function
   Public Function InsertFromSimilarTable(ByVal Table As MTAWEXPL) As Boolean Implements IMTAWEXPL.InsertFromSimilarTable
      ' Hands tr the value returned by Table.fd.Clone, not Table.fd itself. Table is typed as
      ' MTAWEXPL rather than IMTAWEXPL because fd is Friend and can only be reached on the class.
      tr.SetRecord(Table.fd.Clone)
      InsertFromSimilarTable = tr.Insert
      ' fd is reassigned whether or not the insert succeeded. When Table is Me, fd may therefore
      ' stop being the object that was cloned.
      fd = tr.CurrentRecord
   End Function
   Public Function Zap() As Boolean Implements IMTAWEXPL.Zap
      ' fd is not reassigned, so it keeps the record it held before the call.
      Zap = tr.Zap
   End Function

End Class
