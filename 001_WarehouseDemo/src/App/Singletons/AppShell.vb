Namespace App.Singletons
Partial Class AppShell

    ''' <summary>
    ''' Returning False from OnInitialize makes the framework end start-up before the splash screen
    ''' and main form are created, so this result decides whether the application runs.
    ''' </summary>
    Protected Overrides Function OnInitialize(ByVal commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
        SingletonHolder50.Apply(SingletonHolder36.Invoke(), ResourceStrings.ReadString(182))
        Dim currentProcess As System.Diagnostics.Process = SingletonHolder022.Invoke()
        Dim result As Boolean
        ' The affinity value starts as IntPtr.Zero and reaches the process only through the two
        ' calls below.
        Dim affinity As IntPtr = Nothing
        SingletonHolder9.Invoke(affinity, ResourceBlob.ReadInt32(28))
        Pipeline.Apply(currentProcess, affinity)
        result = ArgumentsHandler.Invoke(Me, commandLineArgs)
        Return result
    End Function

    ''' <summary>
    ''' The base OnRun is not called, so the delegated call must start the run loop.
    ''' </summary>
    Protected Overrides Sub OnRun()
        RunHandler.Invoke(Me)
    End Sub

    Protected Overrides Sub OnShutdown()
        SingletonHolder041.Invoke(Me)
    End Sub

    ''' <summary>
    ''' A False result cancels start-up and the main form is never shown.
    ''' </summary>
    Protected Overrides Function OnStartup(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
        If Not SingleInstanceChecker.Apply(SingletonHolder0942.Invoke()) Then
            SingletonHolder083.Apply(SingletonHolder0942.Invoke())
            SingletonHolder098.Apply(SingletonHolder0942.Invoke(), ResourceBlob.ReadInt32(32) <> 0)
            SingletonHolder42.Apply(SingletonHolder0942.Invoke())
        End If
        Dim result As Boolean = SingletonHolder1483.Invoke(Me, eventArgs)
        Return result
    End Function

    ''' <summary>
    ''' Because IsSingleInstance is set, this runs in the first instance whenever the program is
    ''' launched again.
    ''' </summary>
    Protected Overrides Sub OnStartupNextInstance(ByVal eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)
        NextInstanceHandler.Invoke(Me, eventArgs)
    End Sub

    Protected Overrides Function OnUnhandledException(ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) As Boolean
        ' The dialog is shown before the handled/unhandled result is computed.
        Dim answer As System.Windows.Forms.DialogResult = ErrorDialog.Invoke(Dispatcher.Invoke(ResourceStrings.ReadString(199), SingletonHolder1332.Apply(ExceptionMessageProvider.Apply(e))), ResourceStrings.ReadString(278), CType(ResourceBlob.ReadInt32(36), System.Windows.Forms.MessageBoxButtons), CType(ResourceBlob.ReadInt32(40), System.Windows.Forms.MessageBoxIcon))
        Dim result As Boolean = SingletonHolder121.Invoke(Me, e)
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

    Private Sub AppShell_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

    End Sub

End Class
End Namespace
