' Constructs the main warehouse form: the designer builds the controls, then the constructor
' overrides the window settings with values read from ResourceBlob and ResourceStrings. It then
' maps sixteen integer pairs onto the shelf picture boxes in _shelfBoxes and creates a
' WarehouseManager whose TagMoved event is routed to OnTagMoved. The picture boxes must already
' exist before the map is filled, so InitializeComponent has to run first.
Imports RenleTro.RFID
Imports RenleTro.RFID.EPCglobal
Imports System.Data.SqlServerCe
Imports App.Singletons

Namespace Warehouse_Demo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even when disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose; when disposing is False, other
            ' managed objects must not be touched.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents mainContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents exitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents readerSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents firstSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents logoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents stopButton As System.Windows.Forms.Button
    Friend WithEvents statusLabel As System.Windows.Forms.Label
    Friend WithEvents clearListMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents secondSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents associationsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents databaseErrorLabel As System.Windows.Forms.Label
    Friend WithEvents databaseErrorTimer As System.Windows.Forms.Timer
    Friend WithEvents countLabel As System.Windows.Forms.Label
    Friend WithEvents visibilityModeButton As System.Windows.Forms.Button
    Friend WithEvents modeLabel As System.Windows.Forms.Label
    Friend WithEvents addAllToDbMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents thirdSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents inventoryModeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents layoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents firstPictureEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents layoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents secondPictureEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents layoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents fourthPictureEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents layoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents thirdPictureEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents area1Panel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents area4Panel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents area3Panel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents area2Panel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FirstPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SecondPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SlotPicture3 As System.Windows.Forms.PictureBox
    Friend WithEvents FourthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FifthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SixthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SeventhPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents EighthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents NinthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SlotPicture10 As System.Windows.Forms.PictureBox
    Friend WithEvents EleventhPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SlotPicture12 As System.Windows.Forms.PictureBox
    Friend WithEvents SlotPicture13 As System.Windows.Forms.PictureBox
    Friend WithEvents FourteenthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents FifteenthPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents SixteenthPictureBox As System.Windows.Forms.PictureBox

    Private Const DesignWidth As Integer = 1600
    Private Const DesignHeight As Integer = 900
#Region "Private Member Variables"
    ''' <summary>
    ''' Database manager; nothing in this constructor creates it.
    ''' </summary>
    Private _database As DBManager

    ''' <summary>
    ''' Tag associations keyed by string and kept in sorted key order.
    ''' </summary>
    Private _associations As SortedList(Of String, TagAssociation)

    Private _warehouse As WarehouseManager

    ''' <summary>
    ''' Looks up a shelf picture box by a pair of integers. Tuple keys compare item by item, so the
    ''' entries enumerate from (1,1), (1,2) through (4,4).
    ''' </summary>
    Private _shelfBoxes As SortedList(Of Tuple(Of Integer, Integer), PictureBox)

    ''' <summary>
    ''' Nested map from a string key to the tag associations under it, each with its list of
    ''' integer-pair slots. The inner SortedList needs TagAssociation keys that can be compared, or
    ''' adding a second entry throws.
    ''' </summary>
    Private _areaTagMap As SortedList(Of String, SortedList(Of TagAssociation, List(Of Tuple(Of Integer, Integer))))
#End Region

    ''' <summary>
    ''' The order of steps matters: designer setup, then form settings, then the shelf map, then the
    ''' warehouse manager.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AutoScaleMode = CType(ResourceBlob.ReadInt32(3292), System.Windows.Forms.AutoScaleMode)
        ' A nonzero stored integer turns the control box on and zero turns it off; the same rule
        ' applies to the maximize and minimize flags below.
        Me.ControlBox = ResourceBlob.ReadInt32(3296) <> 0
        Me.FormBorderStyle = CType(ResourceBlob.ReadInt32(3300), System.Windows.Forms.FormBorderStyle)
        Me.MaximizeBox = ResourceBlob.ReadInt32(3304) <> 0
        Me.MinimizeBox = ResourceBlob.ReadInt32(3308) <> 0
        Me.StartPosition = CType(ResourceBlob.ReadInt32(3312), System.Windows.Forms.FormStartPosition)
        ' These assignments come after InitializeComponent, so they replace whatever the designer
        ' set for the same properties.
        Me.Text = ResourceStrings.ReadString(5310)
        Me.WindowState = CType(ResourceBlob.ReadInt32(3316), System.Windows.Forms.FormWindowState)

        ' Each pair takes its first value from 1 to 4 and its second from 1 to 4, giving sixteen
        ' entries. Add throws ArgumentException on a repeated pair, so each pair may appear only
        ' once.
        _shelfBoxes = New SortedList(Of Tuple(Of Integer, Integer), PictureBox)
        ' The pairs do not follow the control names. For example, (1,1) maps to FourthPictureBox,
        ' and (1,4) maps to FirstPictureBox.
        _shelfBoxes.Add(Tuple.Create(1, 1), FourthPictureBox)
        _shelfBoxes.Add(Tuple.Create(1, 2), SlotPicture3)
        _shelfBoxes.Add(Tuple.Create(1, 3), SecondPictureBox)
        _shelfBoxes.Add(Tuple.Create(1, 4), FirstPictureBox)

        ' From here on, the first value of each pair is 2. Again, the slot order differs from the
        ' names: (2,1) maps to SlotPicture10.
        _shelfBoxes.Add(Tuple.Create(2, 1), SlotPicture10)
        _shelfBoxes.Add(Tuple.Create(2, 2), SeventhPictureBox)
        _shelfBoxes.Add(Tuple.Create(2, 3), EighthPictureBox)
        _shelfBoxes.Add(Tuple.Create(2, 4), NinthPictureBox)

        _shelfBoxes.Add(Tuple.Create(3, 1), SlotPicture13)
        _shelfBoxes.Add(Tuple.Create(3, 2), SixthPictureBox)
        _shelfBoxes.Add(Tuple.Create(3, 3), EleventhPictureBox)
        _shelfBoxes.Add(Tuple.Create(3, 4), SlotPicture12)

        _shelfBoxes.Add(Tuple.Create(4, 1), SixteenthPictureBox)
        _shelfBoxes.Add(Tuple.Create(4, 2), FifthPictureBox)
        _shelfBoxes.Add(Tuple.Create(4, 3), FourteenthPictureBox)
        _shelfBoxes.Add(Tuple.Create(4, 4), FifteenthPictureBox)

        ' The manager is created only after the shelf map is complete.
        _warehouse = New WarehouseManager
        ' Attaching the handler in the constructor means any TagMoved event the manager raises
        ' afterwards reaches OnTagMoved.
        AddHandler _warehouse.TagMoved, AddressOf OnTagMoved

    End Sub

End Class
End Namespace
