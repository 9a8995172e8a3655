''' <summary>
''' Wraps a ComTableFile table and its current ComRecord behind three properties, an id, a GUID and
''' a data path, each stored through an fd getter and setter pair. Two keys are offered, the id and
''' the GUID, each set on tr by a SearchBy or PopulateKey call before a Find moves tr and reassigns
''' fd to tr.CurrentRecord. Insert hands tr the result of Copy on a record's fd, then re-reads fd.
''' </summary>
Public Class MTCCOM
   Private tr As ComTableFile
   Friend fd As ComRecord

   '*************************************
   'constructors
   '*************************************
   Public Sub New()
      ' Takes the table's current record at once so properties work before Open. Any exception is
      ' passed on to the caller.
      Try
         tr = New ComTableFile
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
         lUniqueID = fd.GetId()
      End Get
      Set(ByVal Value As Integer)
         fd.SetId(Value)
      End Set
   End Property
   '*I*sGUID
   Public Property sGUID() As String
      Get
         ' sGUID is stored through the record's name setter, which is also what Key1 searches, so
         ' a value read here can be passed straight to SearchByGUID.
         sGUID = fd.GetName()
      End Get
      Set(ByVal Value As String)
         fd.SetName(Value)
      End Set
   End Property
   '*I*sDataPath
   Public Property sDataPath() As String
      Get
         sDataPath = fd.GetDescription()
      End Get
      Set(ByVal Value As String)
         fd.SetDescription(Value)
      End Set
   End Property


   '*************************************
   'Base properties and methods
   '*************************************
   Public Function RecordLengthIsValid() As Boolean
      ' True only on an exact match between tr.Length and the position fd reports.
      RecordLengthIsValid = (tr.Length = fd.GetPosition)
   End Function
   Public Function GetLastError() As Integer
      GetLastError = tr.GetLastError
   End Function
   Public Function Clone() As MTCCOM
      ' Clone is the return variable, and its constructor builds a separate table that is never
      ' opened here.
      Clone = New MTCCOM
      ' Replaces the clone's own fd with the result of fd.Copy, so the clone's record is not the
      ' one its table returned.
      Clone.fd = fd.Copy
   End Function
   Public Function CRC() As Integer
      ' Returns the record's buffer checksum, which GetLength computes.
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
      ' Passes the id to tr without moving; SearchByUniqueID is the same call, and a Find must
      ' follow before fd changes.
      tr.SetIdKey(lUniqueID)
   End Sub
   Public Sub SearchByUniqueID(ByVal lUniqueID As Integer)
      tr.SetIdKey(lUniqueID)
   End Sub
   Public Sub PopulateKey0()
      ' Takes no argument, so the Key0 value is left to tr.
      tr.SetIdKeyFromRecord()
   End Sub
   '*************************************
   '*Key*Key1*Key1*
   Public Sub SearchByKey1(ByVal sGUID As String)
      tr.SetNameKey(sGUID)
   End Sub
   Public Sub SearchByGUID(ByVal sGUID As String)
      tr.SetNameKey(sGUID)
   End Sub
   Public Sub PopulateKey1()
      tr.SetNameKeyFromRecord()
   End Sub

   '*Navigation methods
   Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
      ' Each Find reassigns fd to tr.CurrentRecord even when it returns False.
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
      ' Does not pass fd or reassign it.
      Update = tr.Update()
   End Function

   '*Modify methods
   Public Function Insert() As Boolean
      Insert = InsertFromSimilarTable(Me)
   End Function
   Public Function InsertFromSimilarTable(ByVal Table As MTCCOM) As Boolean
      ' Passes the result of Table.fd.Copy to tr, then inserts; Insert reaches here with Me.
      tr.SetCurrentRecord(Table.fd.Copy)
      InsertFromSimilarTable = tr.Insert
      fd = tr.CurrentRecord
   End Function
   Public Function Zap() As Boolean
      ' fd is left as it was.
      Zap = tr.Zap
   End Function

End Class
