''' <summary>
''' Stores a user profile in a MasterRecord buffer backed by a MasterTable object. It exposes
''' thirty-two field properties, each mapped onto one generic record slot whose name usually differs
''' from the property, so the getter and setter pairs show which slot holds what. Profiles are found
''' by user id (key 0) or user name (key 1). SearchBy and PopulateKey calls set key values on the
''' table object, and each Find or insert then reloads ProfileRecord from the table. Open, Close,
''' Count, ReIndex, Update and Zap forward to the table object.
''' </summary>
Public Class MTCUPF
    
    ''' <summary>
    ''' Created in the constructor; every search, find and housekeeping call goes through it.
    ''' </summary>
    Private d_MTCUPF As MasterTable
    ''' <summary>
    ''' Current profile. Each property reads or writes one slot of it, and it is reloaded from the
    ''' table after every Find and insert.
    ''' </summary>
    Friend ProfileRecord As MasterRecord
    
    Public Sub New()
        MyBase.New()
        
        Try
            d_MTCUPF = New MasterTable
            ProfileRecord = d_MTCUPF.GetRecord()

        Catch ex As Exception
            Throw ex
        End Try
        
    End Sub

    ''' <summary>
    ''' The user id lives in the Key slot and is the value key 0 searches on.
    ''' </summary>
    Public Property lUserId As Integer
        Get
            Return ProfileRecord.GetKey()
        End Get
        Set(value As Integer)
            ProfileRecord.SetKey(value)
        End Set
    End Property

    ''' <summary>
    ''' The user name is held in the Code slot and is the key 1 search value.
    ''' </summary>
    Public Property sUserName As String
        Get
            Return ProfileRecord.GetCode()
        End Get
        Set(value As String)
            ProfileRecord.SetCode(value)
        End Set
    End Property

    Public Property sFirstName As String
        Get
            Return ProfileRecord.GetName()
        End Get
        Set(value As String)
            ProfileRecord.SetName(value)
        End Set
    End Property

    ''' <summary>
    ''' The last name goes in the Address slot and the first name in the Name slot above. Keep that
    ''' pairing in any code that reads the record directly.
    ''' </summary>
    Public Property sLastName As String
        Get
            Return ProfileRecord.GetAddress()
        End Get
        Set(value As String)
            ProfileRecord.SetAddress(value)
        End Set
    End Property

    ''' <summary>
    ''' The email address is kept in the record's Notes slot.
    ''' </summary>
    Public Property sEmail As String
        Get
            Return ProfileRecord.GetNotes()
        End Get
        Set(value As String)
            ProfileRecord.SetNotes(value)
        End Set
    End Property

    ''' <summary>
    ''' sSPVRights opens the run of string flags stored in slots FlagA through FlagO, fifteen in all
    ''' across this class. None is checked or converted here, so the caller decides their values.
    ''' </summary>
    Public Property sSPVRights As String
        Get
            Return ProfileRecord.GetFlagA()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagA(value)
        End Set
    End Property

    ''' <summary>
    ''' The password string goes to the Reference slot exactly as passed. Whether it is encrypted is
    ''' recorded separately in sIsPasswordEncrypted (FlagC), which this class does not set by
    ''' itself.
    ''' </summary>
    Public Property sPassword As String
        Get
            Return ProfileRecord.GetReference()
        End Get
        Set(value As String)
            ProfileRecord.SetReference(value)
        End Set
    End Property

    Public Property sPwdReqd As String
        Get
            Return ProfileRecord.GetFlagB()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagB(value)
        End Set
    End Property

    Public Property sIsPasswordEncrypted As String
        Get
            Return ProfileRecord.GetFlagC()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagC(value)
        End Set
    End Property

    Public Property sAllowClearUserLogin As String
        Get
            Return ProfileRecord.GetFlagD()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagD(value)
        End Set
    End Property

    ''' <summary>
    ''' Login attempts are stored as an Integer in the Count slot; nothing here increments or resets
    ''' it.
    ''' </summary>
    Public Property lLoginAttempts As Integer
        Get
            Return ProfileRecord.GetCount()
        End Get
        Set(value As Integer)
            ProfileRecord.SetCount(value)
        End Set
    End Property

    ''' <summary>
    ''' A Short held in the ShortValue slot, separate from the ShortB slot used by
    ''' iGridAlwaysSortBy.
    ''' </summary>
    Public Property iPasswordStrength As Short
        Get
            Return ProfileRecord.GetShortValue()
        End Get
        Set(value As Short)
            ProfileRecord.SetShortValue(value)
        End Set
    End Property

    Public Property sLocked As String
        Get
            Return ProfileRecord.GetFlagE()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagE(value)
        End Set
    End Property

    Public Property sLoggedIn As String
        Get
            Return ProfileRecord.GetFlagF()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagF(value)
        End Set
    End Property

    Public Property sAccess As String
        Get
            Return ProfileRecord.GetRemarks()
        End Get
        Set(value As String)
            ProfileRecord.SetRemarks(value)
        End Set
    End Property

    Public Property sCurrentWorkstationName As String
        Get
            Return ProfileRecord.GetTitle()
        End Get
        Set(value As String)
            ProfileRecord.SetTitle(value)
        End Set
    End Property

    ''' <summary>
    ''' The last login date is held as a Double in the Amount slot; any date conversion is left to
    ''' the caller.
    ''' </summary>
    Public Property dLastLoginDate As Double
        Get
            Return ProfileRecord.GetAmount()
        End Get
        Set(value As Double)
            ProfileRecord.SetAmount(value)
        End Set
    End Property

    ''' <summary>
    ''' The Category slot holds the last login GUID string.
    ''' </summary>
    Public Property sLastLoginGuid As String
        Get
            Return ProfileRecord.GetCategory()
        End Get
        Set(value As String)
            ProfileRecord.SetCategory(value)
        End Set
    End Property

    Public Property sShowRSSOnStartup As String
        Get
            Return ProfileRecord.GetFlagG()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagG(value)
        End Set
    End Property

    Public Property sRSSCheckFeed As String
        Get
            Return ProfileRecord.GetFlagH()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagH(value)
        End Set
    End Property

    ''' <summary>
    ''' Held as a single Short in the SmallNumber slot; this class reads and writes it whole.
    ''' </summary>
    Public Property iRSSFilterFlags As Short
        Get
            Return ProfileRecord.GetSmallNumber()
        End Get
        Set(value As Short)
            ProfileRecord.SetSmallNumber(value)
        End Set
    End Property

    Public Property lRSSLastItemID As Integer
        Get
            Return ProfileRecord.GetSequence()
        End Get
        Set(value As Integer)
            ProfileRecord.SetSequence(value)
        End Set
    End Property

    ''' <summary>
    ''' The news-item time is a Double stored in the Rate slot.
    ''' </summary>
    Public Property dblRSSLatestNewsItemTime As Double
        Get
            Return ProfileRecord.GetRate()
        End Get
        Set(value As Double)
            ProfileRecord.SetRate(value)
        End Set
    End Property

    ''' <summary>
    ''' Stored in the Total slot as an Integer.
    ''' </summary>
    Public Property lRSSCheckIntervalID As Integer
        Get
            Return ProfileRecord.GetTotal()
        End Get
        Set(value As Integer)
            ProfileRecord.SetTotal(value)
        End Set
    End Property

    Public Property sGridCollapseClientGroups As String
        Get
            Return ProfileRecord.GetFlagI()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagI(value)
        End Set
    End Property

    Public Property sGridShowMyClientsOnly As String
        Get
            Return ProfileRecord.GetFlagJ()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagJ(value)
        End Set
    End Property

    Public Property sGridSortOrder As String
        Get
            Return ProfileRecord.GetFlagK()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagK(value)
        End Set
    End Property

    Public Property sGridAlwaysSort As String
        Get
            Return ProfileRecord.GetFlagL()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagL(value)
        End Set
    End Property

    Public Property iGridAlwaysSortBy As Short
        Get
            Return ProfileRecord.GetShortB()
        End Get
        Set(value As Short)
            ProfileRecord.SetShortB(value)
        End Set
    End Property

    Public Property sShowUserList As String
        Get
            Return ProfileRecord.GetFlagM()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagM(value)
        End Set
    End Property

    Public Property sShowStatusList As String
        Get
            Return ProfileRecord.GetFlagN()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagN(value)
        End Set
    End Property

    Public Property sAllowSingleSignIn As String
        Get
            Return ProfileRecord.GetFlagO()
        End Get
        Set(value As String)
            ProfileRecord.SetFlagO(value)
        End Set
    End Property


    ''' <summary>
    ''' True when the table's Length equals the position the record reports, e.g. 512 and 512; 512
    ''' against 500 gives False.
    ''' </summary>
    Public Function RecordLengthIsValid() As Boolean
        Return d_MTCUPF.Length = ProfileRecord.GetPosition()
    End Function
    Public Function GetLastError() As Integer
        Return d_MTCUPF.GetLastError()
    End Function
    
    ''' <summary>
    ''' The copy receives ProfileRecord.Copy() in place of the record its own constructor fetched.
    ''' Its table object is a new one on which Open has not been called.
    ''' </summary>
    Public Function Clone() As MTCUPF
        Dim MyRecordClone As New MTCUPF
        
        MyRecordClone.ProfileRecord = ProfileRecord.Copy()
        
        Return MyRecordClone
    End Function
    
    ''' <summary>
    ''' Returns the record's length from GetLength; no checksum is computed here.
    ''' </summary>
    Public Function CRC() As Integer
        Return ProfileRecord.GetLength()
    End Function
    
    Public ReadOnly Property TableName() As String
        Get
            Return d_MTCUPF.TableName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return d_MTCUPF.Count
        End Get
    End Property

    Public ReadOnly Property Length() As Integer
        Get
            Return d_MTCUPF.Length
        End Get
    End Property

    Public Function ReIndex() As Boolean
        Return d_MTCUPF.ReIndex()
    End Function

    ''' <summary>
    ''' Optional arguments go to OpenWithTransaction unchanged.
    ''' </summary>
    Public Function Open(ByVal DataPath As String, _
                           Optional ByVal FileName As String = "", _
                           Optional ByVal OpenMode As btrOpen = btrOpen.Normal, _
                           Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean

        Return d_MTCUPF.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)

    End Function
    
    Public Function Close() As Boolean
        Return d_MTCUPF.Close()
    End Function
    
    ''' <summary>
    ''' Key 0 is the user id alone, and SearchByUserId is the identical call. Only the table object
    ''' receives the value.
    ''' </summary>
    Public Sub SearchByKey0(ByVal lUserId As Integer)
    
        d_MTCUPF.SetKey(lUserId)
        
    End Sub
    
    Public Sub SearchByUserId(ByVal lUserId As Integer)
    
        d_MTCUPF.SetKey(lUserId)
        
    End Sub
    
    ''' <summary>
    ''' Takes no arguments, so the key written comes from the table object's own state.
    ''' </summary>
    Public Sub PopulateKey0()
        d_MTCUPF.WriteKey()
    End Sub
    
    ''' <summary>
    ''' Key 1 is the user name, and SearchByUserName makes the same SetCode call.
    ''' </summary>
    Public Sub SearchByKey1(ByVal sUserName As String)
    
        d_MTCUPF.SetCode(sUserName)
        
    End Sub
    
    Public Sub SearchByUserName(ByVal sUserName As String)
    
        d_MTCUPF.SetCode(sUserName)
        
    End Sub
    
    Public Sub PopulateKey1()
        d_MTCUPF.WriteCode()
    End Sub
    
    '       get the record that is <= search criteria
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        ' Every Find here keeps the table's Boolean, then reloads ProfileRecord even on failure.
        ' After a False result, property values come from whatever the table's GetRecord returns.
        FindLessOrEqual = d_MTCUPF.FindLessOrEqual(LockType)
        
        ProfileRecord = d_MTCUPF.GetRecord()
        
    End Function
    
    '       get the record that is < search criteria
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindLessThan = d_MTCUPF.FindLessThan(LockType)

        ProfileRecord = d_MTCUPF.GetRecord()

    End Function
    
    '       get the last record within the given index
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindLast = d_MTCUPF.FindLast(LockType)
        
        ProfileRecord = d_MTCUPF.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, minus 1
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindPrevious = d_MTCUPF.FindPrevious(LockType)
        
        ProfileRecord = d_MTCUPF.GetRecord()
        
    End Function
    
    '       get the record that is = search criteria
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindExact = d_MTCUPF.FindExact(LockType)
        
        ProfileRecord = d_MTCUPF.GetRecord()
        
    End Function
    
    '       get the current index-ordered record, plus 1
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

        FindNext = d_MTCUPF.FindNext(LockType)

        ProfileRecord = d_MTCUPF.GetRecord()

    End Function
    
    '       get the first record within the given index
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindFirst = d_MTCUPF.FindFirst(LockType)
        
        ProfileRecord = d_MTCUPF.GetRecord()
        
    End Function
    
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    
        FindNearest = d_MTCUPF.FindNearest(LockType)
        
        ProfileRecord = d_MTCUPF.GetRecord()
        
    End Function

    Public Function Update() As Boolean
        Return d_MTCUPF.Update()
    End Function

    Public Function Insert() As Boolean
        Return InsertFromSimilarTable(Me)
    End Function

    ''' <summary>
    ''' A Copy() of the source profile is handed to the table and inserted, then this instance's
    ''' ProfileRecord is refreshed. Insert passes Me, making this instance its own source.
    ''' </summary>
    Public Function InsertFromSimilarTable(ByVal Table As MTCUPF) As Boolean

        d_MTCUPF.SetRecord(Table.ProfileRecord.Copy())

        InsertFromSimilarTable = d_MTCUPF.Insert()

        ProfileRecord = d_MTCUPF.GetRecord()

    End Function

    ''' <summary>
    ''' Forwards to the table object; ProfileRecord is not reset here.
    ''' </summary>
    Public Function Zap() As Boolean
        Return d_MTCUPF.Zap()
    End Function

End Class
