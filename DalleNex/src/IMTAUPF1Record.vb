''' <summary>
''' Record form of the IUserProfile fields. Order and types match, and only sPwdReqd is renamed, as
''' PasswordRequired.
''' </summary>
Public Interface IMTAUPF1Record

    ' Fields
    Property sUserName() As String
    Property sFullName() As String
    Property sPassword() As String
    Property sAccess() As String
    ''' <summary>
    ''' The option fields from here on are typed String rather than Boolean, so any test on them is
    ''' a string comparison whose accepted values are set by the implementing class.
    ''' </summary>
    Property sEdit() As String
    ''' <summary>
    ''' Held as a Double, matching IUserProfile.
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
    ''' <summary>
    ''' This is sPwdReqd on IUserProfile.
    ''' </summary>
    Property PasswordRequired() As String
    Property sUseDefaultPrinter() As String
    Property sAllowClearUserLogin() As String
    Property sShowDashboardOnLogin() As String
    Property sVATReturnUIStyle() As String
    Property sEnableIntellisense() As String
    Property sBackupReminder() As String
    ''' <summary>
    ''' lLoginAttempts is a 32-bit Integer, so a count kept here tops out at 2,147,483,647, and with
    ''' Visual Basic's default overflow checking, going past that throws an exception.
    ''' </summary>
    Property lLoginAttempts() As Integer
    Property sShowToolIconsInMenu() As String
    Property sRSSCheckFeed() As String
    ''' <summary>
    ''' As a signed Short, iRSSFilterFlags reads as negative once bit 15 is set: &amp;H8000S is
    ''' -32768, so treat it as a set of bits with And and Or rather than comparing values by size.
    ''' </summary>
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
    ''' The six reminder day counts are Short, capped at 32767; iRemindRecurPLDays and
    ''' iRemindRecurNLDays come before sRemindRecurPLTrn and sRemindRecurNLTrn, so the PL and NL
    ''' reminder fields are not next to each other.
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
    Property sIsPasswordEncrypted() As String

    ''' <summary>
    ''' Declared to return the interface, so a caller gets some IMTAUPF1Record implementation and
    ''' cannot rely on its concrete type.
    ''' </summary>
    Function Clone() As IMTAUPF1Record

End Interface
