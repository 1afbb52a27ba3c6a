Imports App.Singletons

Namespace Warehouse_Demo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSpeedway
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnPing As System.Windows.Forms.Button
    Friend WithEvents lblPingStatus As System.Windows.Forms.Label
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnReadTest As System.Windows.Forms.Button
    Friend WithEvents lblReaderStatus As System.Windows.Forms.Label
    Friend WithEvents pnlConfig As System.Windows.Forms.Panel
    Friend WithEvents btnGetTxPower As System.Windows.Forms.Button
    Friend WithEvents nudAnt2Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSetTxPower As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnSetAntenna As System.Windows.Forms.Button
    Friend WithEvents btnGetAntenna As System.Windows.Forms.Button
    Friend WithEvents grpCombinations As System.Windows.Forms.GroupBox
    Friend WithEvents picAnt4 As System.Windows.Forms.PictureBox
    Friend WithEvents picAnt3 As System.Windows.Forms.PictureBox
    Friend WithEvents picAnt2 As System.Windows.Forms.PictureBox
    Friend WithEvents picAnt1 As System.Windows.Forms.PictureBox
    Friend WithEvents cbCAnt4 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCAnt3 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCAnt2 As System.Windows.Forms.CheckBox
    Friend WithEvents cbCAnt1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtDBPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NudAnt1Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudAnt4Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudAnt3Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbCardMode As System.Windows.Forms.CheckBox
    Friend WithEvents mRdrCtrl As Warehouse_Demo.LLRPControl

    ''' <summary>
    ''' Field initializers run before the constructor body, so this timer is made before
    ''' InitializeComponent creates the controls; its due time and period are infinite, so it first
    ''' runs when HandleTagsRead calls Change. StartPolling runs on a thread-pool thread, and any
    ''' control it touches must be reached through Invoke. The second argument is the state passed
    ''' to the callback; the last two are the due time and period in milliseconds.
    ''' </summary>
    Dim _pollTimer As New Threading.Timer(AddressOf StartPolling, ResourceBlob.ReadInt32(5568), ResourceBlob.ReadInt32(5572), ResourceBlob.ReadInt32(5576))

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the components throws.
        Try
            ' When disposing is False the call comes from the finalizer, so other managed objects
            ' must not be touched.
            If disposing Then
                If Not (_components Is Nothing) Then
                    _components.Dispose()
                End If
                _pollTimer.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
