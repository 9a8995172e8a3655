''' <summary>
''' Wraps Upf1Table behind IUserProfile. Record is Friend so that Clone and InsertFromSimilarTable
''' can reach another instance's record; each Find and Insert rebinds it to the file's current
''' record.
''' </summary>
Public Class UserProfileTable : Implements IUserProfile
    ''' <summary>
    ''' Every operation below goes through this one Upf1Table. It is created in the constructor and
    ''' never replaced, so Open, the Find methods, Update, Insert and Zap all act on the same table
    ''' object.
    ''' </summary>
    Dim DataFile As Upf1Table
    ''' <summary>
    ''' Record holds whatever DataFile.GetRecord last returned. Every property below reads and
    ''' writes through it, so it has to be taken again after each DataFile call that can change the
    ''' table's current record. Otherwise the properties keep showing the earlier row.
    ''' </summary>
    Friend Record As UserSettingsRecord
    Public Sub New()
        Try
            DataFile = New Upf1Table
            ' The record is taken here so the properties can be read and set before Open is
            ' called. Without this step, each property would fail on a Nothing Record until the
            ' first Open or Find.
            Record = DataFile.GetRecord
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Each property from here on maps straight onto the Record member of the same name, with no
    ''' checks or conversion. A value read after a Find therefore comes from the record that Find
    ''' bound, and a value set before Update or Insert is what those calls work from.
    ''' </summary>
    Public Property sUserName() As String Implements IUserProfile.sUserName
        Get
            sUserName = Record.sUserName
        End Get
        Set(ByVal Value As String)
            Record.sUserName = Value
        End Set
    End Property
    Public Property sFullName() As String Implements IUserProfile.sFullName
        Get
            sFullName = Record.sFullName
        End Get
        Set(ByVal Value As String)
            Record.sFullName = Value
        End Set
    End Property
    ''' <summary>
    ''' The password is stored and returned exactly as given. This class does nothing to it,
    ''' whatever sIsPasswordEncrypted holds.
    ''' </summary>
    Public Property sPassword() As String Implements IUserProfile.sPassword
        Get
            sPassword = Record.sPassword
        End Get
        Set(ByVal Value As String)
            Record.sPassword = Value
        End Set
    End Property
    Public Property sAccess() As String Implements IUserProfile.sAccess
        Get
            sAccess = Record.sAccess
        End Get
        Set(ByVal Value As String)
            Record.sAccess = Value
        End Set
    End Property
    Public Property sEdit() As String Implements IUserProfile.sEdit
        Get
            sEdit = Record.sEdit
        End Get
        Set(ByVal Value As String)
            Record.sEdit = Value
        End Set
    End Property
    Public Property dLastLogin() As Double Implements IUserProfile.dLastLogin
        Get
            dLastLogin = Record.dLastLogin
        End Get
        Set(ByVal Value As Double)
            Record.dLastLogin = Value
        End Set
    End Property
    Public Property sEnterPass() As String Implements IUserProfile.sEnterPass
        Get
            sEnterPass = Record.sEnterPass
        End Get
        Set(ByVal Value As String)
            Record.sEnterPass = Value
        End Set
    End Property
    Public Property sLoggedIn() As String Implements IUserProfile.sLoggedIn
        Get
            sLoggedIn = Record.sLoggedIn
        End Get
        Set(ByVal Value As String)
            Record.sLoggedIn = Value
        End Set
    End Property
    Public Property sSPVRights() As String Implements IUserProfile.sSPVRights
        Get
            sSPVRights = Record.sSPVRights
        End Get
        Set(ByVal Value As String)
            Record.sSPVRights = Value
        End Set
    End Property
    Public Property sShowToolBar() As String Implements IUserProfile.sShowToolBar
        Get
            sShowToolBar = Record.sShowToolBar
        End Get
        Set(ByVal Value As String)
            Record.sShowToolBar = Value
        End Set
    End Property
    Public Property iPositionDDCursor() As Short Implements IUserProfile.iPositionDDCursor
        Get
            iPositionDDCursor = Record.iPositionDDCursor
        End Get
        Set(ByVal Value As Short)
            Record.iPositionDDCursor = Value
        End Set
    End Property
    Public Property sSDK() As String Implements IUserProfile.sSDK
        Get
            sSDK = Record.sSDK
        End Get
        Set(ByVal Value As String)
            Record.sSDK = Value
        End Set
    End Property
    Public Property sUseColourScheme() As String Implements IUserProfile.sUseColourScheme
        Get
            sUseColourScheme = Record.sUseColourScheme
        End Get
        Set(ByVal Value As String)
            Record.sUseColourScheme = Value
        End Set
    End Property
    Public Property lColourSchemeID() As Integer Implements IUserProfile.lColourSchemeID
        Get
            lColourSchemeID = Record.lColourSchemeID
        End Get
        Set(ByVal Value As Integer)
            Record.lColourSchemeID = Value
        End Set
    End Property
    Public Property iShowPref() As Short Implements IUserProfile.iShowPref
        Get
            iShowPref = Record.iShowPref
        End Get
        Set(ByVal Value As Short)
            Record.iShowPref = Value
        End Set
    End Property
    Public Property sShowScreenSizeWarning() As String Implements IUserProfile.sShowScreenSizeWarning
        Get
            sShowScreenSizeWarning = Record.sShowScreenSizeWarning
        End Get
        Set(ByVal Value As String)
            Record.sShowScreenSizeWarning = Value
        End Set
    End Property
    Public Property sShowColourDepthWarning() As String Implements IUserProfile.sShowColourDepthWarning
        Get
            sShowColourDepthWarning = Record.sShowColourDepthWarning
        End Get
        Set(ByVal Value As String)
            Record.sShowColourDepthWarning = Value
        End Set
    End Property
    Public Property sShowRelNotes() As String Implements IUserProfile.sShowRelNotes
        Get
            sShowRelNotes = Record.sShowRelNotes
        End Get
        Set(ByVal Value As String)
            Record.sShowRelNotes = Value
        End Set
    End Property
    Public Property sAllowSearch() As String Implements IUserProfile.sAllowSearch
        Get
            sAllowSearch = Record.sAllowSearch
        End Get
        Set(ByVal Value As String)
            Record.sAllowSearch = Value
        End Set
    End Property
    Public Property sEditOrders() As String Implements IUserProfile.sEditOrders
        Get
            sEditOrders = Record.sEditOrders
        End Get
        Set(ByVal Value As String)
            Record.sEditOrders = Value
        End Set
    End Property
    Public Property sAllowCustomLookups() As String Implements IUserProfile.sAllowCustomLookups
        Get
            sAllowCustomLookups = Record.sAllowCustomLookups
        End Get
        Set(ByVal Value As String)
            Record.sAllowCustomLookups = Value
        End Set
    End Property
    Public Property lTB3BackColour() As Integer Implements IUserProfile.lTB3BackColour
        Get
            lTB3BackColour = Record.lTB3BackColour
        End Get
        Set(ByVal Value As Integer)
            Record.lTB3BackColour = Value
        End Set
    End Property
    Public Property sLocked() As String Implements IUserProfile.sLocked
        Get
            sLocked = Record.sLocked
        End Get
        Set(ByVal Value As String)
            Record.sLocked = Value
        End Set
    End Property
    ''' <summary>
    ''' This is the only property here whose interface name differs from the record member it uses:
    ''' sPwdReqd reads and writes Record.PasswordRequired.
    ''' </summary>
    Public Property sPwdReqd() As String Implements IUserProfile.sPwdReqd
        Get
            sPwdReqd = Record.PasswordRequired
        End Get
        Set(ByVal Value As String)
            Record.PasswordRequired = Value
        End Set
    End Property
    Public Property sUseDefaultPrinter() As String Implements IUserProfile.sUseDefaultPrinter
        Get
            sUseDefaultPrinter = Record.sUseDefaultPrinter
        End Get
        Set(ByVal Value As String)
            Record.sUseDefaultPrinter = Value
        End Set
    End Property
    Public Property sAllowClearUserLogin() As String Implements IUserProfile.sAllowClearUserLogin
        Get
            sAllowClearUserLogin = Record.sAllowClearUserLogin
        End Get
        Set(ByVal Value As String)
            Record.sAllowClearUserLogin = Value
        End Set
    End Property
    Public Property sShowDashboardOnLogin() As String Implements IUserProfile.sShowDashboardOnLogin
        Get
            sShowDashboardOnLogin = Record.sShowDashboardOnLogin
        End Get
        Set(ByVal Value As String)
            Record.sShowDashboardOnLogin = Value
        End Set
    End Property
    Public Property sVATReturnUIStyle() As String Implements IUserProfile.sVATReturnUIStyle
        Get
            sVATReturnUIStyle = Record.sVATReturnUIStyle
        End Get
        Set(ByVal Value As String)
            Record.sVATReturnUIStyle = Value
        End Set
    End Property
    Public Property sEnableIntellisense() As String Implements IUserProfile.sEnableIntellisense
        Get
            sEnableIntellisense = Record.sEnableIntellisense
        End Get
        Set(ByVal Value As String)
            Record.sEnableIntellisense = Value
        End Set
    End Property
    Public Property sBackupReminder() As String Implements IUserProfile.sBackupReminder
        Get
            sBackupReminder = Record.sBackupReminder
        End Get
        Set(ByVal Value As String)
            Record.sBackupReminder = Value
        End Set
    End Property
    Public Property lLoginAttempts() As Integer Implements IUserProfile.lLoginAttempts
        Get
            lLoginAttempts = Record.lLoginAttempts
        End Get
        Set(ByVal Value As Integer)
            Record.lLoginAttempts = Value
        End Set
    End Property
    Public Property sShowToolIconsInMenu() As String Implements IUserProfile.sShowToolIconsInMenu
        Get
            sShowToolIconsInMenu = Record.sShowToolIconsInMenu
        End Get
        Set(ByVal Value As String)
            Record.sShowToolIconsInMenu = Value
        End Set
    End Property
    Public Property sRSSCheckFeed() As String Implements IUserProfile.sRSSCheckFeed
        Get
            sRSSCheckFeed = Record.sRSSCheckFeed
        End Get
        Set(ByVal Value As String)
            Record.sRSSCheckFeed = Value
        End Set
    End Property
    Public Property iRSSFilterFlags() As Short Implements IUserProfile.iRSSFilterFlags
        Get
            iRSSFilterFlags = Record.iRSSFilterFlags
        End Get
        Set(ByVal Value As Short)
            Record.iRSSFilterFlags = Value
        End Set
    End Property
    Public Property lRSSLastItemID() As Integer Implements IUserProfile.lRSSLastItemID
        Get
            lRSSLastItemID = Record.lRSSLastItemID
        End Get
        Set(ByVal Value As Integer)
            Record.lRSSLastItemID = Value
        End Set
    End Property
    Public Property dblRSSLatestNewsItemTime() As Double Implements IUserProfile.dblRSSLatestNewsItemTime
        Get
            dblRSSLatestNewsItemTime = Record.dblRSSLatestNewsItemTime
        End Get
        Set(ByVal Value As Double)
            Record.dblRSSLatestNewsItemTime = Value
        End Set
    End Property
    Public Property lRSSCheckIntervalID() As Integer Implements IUserProfile.lRSSCheckIntervalID
        Get
            lRSSCheckIntervalID = Record.lRSSCheckIntervalID
        End Get
        Set(ByVal Value As Integer)
            Record.lRSSCheckIntervalID = Value
        End Set
    End Property
    Public Property sShowRSSOnStartup() As String Implements IUserProfile.sShowRSSOnStartup
        Get
            sShowRSSOnStartup = Record.sShowRSSOnStartup
        End Get
        Set(ByVal Value As String)
            Record.sShowRSSOnStartup = Value
        End Set
    End Property
    Public Property sHomePostcode() As String Implements IUserProfile.sHomePostcode
        Get
            sHomePostcode = Record.sHomePostcode
        End Get
        Set(ByVal Value As String)
            Record.sHomePostcode = Value
        End Set
    End Property
    Public Property sLastPostcode() As String Implements IUserProfile.sLastPostcode
        Get
            sLastPostcode = Record.sLastPostcode
        End Get
        Set(ByVal Value As String)
            Record.sLastPostcode = Value
        End Set
    End Property
    Public Property sEnableProtx() As String Implements IUserProfile.sEnableProtx
        Get
            sEnableProtx = Record.sEnableProtx
        End Get
        Set(ByVal Value As String)
            Record.sEnableProtx = Value
        End Set
    End Property
    Public Property iPasswordStrength() As Short Implements IUserProfile.iPasswordStrength
        Get
            iPasswordStrength = Record.iPasswordStrength
        End Get
        Set(ByVal Value As Short)
            Record.iPasswordStrength = Value
        End Set
    End Property
    Public Property sRemindToDoStatus() As String Implements IUserProfile.sRemindToDoStatus
        Get
            sRemindToDoStatus = Record.sRemindToDoStatus
        End Get
        Set(ByVal Value As String)
            Record.sRemindToDoStatus = Value
        End Set
    End Property
    Public Property sRemindSalesInv() As String Implements IUserProfile.sRemindSalesInv
        Get
            sRemindSalesInv = Record.sRemindSalesInv
        End Get
        Set(ByVal Value As String)
            Record.sRemindSalesInv = Value
        End Set
    End Property
    Public Property sRemindPurchInv() As String Implements IUserProfile.sRemindPurchInv
        Get
            sRemindPurchInv = Record.sRemindPurchInv
        End Get
        Set(ByVal Value As String)
            Record.sRemindPurchInv = Value
        End Set
    End Property
    Public Property sRemindRecurSLTrn() As String Implements IUserProfile.sRemindRecurSLTrn
        Get
            sRemindRecurSLTrn = Record.sRemindRecurSLTrn
        End Get
        Set(ByVal Value As String)
            Record.sRemindRecurSLTrn = Value
        End Set
    End Property
    Public Property iRemindToDoDays() As Short Implements IUserProfile.iRemindToDoDays
        Get
            iRemindToDoDays = Record.iRemindToDoDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindToDoDays = Value
        End Set
    End Property
    Public Property iRemindSalesDays() As Short Implements IUserProfile.iRemindSalesDays
        Get
            iRemindSalesDays = Record.iRemindSalesDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindSalesDays = Value
        End Set
    End Property
    Public Property iRemindPurchDays() As Short Implements IUserProfile.iRemindPurchDays
        Get
            iRemindPurchDays = Record.iRemindPurchDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindPurchDays = Value
        End Set
    End Property
    Public Property iRemindRecurSLDays() As Short Implements IUserProfile.iRemindRecurSLDays
        Get
            iRemindRecurSLDays = Record.iRemindRecurSLDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindRecurSLDays = Value
        End Set
    End Property
    Public Property iRemindRecurPLDays() As Short Implements IUserProfile.iRemindRecurPLDays
        Get
            iRemindRecurPLDays = Record.iRemindRecurPLDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindRecurPLDays = Value
        End Set
    End Property
    Public Property iRemindRecurNLDays() As Short Implements IUserProfile.iRemindRecurNLDays
        Get
            iRemindRecurNLDays = Record.iRemindRecurNLDays
        End Get
        Set(ByVal Value As Short)
            Record.iRemindRecurNLDays = Value
        End Set
    End Property
    Public Property sRemindRecurPLTrn() As String Implements IUserProfile.sRemindRecurPLTrn
        Get
            sRemindRecurPLTrn = Record.sRemindRecurPLTrn
        End Get
        Set(ByVal Value As String)
            Record.sRemindRecurPLTrn = Value
        End Set
    End Property
    Public Property sRemindRecurNLTrn() As String Implements IUserProfile.sRemindRecurNLTrn
        Get
            sRemindRecurNLTrn = Record.sRemindRecurNLTrn
        End Get
        Set(ByVal Value As String)
            Record.sRemindRecurNLTrn = Value
        End Set
    End Property
    Public Property sHideEmptyReminderGroups() As String Implements IUserProfile.sHideEmptyReminderGroups
        Get
            sHideEmptyReminderGroups = Record.sHideEmptyReminderGroups
        End Get
        Set(ByVal Value As String)
            Record.sHideEmptyReminderGroups = Value
        End Set
    End Property
    Public Property sShowRemindersOnStartup() As String Implements IUserProfile.sShowRemindersOnStartup
        Get
            sShowRemindersOnStartup = Record.sShowRemindersOnStartup
        End Get
        Set(ByVal Value As String)
            Record.sShowRemindersOnStartup = Value
        End Set
    End Property
    ''' <summary>
    ''' This is only a stored flag. PasswordIsValid below does not consult it.
    ''' </summary>
    Public Property sIsPasswordEncrypted() As String Implements IUserProfile.sIsPasswordEncrypted
        Get
            sIsPasswordEncrypted = Record.sIsPasswordEncrypted
        End Get
        Set(ByVal Value As String)
            Record.sIsPasswordEncrypted = Value
        End Set
    End Property
    Public Function RecordLengthIsValid() As Boolean Implements IUserProfile.RecordLengthIsValid
        ' True when the table's Length equals what Record.GetPosition() reports. For example, a
        ' Length of 400 against a position of 400 gives True, and any other pair gives False. The
        ' check reads both values fresh on each call.
        RecordLengthIsValid = DataFile.Length = Record.GetPosition()
    End Function
    Public Function GetLastError() As Integer Implements IUserProfile.GetLastError
        ' Passes on DataFile's own status. The Find, Insert and Update methods here return only a
        ' Boolean, so this is where a caller looks after one of them returns False.
        GetLastError = DataFile.GetLastError()
    End Function
    Public Function Clone() As IUserProfile Implements IUserProfile.Clone
        ' The copy gets its own DataFile, built by the parameterless constructor, and this method
        ' never calls Open on it. Only the record data is carried across.
        Dim cloned As New UserProfileTable
        ' CopyFrom fills the new instance's existing buffer rather than swapping buffers. The
        ' clone's Record therefore stays the object its own DataFile handed out in its
        ' constructor.
        cloned.Record._recordBuffer2.CopyFrom(Record._recordBuffer2)
        Clone = cloned
    End Function
    Public Function CRC() As Integer Implements IUserProfile.CRC
        ' Returns Record.RecordLength() unchanged. Nothing is computed over the buffer contents in
        ' this method.
        CRC = Record.RecordLength()
    End Function
    Public ReadOnly Property TableName() As String Implements IUserProfile.TableName
        Get
            TableName = DataFile.TableName
        End Get
    End Property
    Public ReadOnly Property Count() As Integer Implements IUserProfile.Count
        Get
            ' Count, Length and TableName are read from DataFile on every call, so they follow the
            ' table even after a reopen.
            Count = DataFile.Count
        End Get
    End Property
    Public ReadOnly Property Length() As Integer Implements IUserProfile.Length
        Get
            Length = DataFile.Length
        End Get
    End Property
    Public Function ReIndex() As Boolean Implements IUserProfile.ReIndex
        ' Record is not taken again after the rebuild, so the properties still refer to the record
        ' bound before ReIndex ran.
        ReIndex = DataFile.ReIndex()
    End Function
    Public Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean Implements IUserProfile.Open
        ' The optional arguments go through to OpenWithTransaction as they arrive. FileName
        ' defaults to an empty string and TrxID defaults to no transaction.
        Open = DataFile.OpenWithTransaction(DataPath, FileName, OpenMode, TrxID)
        ' Record is taken again whatever Open returned. The table's open path may set up a fresh
        ' record, and the properties must refer to that one rather than the one from the
        ' constructor.
        Record = DataFile.GetRecord
    End Function
    Public Function Close() As Boolean Implements IUserProfile.Close
        ' Record stays bound after closing, so the properties keep returning the last row's
        ' values.
        Close = DataFile.Close
    End Function
    Public Sub SearchByKey0(ByVal sUserName As String) Implements IUserProfile.SearchByKey0
        ' SearchByKey0 and SearchByUserName both write the given name into index 0's key. The two
        ' have the same effect, and either is followed by a Find such as FindExact.
        DataFile.WriteUserName(sUserName)
    End Sub
    Public Sub SearchByUserName(ByVal sUserName As String) Implements IUserProfile.SearchByUserName
        DataFile.WriteUserName(sUserName)
    End Sub
    Public Sub PopulateKey0() Implements IUserProfile.PopulateKey0
        ' Builds the index-0 key from the user name currently in Record. To look up the row
        ' matching a record already filled in, call this and then a Find.
        DataFile.WriteUserNameFromRecord()
    End Sub
    Public Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindExact
        ' The outcome of the search is kept first. Record is then taken again even when the search
        ' fails, so after a miss the properties show whatever DataFile holds rather than the
        ' previous row.
        FindExact = DataFile.FindExact(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindLessOrEqual
        FindLessOrEqual = DataFile.FindLessOrEqual(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindLessThan
        FindLessThan = DataFile.FindLessThan(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindLast
        FindLast = DataFile.FindLast(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindPrevious
        ' FindPrevious, FindNext and the other Find methods follow the same two steps as
        ' FindExact. Each passes LockType straight through, with no lock by default.
        FindPrevious = DataFile.FindPrevious(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindNext
        FindNext = DataFile.FindNext(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindFirst
        FindFirst = DataFile.FindFirst(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean Implements IUserProfile.FindNearest
        FindNearest = DataFile.FindNearest(LockType)
        Record = DataFile.GetRecord
    End Function
    Public Function Update() As Boolean Implements IUserProfile.Update
        ' Unlike the Find methods, Update leaves Record as it is. It writes through DataFile, so
        ' property edits reach the file only as far as Record is the object DataFile.GetRecord
        ' last returned.
        Update = DataFile.Update()
    End Function
    Public Function Insert() As Boolean Implements IUserProfile.Insert
        ' Inserting from Me sends this instance's own Record through the same path used for
        ' copying from another table.
        Insert = InsertFromSimilarTable(Me)
    End Function
    Public Function InsertFromSimilarTable(ByVal Table As UserProfileTable) As Boolean Implements IUserProfile.InsertFromSimilarTable
        ' DataFile receives the result of Table.Record.Clone, not Table.Record itself. The source
        ' table's record object is therefore never handed over to this table's DataFile.
        DataFile.SetRecord(Table.Record.Clone)
        InsertFromSimilarTable = DataFile.Insert()
        ' After the insert, Record is taken again from DataFile. This matters when Table is
        ' another instance, because the properties then show the inserted row instead of this
        ' instance's earlier record.
        Record = DataFile.GetRecord
    End Function
    Public Function Zap() As Boolean Implements IUserProfile.Zap
        ' Record is not taken again after Zap, so the properties still return the values bound
        ' before the table was cleared.
        Zap = DataFile.Zap()
    End Function
    ''' <summary>
    ''' True when the password given is the one the current record holds in sPassword. Login calls
    ''' this after FindExact has found the user.
    ''' </summary>
    Public Function PasswordIsValid(ByVal Password As String) As Boolean
        ' Uses Visual Basic string equality, so the comparison follows the project's Option
        ' Compare setting, and a Nothing password matches an empty stored one.
        PasswordIsValid = Record.sPassword = Password
    End Function
End Class
