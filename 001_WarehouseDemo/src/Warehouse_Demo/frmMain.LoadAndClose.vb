' Sets up and releases the form's resources around its lifetime. On load it places the footer
' label near the bottom edge and opens the shared database through DBManager, using the connection
' string from settings. Only when the database opens does it enable the refresh timer and read the
' tag association list. On closing it disposes the reader control and closes the database if it is
' open, and the first context menu item closes the form through that same path.
Imports System.Data.SqlServerCe
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.EPCglobal.LLRP.Parameter
Imports System.Threading

Namespace Warehouse_Demo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirstMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HeaderPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents StopReadingButton As System.Windows.Forms.Button
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FourthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents StartReadingButton As System.Windows.Forms.Button
    Friend WithEvents DetailLabel As System.Windows.Forms.Label
    Friend WithEvents FifthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdMenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SixthMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecondLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FirstPhotoEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ThirdLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SecondPhotoEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents FourthLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ThirdPhotoEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents FifthLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FourthPhotoEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents SixthLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SeventhLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents EighthLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NinthLayoutPanel As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' The reader control may be Nothing when the form closes, so the closing code checks it before
    ''' disposing.
    ''' </summary>
    Private WithEvents ReaderControl As LLRPControl

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        'Grab initial parameters.

        FooterLabel.Top = Me.Height - FooterLabel.Height - FooterLabel.Padding.Bottom - FooterLabel.Padding.Top - (FooterLabel.Height / 2)

        Me._database = DBManager.GetInstance()
        Me._database.OpenDatabase("Data Source=" & My.Settings.SQLDataSource)

        ' The timer and the association list both depend on a successful open, so if the open
        ' fails the timer stays off and _associations is left as it was.
        RefreshTimer.Enabled = Me._database.IsOpen
        If Me._database.IsOpen Then
            Me._associations = Me._database.GetTagAssociationList()
        End If


    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The base call raises FormClosing before the reader and database are released.
        MyBase.OnFormClosing(e)

        If (Not Me.ReaderControl Is Nothing) Then
            Me.ReaderControl.Dispose()
        End If

        ' The database is closed only if an instance exists and is open, so a form whose open
        ' failed has nothing to close.
        If ((Not Me._database Is Nothing)) Then
            If (Me._database.IsOpen) Then
                Call Me._database.CloseDatabase()
            End If
        End If

    End Sub

    Private Sub OnFirstMenuItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstMenuItem.Click
        ' Close runs OnFormClosing, so this menu item releases the reader and database the same
        ' way as closing the window.
        Me.Close()
    End Sub


End Class
End Namespace
