Option Strict On
Option Explicit On


Namespace App.Singletons
    Partial Friend NotInheritable Class AppShell
        Inherits Global.Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = true
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = false
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.STAThreadAttribute()> _
        Public Shared Sub Main(ByVal args As String())
            AppInitializer.Initialize()
            Dim shell As AppShell = New AppShell()
            SingletonHolder0042.Apply(shell, args)
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = MainFormProvider.Invoke()
        End Sub
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateSplashScreen()
            SplashScreenSetter.Apply(Me, ResourceBlob.ReadInt32(24))
        End Sub
    End Class
End Namespace
