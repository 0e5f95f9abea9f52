' Exposes read-only application settings through one synchronized ApplicationSettingsBase
' instance, reached as My.Settings. The module property forwards to MySettings.Default. In a
' WindowsForms build, Default first hooks the application Shutdown event exactly once, so settings
' are saved on exit when SaveMySettingsOnExit is set. Each property reads its value by name from
' the base indexer and casts it to the declared type.
Option Strict On
Option Explicit On


Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the instance so that calls from several threads are serialized, and
        ''' this single shared instance is what Default always returns.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized( _
                New MySettings()), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        ''' <summary>
        ''' Becomes True once the Shutdown handler is attached, so later Default calls do not attach
        ''' it again.
        ''' </summary>
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Saving happens only when the application's save-on-exit option is on; otherwise
            ' nothing is written at shutdown.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                   ' This is a double-checked lock. The outer test skips the lock on the usual
                   ' path, and the inner test stops two threads that both saw False from adding
                   ' the handler twice.
                   If Not addedHandler Then
                        SyncLock addedHandlerLockObject
                            If Not addedHandler Then
                                AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                                addedHandler = True
                            End If
                        End SyncLock
                    End If
#End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.ApplicationScopedSettingAttribute()> _
        Public ReadOnly Property WindowLocation() As Global.System.Drawing.Point
            Get
                ' The key string must match the setting's name exactly, because the base indexer
                ' looks values up by it. The property is application-scoped, so it has no setter.
                Return CType(Me("WindowLocation"), Global.System.Drawing.Point)
            End Get
        End Property

        ''' <summary>
        ''' Marked as a web service URL setting, with a default value that applies when
        ''' configuration supplies none.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("https://services.example/Sceye_DB_Service/Service.asmx")> _
        Public ReadOnly Property norteTor_LandatorDBService_Service() As String
            Get
                Return CType(Me("norteTor_LandatorDBService_Service"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.norteTor.My.MySettings
            Get
                ' My.Settings and MySettings.Default therefore share one instance and one Shutdown
                ' hook.
                Return Global.norteTor.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
