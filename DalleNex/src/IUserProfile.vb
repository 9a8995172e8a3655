''' <summary>
''' Declares the user profile table object, covering login identity and password fields, access and
''' edit rights, display preferences, feed settings, postcodes, and reminder switches with day
''' counts, plus file, key, navigation and write members. Only key 0, on sUserName, is declared.
''' Through this interface, a lookup by any other field has to walk records with the Find methods.
''' Most options are Strings rather than Booleans. InsertFromSimilarTable takes a UserProfileTable
''' rather than a class named after the interface.
''' </summary>
Public Interface IUserProfile

    ' Fields
    Property sUserName() As String
    Property sFullName() As String
    Property sPassword() As String
    Property sAccess() As String
    Property sEdit() As String
    ''' <summary>
    ''' dLastLogin and dblRSSLatestNewsItemTime are Doubles, while the other interfaces here hold
    ''' dates as Integers, so values cannot move between the two without a conversion.
    ''' </summary>
    Property dLastLogin() As Double
    Property sEnterPass() As String
    Property sLoggedIn() As String
    Property sSPVRights() As String
    Property sShowToolBar() As String
    Property iPositionDDCursor() As Short
    Property sSDK() As String
    Property sUseColourScheme() As String
    Property lColourSchemeID() As Integer
    Property iShowPref() As Short
    Property sShowScreenSizeWarning() As String
    Property sShowColourDepthWarning() As String
    Property sShowRelNotes() As String
    Property sAllowSearch() As String
    Property sEditOrders() As String
    Property sAllowCustomLookups() As String
    Property lTB3BackColour() As Integer
    Property sLocked() As String
    Property sPwdReqd() As String
    Property sUseDefaultPrinter() As String
    Property sAllowClearUserLogin() As String
    Property sShowDashboardOnLogin() As String
    Property sVATReturnUIStyle() As String
    Property sEnableIntellisense() As String
    Property sBackupReminder() As String
    Property lLoginAttempts() As Integer
    Property sShowToolIconsInMenu() As String
    Property sRSSCheckFeed() As String
    Property iRSSFilterFlags() As Short
    Property lRSSLastItemID() As Integer
    Property dblRSSLatestNewsItemTime() As Double
    Property lRSSCheckIntervalID() As Integer
    Property sShowRSSOnStartup() As String
    Property sHomePostcode() As String
    Property sLastPostcode() As String
    Property sEnableProtx() As String
    Property iPasswordStrength() As Short
    Property sRemindToDoStatus() As String
    Property sRemindSalesInv() As String
    Property sRemindPurchInv() As String
    Property sRemindRecurSLTrn() As String
    ''' <summary>
    ''' The reminder settings pair up: sRemindToDoStatus, sRemindSalesInv, sRemindPurchInv,
    ''' sRemindRecurSLTrn, sRemindRecurPLTrn and sRemindRecurNLTrn each have a matching Short day
    ''' count. The PL and NL switches are declared after their counts.
    ''' </summary>
    Property iRemindToDoDays() As Short
    Property iRemindSalesDays() As Short
    Property iRemindPurchDays() As Short
    Property iRemindRecurSLDays() As Short
    Property iRemindRecurPLDays() As Short
    Property iRemindRecurNLDays() As Short
    Property sRemindRecurPLTrn() As String
    Property sRemindRecurNLTrn() As String
    Property sHideEmptyReminderGroups() As String
    Property sShowRemindersOnStartup() As String
    ''' <summary>
    ''' sIsPasswordEncrypted is a String, not a Boolean, so code reading it has to compare string
    ''' values.
    ''' </summary>
    Property sIsPasswordEncrypted() As String

    Function RecordLengthIsValid() As Boolean
    Function GetLastError() As Integer
    Function Clone() As IUserProfile
    Function CRC() As Integer
    ReadOnly Property TableName() As String
    ReadOnly Property Count() As Integer
    ReadOnly Property Length() As Integer

    ' Methods
    Function ReIndex() As Boolean
    Function Open(ByVal DataPath As String, Optional ByVal FileName As String = "", Optional ByVal OpenMode As btrOpen = btrOpen.Normal, Optional ByVal TrxID As TransactionIds = TransactionIds.eTrxNone) As Boolean
    Function Close() As Boolean

    ' Key Methods
    Sub SearchByKey0(ByVal sUserName As String)
    ''' <summary>
    ''' SearchByUserName and SearchByKey0 take the same single String, so both address the one
    ''' declared key.
    ''' </summary>
    Sub SearchByUserName(ByVal sUserName As String)
    Sub PopulateKey0()

    ' Methods
    Function FindExact(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessOrEqual(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLessThan(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindLast(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindPrevious(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNext(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindFirst(Optional ByVal LockType As btrLock = btrLock.None) As Boolean
    Function FindNearest(Optional ByVal LockType As btrLock = btrLock.None) As Boolean

    ' Methods
    Function Update() As Boolean
    Function Insert() As Boolean
    Function InsertFromSimilarTable(ByVal Table As UserProfileTable) As Boolean
    Function Zap() As Boolean

End Interface
