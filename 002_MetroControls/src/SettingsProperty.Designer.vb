<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module SettingsProperty

    Friend Function GetSettings() As Global.Properties.Settings
        Return Global.Properties.Settings.Default
    End Function
End Module
