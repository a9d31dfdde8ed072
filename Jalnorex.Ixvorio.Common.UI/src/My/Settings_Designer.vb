' Exposes two application-scoped web service URL settings through one synchronized settings
' instance, reached as My.Settings. The Default property hands back that shared instance. In
' Windows Forms builds, the first access to Default attaches a shutdown handler, which saves
' settings at exit if the application has SaveMySettingsOnExit turned on.
Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        ''' <summary>
        ''' Created once when the type initializes. The Synchronized wrapper makes property reads
        ''' and writes from several threads go through a lock on the settings object.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings 自動保存機能"
#If _MyType = "WindowsForms" Then
    ''' <summary>
    ''' Becomes True once the shutdown handler is attached. Default reads it outside the lock so
    ''' that later calls skip locking.
    ''' </summary>
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        ' Saving only happens when the application opts in, so settings changed at runtime are
        ' otherwise discarded at shutdown.
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        ' This second check inside the lock stops two threads that both passed the
                        ' outer check from each adding the handler, which would make settings save
                        ' twice on shutdown.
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
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://forms.example/formprovider/formprovider.asmx"),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl)>  _
        Public ReadOnly Property Common_UI_net_dorvera_www2_formprovider() As String
            Get
                ' The indexer reads the value from configuration and falls back to the
                ' DefaultSettingValue above when no entry exists. Being application-scoped, the
                ' value is read-only at runtime.
                Return CType(Me("Common_UI_net_dorvera_www2_formprovider"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://cloudservice.example/ws/CloudService.ws?wsdl"),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl)>  _
        Public ReadOnly Property jalnorexCloudWebService() As String
            Get
                Return CType(Me("jalnorexCloudWebService"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        ''' <summary>
        ''' HideModuleName lets callers write My.Settings without the module name. Each access goes
        ''' through Default, so it also triggers the handler registration.
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Jalnorex.Ixvorio.Common.UI.My.MySettings
            Get
                Return Global.Jalnorex.Ixvorio.Common.UI.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
