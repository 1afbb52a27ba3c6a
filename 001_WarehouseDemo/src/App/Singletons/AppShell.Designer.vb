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
            System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
            Dim shell As AppShell = New AppShell()
            shell.Run(args)
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.Warehouse_Demo.frmMain()
        End Sub
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateSplashScreen()
            Me.MinimumSplashScreenDisplayTime = ResourceBlob.ReadInt32(24)
        End Sub
    End Class
End Namespace
