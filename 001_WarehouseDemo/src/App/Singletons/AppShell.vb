' Hooks the Visual Basic application model's lifecycle for the warehouse demo's shell.
' Initialization sets the thread culture and the processor affinity from resource values. Startup
' upgrades the user settings while a saved flag is false. An unhandled exception is shown in a
' message box, and if the base handler decides the application must exit, EndRun is attached to
' Application.Idle so the main loop ends once idle. OnRun detaches that handler after the base run
' returns.
Namespace App.Singletons
Partial Class AppShell

    Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        ' The culture is set before the base initialization, so formatting done later on this
        ' thread uses it.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(ResourceStrings.ReadString(182))
        System.Diagnostics.Process.GetCurrentProcess().ProcessorAffinity = New IntPtr(ResourceBlob.ReadInt32(28))
        Return MyBase.OnInitialize(commandLineArgs)
    End Function

    Protected Overrides Sub OnRun()
        MyBase.OnRun()
        ' The base OnRun returns only after the message loop ends, so this detaches any Idle
        ' handler that OnUnhandledException attached.
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf EndRun
    End Sub

    Protected Overrides Sub OnShutdown()
        MyBase.OnShutdown()
    End Sub

    Protected Overrides Function OnStartup(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
        ' The flag is set from a resource value, so if that value reads 0 the upgrade and save
        ' repeat on every start.
        If Not My.Settings.SettingsUpgraded Then
            My.Settings.Upgrade()
            My.Settings.SettingsUpgraded = ResourceBlob.ReadInt32(32) <> 0
            My.Settings.Save()
        End If
        Return MyBase.OnStartup(eventArgs)
    End Function

    Protected Overrides Sub OnStartupNextInstance(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)
        MyBase.OnStartupNextInstance(eventArgs)
    End Sub

    Protected Overrides Function OnUnhandledException(ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Boolean
        ' The message box is shown before the base handler runs, so the user sees the text before
        ' any exit begins.
        Global.RenleTro.Windows.Forms.BigMessageBox.Show(String.Concat(ResourceStrings.ReadString(199), e.Exception.Message), ResourceStrings.ReadString(278), CType(ResourceBlob.ReadInt32(36), System.Windows.Forms.MessageBoxButtons), CType(ResourceBlob.ReadInt32(40), System.Windows.Forms.MessageBoxIcon))
        Dim result As Boolean = MyBase.OnUnhandledException(e)
        ' The base handler sets ExitApplication, and only then is EndRun queued to run when the
        ' active loop next goes idle.
        If e.ExitApplication Then AddHandler System.Windows.Forms.Application.Idle, AddressOf EndRun
        Return result
    End Function

    Private Sub AppShell_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

    End Sub

    Private Sub AppShell_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

    End Sub

    Private Sub AppShell_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

    End Sub

    Private Sub AppShell_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.Devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged

    End Sub

    ''' <summary>
    ''' Ends the main loop when it is idle after an unhandled exception. Under Mono, the
    ''' Application.Exit of the base OnUnhandledException, called from inside a dialog's loop, ends
    ''' only that loop, and a quit message for the main loop is lost while the context still names
    ''' the closed main form. ExitThread quits only the loop that runs this shell's context.
    ''' </summary>
    Private Sub EndRun(ByVal sender As Object, ByVal e As EventArgs)
        ApplicationContext.MainForm = Nothing
        ApplicationContext.ExitThread()
    End Sub

    Private Sub AppShell_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

    End Sub

End Class
End Namespace
