Namespace App.Singletons

' The one-call helpers behind AppShell's overrides. Each OnXxx override of AppShell hands its work
' to a helper here; the helpers that must reach the base class's protected OnXxx do it through the
' BaseXxx members below, since only AppShell itself can call MyBase.
Partial Class AppShell
    Friend Function BaseOnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        Return MyBase.OnInitialize(commandLineArgs)
    End Function
    ''' <summary>
    ''' Ends the main loop when it is idle after an unhandled exception. Under Mono, the
    ''' Application.Exit of BaseOnUnhandledException, called from inside a dialog's loop, ends only
    ''' that loop, and a quit message for the main loop is lost while the context still names the
    ''' closed main form. ExitThread quits only the loop that runs this shell's context.
    ''' </summary>
    Friend Sub EndRun(ByVal sender As Object, ByVal e As EventArgs)
        ApplicationContext.MainForm = Nothing
        ApplicationContext.ExitThread()
    End Sub
    Friend Sub BaseOnRun()
        MyBase.OnRun()
    End Sub
    Friend Sub BaseOnShutdown()
        MyBase.OnShutdown()
    End Sub
    Friend Function BaseOnStartup(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
        Return MyBase.OnStartup(eventArgs)
    End Function
    Friend Sub BaseOnStartupNextInstance(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)
        MyBase.OnStartupNextInstance(eventArgs)
    End Sub
    Friend Function BaseOnUnhandledException(ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Boolean
        Return MyBase.OnUnhandledException(e)
    End Function
End Class

''' <summary>Before the shell exists: GDI+ text rendering for the forms, as the generated Main does.</summary>
Friend Module AppInitializer
    Sub Initialize()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
    End Sub
End Module

''' <summary>Runs the shell with the command line.</summary>
Friend Module SingletonHolder0042
    Sub Apply(ByVal shell As AppShell, ByVal args As String())
        shell.Run(args)
    End Sub
End Module

Friend Module MainFormProvider
    Function Invoke() As System.Windows.Forms.Form
        Return New Global.Warehouse_Demo.frmMain()
    End Function
End Module

Friend Module SplashScreenSetter
    Sub Apply(ByVal shell As AppShell, ByVal minimumDisplayTime As Integer)
        shell.MinimumSplashScreenDisplayTime = minimumDisplayTime
    End Sub
End Module

Friend Module SingletonHolder36
    Function Invoke() As System.Threading.Thread
        Return System.Threading.Thread.CurrentThread
    End Function
End Module

''' <summary>Sets the thread's culture by name ("" is the invariant culture).</summary>
Friend Module SingletonHolder50
    Sub Apply(ByVal thread As System.Threading.Thread, ByVal cultureName As String)
        thread.CurrentCulture = New System.Globalization.CultureInfo(cultureName)
    End Sub
End Module

Friend Module SingletonHolder022
    Function Invoke() As System.Diagnostics.Process
        Return System.Diagnostics.Process.GetCurrentProcess()
    End Function
End Module

Friend Module SingletonHolder9
    Sub Invoke(ByRef affinity As IntPtr, ByVal mask As Integer)
        affinity = New IntPtr(mask)
    End Sub
End Module

Friend Module Pipeline
    Sub Apply(ByVal process As System.Diagnostics.Process, ByVal affinity As IntPtr)
        process.ProcessorAffinity = affinity
    End Sub
End Module

Friend Module ArgumentsHandler
    Function Invoke(ByVal shell As AppShell, ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        Return shell.BaseOnInitialize(commandLineArgs)
    End Function
End Module

Friend Module RunHandler
    Sub Invoke(ByVal shell As AppShell)
        shell.BaseOnRun()
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf shell.EndRun
    End Sub
End Module

Friend Module SingletonHolder041
    Sub Invoke(ByVal shell As AppShell)
        shell.BaseOnShutdown()
    End Sub
End Module

' OnStartup upgrades the settings of an earlier version once: SettingsUpgraded, Upgrade,
' SettingsUpgraded = True, Save.
Friend Module SingletonHolder0942
    Function Invoke() As Global.My.MySettings
        Return Global.My.Settings
    End Function
End Module

Friend Module SingleInstanceChecker
    Function Apply(ByVal settings As Global.My.MySettings) As Boolean
        Return settings.SettingsUpgraded
    End Function
End Module

Friend Module SingletonHolder083
    Sub Apply(ByVal settings As Global.My.MySettings)
        settings.Upgrade()
    End Sub
End Module

Friend Module SingletonHolder098
    Sub Apply(ByVal settings As Global.My.MySettings, ByVal upgraded As Boolean)
        settings.SettingsUpgraded = upgraded
    End Sub
End Module

Friend Module SingletonHolder42
    Sub Apply(ByVal settings As Global.My.MySettings)
        settings.Save()
    End Sub
End Module

Friend Module SingletonHolder1483
    Function Invoke(ByVal shell As AppShell, ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
        Return shell.BaseOnStartup(eventArgs)
    End Function
End Module

Friend Module NextInstanceHandler
    Sub Invoke(ByVal shell As AppShell, ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)
        shell.BaseOnStartupNextInstance(eventArgs)
    End Sub
End Module

Friend Module ExceptionMessageProvider
    Function Apply(ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Exception
        Return e.Exception
    End Function
End Module

Friend Module SingletonHolder1332
    Function Apply(ByVal ex As Exception) As String
        Return ex.Message
    End Function
End Module

''' <summary>Joins the dialog's lead text and the exception message.</summary>
Friend Module Dispatcher
    Function Invoke(ByVal lead As String, ByVal message As String) As String
        Return String.Concat(lead, message)
    End Function
End Module

Friend Module ErrorDialog
    Function Invoke(ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult
        Return Global.RenleTro.Windows.Forms.BigMessageBox.Show(text, caption, buttons, icon)
    End Function
End Module

Friend Module SingletonHolder121
    Function Invoke(ByVal shell As AppShell, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Boolean
        Dim result As Boolean = shell.BaseOnUnhandledException(e)
        If e.ExitApplication Then AddHandler System.Windows.Forms.Application.Idle, AddressOf shell.EndRun
        Return result
    End Function
End Module

End Namespace
