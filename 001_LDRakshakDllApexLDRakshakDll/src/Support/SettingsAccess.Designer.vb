Option Strict On
Option Explicit On


Imports LDRakshakDll.Apex.LDRakshak.Dll
Namespace Global.Support
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module SettingsAccess
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.LDRakshakDll.Apex.LDRakshak.Dll.My.MySettings
            Get
                Return Global.LDRakshakDll.Apex.LDRakshak.Dll.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
