''' <summary>
''' Returns the application's default My.MySettings instance.
''' </summary>
<HideModuleName()> _
<DebuggerNonUserCode()> _
Friend Module SettingsAccessor
    Friend Function GetSettings() As My.MySettings
        Return My.MySettings.Default
    End Function
End Module
