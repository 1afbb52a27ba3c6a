Imports App.Singletons

Namespace Warehouse_Demo
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.DetailLabel = New System.Windows.Forms.Label()
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FourthLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.SeventhLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FourteenthPictureBox = New System.Windows.Forms.PictureBox()
        Me.FifteenthPictureBox = New System.Windows.Forms.PictureBox()
        Me.SixteenthPictureBox = New System.Windows.Forms.PictureBox()
        Me.FifthPictureBox = New System.Windows.Forms.PictureBox()
        Me.ThirdPhotoEdit = New DevExpress.XtraEditors.PictureEdit()
        Me.FifthLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.EighthLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.EleventhPictureBox = New System.Windows.Forms.PictureBox()
        Me.SlotPicture12 = New System.Windows.Forms.PictureBox()
        Me.SlotPicture13 = New System.Windows.Forms.PictureBox()
        Me.SixthPictureBox = New System.Windows.Forms.PictureBox()
        Me.FourthPhotoEdit = New DevExpress.XtraEditors.PictureEdit()
        Me.SecondLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FirstPhotoEdit = New DevExpress.XtraEditors.PictureEdit()
        Me.SixthLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.FirstPictureBox = New System.Windows.Forms.PictureBox()
        Me.SecondPictureBox = New System.Windows.Forms.PictureBox()
        Me.SlotPicture3 = New System.Windows.Forms.PictureBox()
        Me.FourthPictureBox = New System.Windows.Forms.PictureBox()
        Me.ThirdLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.NinthLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.EighthPictureBox = New System.Windows.Forms.PictureBox()
        Me.NinthPictureBox = New System.Windows.Forms.PictureBox()
        Me.SlotPicture10 = New System.Windows.Forms.PictureBox()
        Me.SeventhPictureBox = New System.Windows.Forms.PictureBox()
        Me.SecondPhotoEdit = New DevExpress.XtraEditors.PictureEdit()
        Me.StartReadingButton = New System.Windows.Forms.Button()
        Me.HeaderPictureBox = New System.Windows.Forms.PictureBox()
        Me.StopReadingButton = New System.Windows.Forms.Button()
        Me.GridContextMenu.SuspendLayout()
        Me.MainLayoutPanel.SuspendLayout()
        Me.FourthLayoutPanel.SuspendLayout()
        Me.SeventhLayoutPanel.SuspendLayout()
        CType(Me.FourteenthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FifteenthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SixteenthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FifthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThirdPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FifthLayoutPanel.SuspendLayout()
        Me.EighthLayoutPanel.SuspendLayout()
        CType(Me.EleventhPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotPicture12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotPicture13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SixthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FourthPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecondLayoutPanel.SuspendLayout()
        CType(Me.FirstPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SixthLayoutPanel.SuspendLayout()
        CType(Me.FirstPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotPicture3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FourthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThirdLayoutPanel.SuspendLayout()
        Me.NinthLayoutPanel.SuspendLayout()
        CType(Me.EighthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NinthPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotPicture10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeventhPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecondPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridContextMenu
        '
        Dim menuItems As System.Windows.Forms.ToolStripItem() = New System.Windows.Forms.ToolStripItem(ResourceBlob.ReadInt32(996) - 1) {}
        menuItems(ResourceBlob.ReadInt32(1000)) = Me.ThirdMenuItem
        menuItems(ResourceBlob.ReadInt32(1004)) = Me.SecondMenuSeparator
        menuItems(ResourceBlob.ReadInt32(1008)) = Me.FourthMenuItem
        menuItems(ResourceBlob.ReadInt32(1012)) = Me.SecondMenuItem
        menuItems(ResourceBlob.ReadInt32(1016)) = Me.FirstMenuSeparator
        menuItems(ResourceBlob.ReadInt32(1020)) = Me.FifthMenuItem
        menuItems(ResourceBlob.ReadInt32(1024)) = Me.SixthMenuItem
        menuItems(ResourceBlob.ReadInt32(1028)) = Me.ThirdMenuSeparator
        menuItems(ResourceBlob.ReadInt32(1032)) = Me.FirstMenuItem
        Me.GridContextMenu.Items.AddRange(menuItems)
        Me.GridContextMenu.Name = ResourceStrings.ReadString(3581)
        Me.GridContextMenu.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1036), ResourceBlob.ReadInt32(1040))
        '
        'ThirdMenuItem
        '
        Me.ThirdMenuItem.Name = ResourceStrings.ReadString(3596)
        Me.ThirdMenuItem.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1044), ResourceBlob.ReadInt32(1048))
        Me.ThirdMenuItem.Text = ResourceStrings.ReadString(3649)
        '
        'SecondMenuSeparator
        '
        Me.SecondMenuSeparator.Name = ResourceStrings.ReadString(3672)
        Me.SecondMenuSeparator.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1052), ResourceBlob.ReadInt32(1056))
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Name = ResourceStrings.ReadString(3709)
        Me.FourthMenuItem.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1060), ResourceBlob.ReadInt32(1064))
        Me.FourthMenuItem.Text = ResourceStrings.ReadString(3768)
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Name = ResourceStrings.ReadString(3795)
        Me.SecondMenuItem.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1068), ResourceBlob.ReadInt32(1072))
        Me.SecondMenuItem.Text = ResourceStrings.ReadString(3852)
        '
        'FirstMenuSeparator
        '
        Me.FirstMenuSeparator.Name = ResourceStrings.ReadString(3865)
        Me.FirstMenuSeparator.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1076), ResourceBlob.ReadInt32(1080))
        '
        'FifthMenuItem
        '
        Me.FifthMenuItem.Name = ResourceStrings.ReadString(3902)
        Me.FifthMenuItem.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1084), ResourceBlob.ReadInt32(1088))
        Me.FifthMenuItem.Text = ResourceStrings.ReadString(3957)
        '
        'SixthMenuItem
        '
        Me.SixthMenuItem.Name = ResourceStrings.ReadString(3984)
        Me.SixthMenuItem.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1092), ResourceBlob.ReadInt32(1096))
        Me.SixthMenuItem.Text = ResourceStrings.ReadString(4045)
        Me.SixthMenuItem.Visible = ResourceBlob.ReadInt32(1100) <> 0
        '
        'ThirdMenuSeparator
        '
        Me.ThirdMenuSeparator.Name = ResourceStrings.ReadString(4074)
        Me.ThirdMenuSeparator.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1104), ResourceBlob.ReadInt32(1108))
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = ResourceStrings.ReadString(4113)
        Me.FirstMenuItem.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1112), ResourceBlob.ReadInt32(1116))
        Me.FirstMenuItem.Text = ResourceStrings.ReadString(4156)
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType(ResourceBlob.ReadInt32(1120), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.AutoSize = ResourceBlob.ReadInt32(1124) <> 0
        Me.TitleLabel.ForeColor = System.Drawing.Color.Navy
        Me.TitleLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1128), ResourceBlob.ReadInt32(1132))
        Me.TitleLabel.Name = ResourceStrings.ReadString(4167)
        Me.TitleLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1136), ResourceBlob.ReadInt32(1140))
        Me.TitleLabel.TabIndex = ResourceBlob.ReadInt32(1144)
        Me.TitleLabel.Text = ResourceStrings.ReadString(4186)
        '
        'FooterLabel
        '
        Me.FooterLabel.Anchor = CType(ResourceBlob.ReadInt32(1148), System.Windows.Forms.AnchorStyles)
        Me.FooterLabel.AutoSize = ResourceBlob.ReadInt32(1152) <> 0
        Me.FooterLabel.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(1156), CType(ResourceBlob.ReadInt32(1160), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(1164), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(1168)))
        Me.FooterLabel.ForeColor = System.Drawing.Color.Red
        Me.FooterLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1172), ResourceBlob.ReadInt32(1176))
        Me.FooterLabel.Name = ResourceStrings.ReadString(4207)
        Me.FooterLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1180), ResourceBlob.ReadInt32(1184))
        Me.FooterLabel.TabIndex = ResourceBlob.ReadInt32(1188)
        Me.FooterLabel.Text = ResourceStrings.ReadString(4240)
        Me.FooterLabel.Visible = ResourceBlob.ReadInt32(1192) <> 0
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = ResourceBlob.ReadInt32(1196)
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = ResourceBlob.ReadInt32(1200) <> 0
        Me.CountLabel.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(1204), CType(ResourceBlob.ReadInt32(1208), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(1212), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(1216)))
        Me.CountLabel.ForeColor = System.Drawing.Color.DarkBlue
        Me.CountLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1220), ResourceBlob.ReadInt32(1224))
        Me.CountLabel.Name = ResourceStrings.ReadString(4287)
        Me.CountLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1228), ResourceBlob.ReadInt32(1232))
        Me.CountLabel.TabIndex = ResourceBlob.ReadInt32(1236)
        Me.CountLabel.Text = ResourceStrings.ReadString(4304)
        '
        'DetailLabel
        '
        Me.DetailLabel.AutoSize = ResourceBlob.ReadInt32(1240) <> 0
        Me.DetailLabel.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(1244), CType(ResourceBlob.ReadInt32(1248), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(1252), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(1256)))
        Me.DetailLabel.ForeColor = System.Drawing.Color.DimGray
        Me.DetailLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1260), ResourceBlob.ReadInt32(1264))
        Me.DetailLabel.Name = ResourceStrings.ReadString(4321)
        Me.DetailLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1268), ResourceBlob.ReadInt32(1272))
        Me.DetailLabel.TabIndex = ResourceBlob.ReadInt32(1276)
        Me.DetailLabel.Text = ResourceStrings.ReadString(4336)
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.Anchor = CType(ResourceBlob.ReadInt32(1280), System.Windows.Forms.AnchorStyles)
        Me.MainLayoutPanel.CellBorderStyle = CType(ResourceBlob.ReadInt32(1284), System.Windows.Forms.TableLayoutPanelCellBorderStyle)
        Me.MainLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(1288)
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1292), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1296)))
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1300), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1304)))
        Me.MainLayoutPanel.Controls.Add(Me.FourthLayoutPanel, ResourceBlob.ReadInt32(1308), ResourceBlob.ReadInt32(1312))
        Me.MainLayoutPanel.Controls.Add(Me.FifthLayoutPanel, ResourceBlob.ReadInt32(1316), ResourceBlob.ReadInt32(1320))
        Me.MainLayoutPanel.Controls.Add(Me.SecondLayoutPanel, ResourceBlob.ReadInt32(1324), ResourceBlob.ReadInt32(1328))
        Me.MainLayoutPanel.Controls.Add(Me.ThirdLayoutPanel, ResourceBlob.ReadInt32(1332), ResourceBlob.ReadInt32(1336))
        Me.MainLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1340), ResourceBlob.ReadInt32(1344))
        Me.MainLayoutPanel.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(1348))
        Me.MainLayoutPanel.Name = ResourceStrings.ReadString(1778)
        Me.MainLayoutPanel.RowCount = ResourceBlob.ReadInt32(1352)
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1356), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1360)))
        Me.MainLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1364), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1368)))
        Me.MainLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1372), ResourceBlob.ReadInt32(1376))
        Me.MainLayoutPanel.TabIndex = ResourceBlob.ReadInt32(1380)
        '
        'FourthLayoutPanel
        '
        Me.FourthLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(1384)
        Me.FourthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1388), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1392)))
        Me.FourthLayoutPanel.Controls.Add(Me.SeventhLayoutPanel, ResourceBlob.ReadInt32(1396), ResourceBlob.ReadInt32(1400))
        Me.FourthLayoutPanel.Controls.Add(Me.ThirdPhotoEdit, ResourceBlob.ReadInt32(1404), ResourceBlob.ReadInt32(1408))
        Me.FourthLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(1412), System.Windows.Forms.DockStyle)
        Me.FourthLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1416), ResourceBlob.ReadInt32(1420))
        Me.FourthLayoutPanel.Name = ResourceStrings.ReadString(4351)
        Me.FourthLayoutPanel.RowCount = ResourceBlob.ReadInt32(1424)
        Me.FourthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1428), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1432)))
        Me.FourthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1436), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1440)))
        Me.FourthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1444), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1448)))
        Me.FourthLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1452), ResourceBlob.ReadInt32(1456))
        Me.FourthLayoutPanel.TabIndex = ResourceBlob.ReadInt32(1460)
        '
        'SeventhLayoutPanel
        '
        Me.SeventhLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(1464)
        Me.SeventhLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1468), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1472)))
        Me.SeventhLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1476), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1480)))
        Me.SeventhLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1484), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1488)))
        Me.SeventhLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1492), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1496)))
        Me.SeventhLayoutPanel.Controls.Add(Me.FourteenthPictureBox, ResourceBlob.ReadInt32(1500), ResourceBlob.ReadInt32(1504))
        Me.SeventhLayoutPanel.Controls.Add(Me.FifteenthPictureBox, ResourceBlob.ReadInt32(1508), ResourceBlob.ReadInt32(1512))
        Me.SeventhLayoutPanel.Controls.Add(Me.SixteenthPictureBox, ResourceBlob.ReadInt32(1516), ResourceBlob.ReadInt32(1520))
        Me.SeventhLayoutPanel.Controls.Add(Me.FifthPictureBox, ResourceBlob.ReadInt32(1524), ResourceBlob.ReadInt32(1528))
        Me.SeventhLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(1532), System.Windows.Forms.DockStyle)
        Me.SeventhLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1536), ResourceBlob.ReadInt32(1540))
        Me.SeventhLayoutPanel.Name = ResourceStrings.ReadString(4386)
        Me.SeventhLayoutPanel.RowCount = ResourceBlob.ReadInt32(1544)
        Me.SeventhLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1548), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1552)))
        Me.SeventhLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1556), ResourceBlob.ReadInt32(1560))
        Me.SeventhLayoutPanel.TabIndex = ResourceBlob.ReadInt32(1564)
        '
        'FourteenthPictureBox
        '
        Me.FourteenthPictureBox.Dock = CType(ResourceBlob.ReadInt32(1568), System.Windows.Forms.DockStyle)
        Me.FourteenthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1572), ResourceBlob.ReadInt32(1576))
        Me.FourteenthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(1580))
        Me.FourteenthPictureBox.Name = ResourceStrings.ReadString(4403)
        Me.FourteenthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1584), ResourceBlob.ReadInt32(1588))
        Me.FourteenthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(1592), System.Windows.Forms.PictureBoxSizeMode)
        Me.FourteenthPictureBox.TabIndex = ResourceBlob.ReadInt32(1596)
        Me.FourteenthPictureBox.TabStop = ResourceBlob.ReadInt32(DesignWidth) <> 0
        '
        'FifteenthPictureBox
        '
        Me.FifteenthPictureBox.Dock = CType(ResourceBlob.ReadInt32(1604), System.Windows.Forms.DockStyle)
        Me.FifteenthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1608), ResourceBlob.ReadInt32(1612))
        Me.FifteenthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(1616))
        Me.FifteenthPictureBox.Name = ResourceStrings.ReadString(4430)
        Me.FifteenthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1620), ResourceBlob.ReadInt32(1624))
        Me.FifteenthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(1628), System.Windows.Forms.PictureBoxSizeMode)
        Me.FifteenthPictureBox.TabIndex = ResourceBlob.ReadInt32(1632)
        Me.FifteenthPictureBox.TabStop = ResourceBlob.ReadInt32(1636) <> 0
        '
        'SixteenthPictureBox
        '
        Me.SixteenthPictureBox.Dock = CType(ResourceBlob.ReadInt32(1640), System.Windows.Forms.DockStyle)
        Me.SixteenthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1644), ResourceBlob.ReadInt32(1648))
        Me.SixteenthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(1652))
        Me.SixteenthPictureBox.Name = ResourceStrings.ReadString(4457)
        Me.SixteenthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1656), ResourceBlob.ReadInt32(1660))
        Me.SixteenthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(1664), System.Windows.Forms.PictureBoxSizeMode)
        Me.SixteenthPictureBox.TabIndex = ResourceBlob.ReadInt32(1668)
        Me.SixteenthPictureBox.TabStop = ResourceBlob.ReadInt32(1672) <> 0
        '
        'FifthPictureBox
        '
        Me.FifthPictureBox.Dock = CType(ResourceBlob.ReadInt32(1676), System.Windows.Forms.DockStyle)
        Me.FifthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1680), ResourceBlob.ReadInt32(1684))
        Me.FifthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(1688))
        Me.FifthPictureBox.Name = ResourceStrings.ReadString(4484)
        Me.FifthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1692), ResourceBlob.ReadInt32(1696))
        Me.FifthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(1700), System.Windows.Forms.PictureBoxSizeMode)
        Me.FifthPictureBox.TabIndex = ResourceBlob.ReadInt32(1704)
        Me.FifthPictureBox.TabStop = ResourceBlob.ReadInt32(1708) <> 0
        '
        'ThirdPhotoEdit
        '
        Me.ThirdPhotoEdit.BackgroundImage = ImageResources.OutboundOrder
        Me.ThirdPhotoEdit.BackgroundImageLayout = CType(ResourceBlob.ReadInt32(1712), System.Windows.Forms.ImageLayout)
        Me.ThirdPhotoEdit.Dock = CType(ResourceBlob.ReadInt32(1716), System.Windows.Forms.DockStyle)
        Me.ThirdPhotoEdit.EditValue = ImageResources.OutboundOrderFLAG
        Me.ThirdPhotoEdit.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1720), ResourceBlob.ReadInt32(1724))
        Me.ThirdPhotoEdit.Name = ResourceStrings.ReadString(4511)
        Me.ThirdPhotoEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.ThirdPhotoEdit.Properties.Appearance.Options.UseBackColor = ResourceBlob.ReadInt32(1728) <> 0
        Me.ThirdPhotoEdit.Properties.BorderStyle = CType(ResourceBlob.ReadInt32(1732), DevExpress.XtraEditors.Controls.BorderStyles)
        Me.ThirdPhotoEdit.Properties.PictureAlignment = CType(ResourceBlob.ReadInt32(1736), System.Drawing.ContentAlignment)
        Me.ThirdPhotoEdit.Properties.ShowMenu = ResourceBlob.ReadInt32(1740) <> 0
        Me.ThirdPhotoEdit.Properties.SizeMode = CType(ResourceBlob.ReadInt32(1744), DevExpress.XtraEditors.Controls.PictureSizeMode)
        Me.ThirdPhotoEdit.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1748), ResourceBlob.ReadInt32(1752))
        Me.ThirdPhotoEdit.TabIndex = ResourceBlob.ReadInt32(1756)
        '
        'FifthLayoutPanel
        '
        Me.FifthLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(1760)
        Me.FifthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1764), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1768)))
        Me.FifthLayoutPanel.Controls.Add(Me.EighthLayoutPanel, ResourceBlob.ReadInt32(1772), ResourceBlob.ReadInt32(1776))
        Me.FifthLayoutPanel.Controls.Add(Me.FourthPhotoEdit, ResourceBlob.ReadInt32(1780), ResourceBlob.ReadInt32(1784))
        Me.FifthLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(1788), System.Windows.Forms.DockStyle)
        Me.FifthLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1792), ResourceBlob.ReadInt32(1796))
        Me.FifthLayoutPanel.Name = ResourceStrings.ReadString(4536)
        Me.FifthLayoutPanel.RowCount = ResourceBlob.ReadInt32(1800)
        Me.FifthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1804), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1808)))
        Me.FifthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1812), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1816)))
        Me.FifthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1820), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1824)))
        Me.FifthLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1828), ResourceBlob.ReadInt32(1832))
        Me.FifthLayoutPanel.TabIndex = ResourceBlob.ReadInt32(1836)
        '
        'EighthLayoutPanel
        '
        Me.EighthLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(1840)
        Me.EighthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1844), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1848)))
        Me.EighthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1852), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1856)))
        Me.EighthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1860), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1864)))
        Me.EighthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(1868), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1872)))
        Me.EighthLayoutPanel.Controls.Add(Me.EleventhPictureBox, ResourceBlob.ReadInt32(1876), ResourceBlob.ReadInt32(1880))
        Me.EighthLayoutPanel.Controls.Add(Me.SlotPicture12, ResourceBlob.ReadInt32(1884), ResourceBlob.ReadInt32(1888))
        Me.EighthLayoutPanel.Controls.Add(Me.SlotPicture13, ResourceBlob.ReadInt32(1892), ResourceBlob.ReadInt32(1896))
        Me.EighthLayoutPanel.Controls.Add(Me.SixthPictureBox, ResourceBlob.ReadInt32(1900), ResourceBlob.ReadInt32(1904))
        Me.EighthLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(1908), System.Windows.Forms.DockStyle)
        Me.EighthLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1912), ResourceBlob.ReadInt32(1916))
        Me.EighthLayoutPanel.Name = ResourceStrings.ReadString(4571)
        Me.EighthLayoutPanel.RowCount = ResourceBlob.ReadInt32(1920)
        Me.EighthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(1924), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(1928)))
        Me.EighthLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1932), ResourceBlob.ReadInt32(1936))
        Me.EighthLayoutPanel.TabIndex = ResourceBlob.ReadInt32(1940)
        '
        'EleventhPictureBox
        '
        Me.EleventhPictureBox.Dock = CType(ResourceBlob.ReadInt32(1944), System.Windows.Forms.DockStyle)
        Me.EleventhPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1948), ResourceBlob.ReadInt32(1952))
        Me.EleventhPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(1956))
        Me.EleventhPictureBox.Name = ResourceStrings.ReadString(4588)
        Me.EleventhPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1960), ResourceBlob.ReadInt32(1964))
        Me.EleventhPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(1968), System.Windows.Forms.PictureBoxSizeMode)
        Me.EleventhPictureBox.TabIndex = ResourceBlob.ReadInt32(1972)
        Me.EleventhPictureBox.TabStop = ResourceBlob.ReadInt32(1976) <> 0
        '
        'SlotPicture12
        '
        Me.SlotPicture12.Dock = CType(ResourceBlob.ReadInt32(1980), System.Windows.Forms.DockStyle)
        Me.SlotPicture12.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(1984), ResourceBlob.ReadInt32(1988))
        Me.SlotPicture12.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(1992))
        Me.SlotPicture12.Name = ResourceStrings.ReadString(4615)
        Me.SlotPicture12.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(1996), ResourceBlob.ReadInt32(2000))
        Me.SlotPicture12.SizeMode = CType(ResourceBlob.ReadInt32(2004), System.Windows.Forms.PictureBoxSizeMode)
        Me.SlotPicture12.TabIndex = ResourceBlob.ReadInt32(2008)
        Me.SlotPicture12.TabStop = ResourceBlob.ReadInt32(2012) <> 0
        '
        'SlotPicture13
        '
        Me.SlotPicture13.Dock = CType(ResourceBlob.ReadInt32(2016), System.Windows.Forms.DockStyle)
        Me.SlotPicture13.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2020), ResourceBlob.ReadInt32(2024))
        Me.SlotPicture13.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2028))
        Me.SlotPicture13.Name = ResourceStrings.ReadString(4642)
        Me.SlotPicture13.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2032), ResourceBlob.ReadInt32(2036))
        Me.SlotPicture13.SizeMode = CType(ResourceBlob.ReadInt32(2040), System.Windows.Forms.PictureBoxSizeMode)
        Me.SlotPicture13.TabIndex = ResourceBlob.ReadInt32(2044)
        Me.SlotPicture13.TabStop = ResourceBlob.ReadInt32(2048) <> 0
        '
        'SixthPictureBox
        '
        Me.SixthPictureBox.Dock = CType(ResourceBlob.ReadInt32(2052), System.Windows.Forms.DockStyle)
        Me.SixthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2056), ResourceBlob.ReadInt32(2060))
        Me.SixthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2064))
        Me.SixthPictureBox.Name = ResourceStrings.ReadString(4669)
        Me.SixthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2068), ResourceBlob.ReadInt32(2072))
        Me.SixthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2076), System.Windows.Forms.PictureBoxSizeMode)
        Me.SixthPictureBox.TabIndex = ResourceBlob.ReadInt32(2080)
        Me.SixthPictureBox.TabStop = ResourceBlob.ReadInt32(2084) <> 0
        '
        'FourthPhotoEdit
        '
        Me.FourthPhotoEdit.BackgroundImage = ImageResources.QualityControlRework
        Me.FourthPhotoEdit.BackgroundImageLayout = CType(ResourceBlob.ReadInt32(2088), System.Windows.Forms.ImageLayout)
        Me.FourthPhotoEdit.Dock = CType(ResourceBlob.ReadInt32(2092), System.Windows.Forms.DockStyle)
        Me.FourthPhotoEdit.EditValue = ImageResources.QualityControlReworkFLAG
        Me.FourthPhotoEdit.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2096), ResourceBlob.ReadInt32(2100))
        Me.FourthPhotoEdit.Name = ResourceStrings.ReadString(4696)
        Me.FourthPhotoEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.FourthPhotoEdit.Properties.Appearance.Options.UseBackColor = ResourceBlob.ReadInt32(2104) <> 0
        Me.FourthPhotoEdit.Properties.BorderStyle = CType(ResourceBlob.ReadInt32(2108), DevExpress.XtraEditors.Controls.BorderStyles)
        Me.FourthPhotoEdit.Properties.PictureAlignment = CType(ResourceBlob.ReadInt32(2112), System.Drawing.ContentAlignment)
        Me.FourthPhotoEdit.Properties.ShowMenu = ResourceBlob.ReadInt32(2116) <> 0
        Me.FourthPhotoEdit.Properties.SizeMode = CType(ResourceBlob.ReadInt32(2120), DevExpress.XtraEditors.Controls.PictureSizeMode)
        Me.FourthPhotoEdit.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2124), ResourceBlob.ReadInt32(2128))
        Me.FourthPhotoEdit.TabIndex = ResourceBlob.ReadInt32(2132)
        '
        'SecondLayoutPanel
        '
        Me.SecondLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(2136)
        Me.SecondLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2140), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2144)))
        Me.SecondLayoutPanel.Controls.Add(Me.FirstPhotoEdit, ResourceBlob.ReadInt32(2148), ResourceBlob.ReadInt32(2152))
        Me.SecondLayoutPanel.Controls.Add(Me.SixthLayoutPanel, ResourceBlob.ReadInt32(2156), ResourceBlob.ReadInt32(2160))
        Me.SecondLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(2164), System.Windows.Forms.DockStyle)
        Me.SecondLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2168), ResourceBlob.ReadInt32(2172))
        Me.SecondLayoutPanel.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2176))
        Me.SecondLayoutPanel.Name = ResourceStrings.ReadString(4721)
        Me.SecondLayoutPanel.RowCount = ResourceBlob.ReadInt32(2180)
        Me.SecondLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2184), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2188)))
        Me.SecondLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2192), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2196)))
        Me.SecondLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2200), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2204)))
        Me.SecondLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2208), ResourceBlob.ReadInt32(2212))
        Me.SecondLayoutPanel.TabIndex = ResourceBlob.ReadInt32(2216)
        '
        'FirstPhotoEdit
        '
        Me.FirstPhotoEdit.BackgroundImage = ImageResources.Inventory
        Me.FirstPhotoEdit.BackgroundImageLayout = CType(ResourceBlob.ReadInt32(2220), System.Windows.Forms.ImageLayout)
        Me.FirstPhotoEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FirstPhotoEdit.Dock = CType(ResourceBlob.ReadInt32(2224), System.Windows.Forms.DockStyle)
        Me.FirstPhotoEdit.EditValue = ImageResources.InventoryFLAG
        Me.FirstPhotoEdit.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2228), ResourceBlob.ReadInt32(2232))
        Me.FirstPhotoEdit.Name = ResourceStrings.ReadString(4756)
        Me.FirstPhotoEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.FirstPhotoEdit.Properties.Appearance.Options.UseBackColor = ResourceBlob.ReadInt32(2236) <> 0
        Me.FirstPhotoEdit.Properties.BorderStyle = CType(ResourceBlob.ReadInt32(2240), DevExpress.XtraEditors.Controls.BorderStyles)
        Me.FirstPhotoEdit.Properties.PictureAlignment = CType(ResourceBlob.ReadInt32(2244), System.Drawing.ContentAlignment)
        Me.FirstPhotoEdit.Properties.ShowMenu = ResourceBlob.ReadInt32(2248) <> 0
        Me.FirstPhotoEdit.Properties.SizeMode = CType(ResourceBlob.ReadInt32(2252), DevExpress.XtraEditors.Controls.PictureSizeMode)
        Me.FirstPhotoEdit.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2256), ResourceBlob.ReadInt32(2260))
        Me.FirstPhotoEdit.TabIndex = ResourceBlob.ReadInt32(2264)
        Me.FirstPhotoEdit.TabStop = ResourceBlob.ReadInt32(2268) <> 0
        '
        'SixthLayoutPanel
        '
        Me.SixthLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(2272)
        Me.SixthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2276), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2280)))
        Me.SixthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2284), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2288)))
        Me.SixthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2292), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2296)))
        Me.SixthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2300), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2304)))
        Me.SixthLayoutPanel.Controls.Add(Me.FirstPictureBox, ResourceBlob.ReadInt32(2308), ResourceBlob.ReadInt32(2312))
        Me.SixthLayoutPanel.Controls.Add(Me.SecondPictureBox, ResourceBlob.ReadInt32(2316), ResourceBlob.ReadInt32(2320))
        Me.SixthLayoutPanel.Controls.Add(Me.SlotPicture3, ResourceBlob.ReadInt32(2324), ResourceBlob.ReadInt32(2328))
        Me.SixthLayoutPanel.Controls.Add(Me.FourthPictureBox, ResourceBlob.ReadInt32(2332), ResourceBlob.ReadInt32(2336))
        Me.SixthLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(2340), System.Windows.Forms.DockStyle)
        Me.SixthLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2344), ResourceBlob.ReadInt32(2348))
        Me.SixthLayoutPanel.Name = ResourceStrings.ReadString(4781)
        Me.SixthLayoutPanel.RowCount = ResourceBlob.ReadInt32(2352)
        Me.SixthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2356), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2360)))
        Me.SixthLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2364), ResourceBlob.ReadInt32(2368))
        Me.SixthLayoutPanel.TabIndex = ResourceBlob.ReadInt32(2372)
        '
        'FirstPictureBox
        '
        Me.FirstPictureBox.Dock = CType(ResourceBlob.ReadInt32(2376), System.Windows.Forms.DockStyle)
        Me.FirstPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2380), ResourceBlob.ReadInt32(2384))
        Me.FirstPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2388))
        Me.FirstPictureBox.Name = ResourceStrings.ReadString(4798)
        Me.FirstPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2392), ResourceBlob.ReadInt32(2396))
        Me.FirstPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2400), System.Windows.Forms.PictureBoxSizeMode)
        Me.FirstPictureBox.TabIndex = ResourceBlob.ReadInt32(2404)
        Me.FirstPictureBox.TabStop = ResourceBlob.ReadInt32(2408) <> 0
        '
        'SecondPictureBox
        '
        Me.SecondPictureBox.Dock = CType(ResourceBlob.ReadInt32(2412), System.Windows.Forms.DockStyle)
        Me.SecondPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2416), ResourceBlob.ReadInt32(2420))
        Me.SecondPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2424))
        Me.SecondPictureBox.Name = ResourceStrings.ReadString(4825)
        Me.SecondPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2428), ResourceBlob.ReadInt32(2432))
        Me.SecondPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2436), System.Windows.Forms.PictureBoxSizeMode)
        Me.SecondPictureBox.TabIndex = ResourceBlob.ReadInt32(2440)
        Me.SecondPictureBox.TabStop = ResourceBlob.ReadInt32(2444) <> 0
        '
        'SlotPicture3
        '
        Me.SlotPicture3.Dock = CType(ResourceBlob.ReadInt32(2448), System.Windows.Forms.DockStyle)
        Me.SlotPicture3.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2452), ResourceBlob.ReadInt32(2456))
        Me.SlotPicture3.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2460))
        Me.SlotPicture3.Name = ResourceStrings.ReadString(4852)
        Me.SlotPicture3.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2464), ResourceBlob.ReadInt32(2468))
        Me.SlotPicture3.SizeMode = CType(ResourceBlob.ReadInt32(2472), System.Windows.Forms.PictureBoxSizeMode)
        Me.SlotPicture3.TabIndex = ResourceBlob.ReadInt32(2476)
        Me.SlotPicture3.TabStop = ResourceBlob.ReadInt32(2480) <> 0
        '
        'FourthPictureBox
        '
        Me.FourthPictureBox.Dock = CType(ResourceBlob.ReadInt32(2484), System.Windows.Forms.DockStyle)
        Me.FourthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2488), ResourceBlob.ReadInt32(2492))
        Me.FourthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2496))
        Me.FourthPictureBox.Name = ResourceStrings.ReadString(4879)
        Me.FourthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2500), ResourceBlob.ReadInt32(2504))
        Me.FourthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2508), System.Windows.Forms.PictureBoxSizeMode)
        Me.FourthPictureBox.TabIndex = ResourceBlob.ReadInt32(2512)
        Me.FourthPictureBox.TabStop = ResourceBlob.ReadInt32(2516) <> 0
        '
        'ThirdLayoutPanel
        '
        Me.ThirdLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(2520)
        Me.ThirdLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2524), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2528)))
        Me.ThirdLayoutPanel.Controls.Add(Me.NinthLayoutPanel, ResourceBlob.ReadInt32(2532), ResourceBlob.ReadInt32(2536))
        Me.ThirdLayoutPanel.Controls.Add(Me.SecondPhotoEdit, ResourceBlob.ReadInt32(2540), ResourceBlob.ReadInt32(2544))
        Me.ThirdLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(2548), System.Windows.Forms.DockStyle)
        Me.ThirdLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2552), ResourceBlob.ReadInt32(2556))
        Me.ThirdLayoutPanel.Name = ResourceStrings.ReadString(4906)
        Me.ThirdLayoutPanel.RowCount = ResourceBlob.ReadInt32(2560)
        Me.ThirdLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2564), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2568)))
        Me.ThirdLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2572), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2576)))
        Me.ThirdLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2580), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2584)))
        Me.ThirdLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2588), ResourceBlob.ReadInt32(2592))
        Me.ThirdLayoutPanel.TabIndex = ResourceBlob.ReadInt32(2596)
        '
        'NinthLayoutPanel
        '
        Me.NinthLayoutPanel.ColumnCount = ResourceBlob.ReadInt32(2600)
        Me.NinthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2604), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2608)))
        Me.NinthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2612), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2616)))
        Me.NinthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2620), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2624)))
        Me.NinthLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(2628), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2632)))
        Me.NinthLayoutPanel.Controls.Add(Me.EighthPictureBox, ResourceBlob.ReadInt32(2636), ResourceBlob.ReadInt32(2640))
        Me.NinthLayoutPanel.Controls.Add(Me.NinthPictureBox, ResourceBlob.ReadInt32(2644), ResourceBlob.ReadInt32(2648))
        Me.NinthLayoutPanel.Controls.Add(Me.SlotPicture10, ResourceBlob.ReadInt32(2652), ResourceBlob.ReadInt32(2656))
        Me.NinthLayoutPanel.Controls.Add(Me.SeventhPictureBox, ResourceBlob.ReadInt32(2660), ResourceBlob.ReadInt32(2664))
        Me.NinthLayoutPanel.Dock = CType(ResourceBlob.ReadInt32(2668), System.Windows.Forms.DockStyle)
        Me.NinthLayoutPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2672), ResourceBlob.ReadInt32(2676))
        Me.NinthLayoutPanel.Name = ResourceStrings.ReadString(4941)
        Me.NinthLayoutPanel.RowCount = ResourceBlob.ReadInt32(2680)
        Me.NinthLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(2684), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(2688)))
        Me.NinthLayoutPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2692), ResourceBlob.ReadInt32(2696))
        Me.NinthLayoutPanel.TabIndex = ResourceBlob.ReadInt32(2700)
        '
        'EighthPictureBox
        '
        Me.EighthPictureBox.Dock = CType(ResourceBlob.ReadInt32(2704), System.Windows.Forms.DockStyle)
        Me.EighthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2708), ResourceBlob.ReadInt32(2712))
        Me.EighthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2716))
        Me.EighthPictureBox.Name = ResourceStrings.ReadString(4958)
        Me.EighthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2720), ResourceBlob.ReadInt32(2724))
        Me.EighthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2728), System.Windows.Forms.PictureBoxSizeMode)
        Me.EighthPictureBox.TabIndex = ResourceBlob.ReadInt32(2732)
        Me.EighthPictureBox.TabStop = ResourceBlob.ReadInt32(2736) <> 0
        '
        'NinthPictureBox
        '
        Me.NinthPictureBox.Dock = CType(ResourceBlob.ReadInt32(2740), System.Windows.Forms.DockStyle)
        Me.NinthPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2744), ResourceBlob.ReadInt32(2748))
        Me.NinthPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2752))
        Me.NinthPictureBox.Name = ResourceStrings.ReadString(4985)
        Me.NinthPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2756), ResourceBlob.ReadInt32(2760))
        Me.NinthPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2764), System.Windows.Forms.PictureBoxSizeMode)
        Me.NinthPictureBox.TabIndex = ResourceBlob.ReadInt32(2768)
        Me.NinthPictureBox.TabStop = ResourceBlob.ReadInt32(2772) <> 0
        '
        'SlotPicture10
        '
        Me.SlotPicture10.Dock = CType(ResourceBlob.ReadInt32(2776), System.Windows.Forms.DockStyle)
        Me.SlotPicture10.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2780), ResourceBlob.ReadInt32(2784))
        Me.SlotPicture10.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2788))
        Me.SlotPicture10.Name = ResourceStrings.ReadString(5012)
        Me.SlotPicture10.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2792), ResourceBlob.ReadInt32(2796))
        Me.SlotPicture10.SizeMode = CType(ResourceBlob.ReadInt32(2800), System.Windows.Forms.PictureBoxSizeMode)
        Me.SlotPicture10.TabIndex = ResourceBlob.ReadInt32(2804)
        Me.SlotPicture10.TabStop = ResourceBlob.ReadInt32(2808) <> 0
        '
        'SeventhPictureBox
        '
        Me.SeventhPictureBox.Dock = CType(ResourceBlob.ReadInt32(2812), System.Windows.Forms.DockStyle)
        Me.SeventhPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2816), ResourceBlob.ReadInt32(2820))
        Me.SeventhPictureBox.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(2824))
        Me.SeventhPictureBox.Name = ResourceStrings.ReadString(5039)
        Me.SeventhPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2828), ResourceBlob.ReadInt32(2832))
        Me.SeventhPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2836), System.Windows.Forms.PictureBoxSizeMode)
        Me.SeventhPictureBox.TabIndex = ResourceBlob.ReadInt32(2840)
        Me.SeventhPictureBox.TabStop = ResourceBlob.ReadInt32(2844) <> 0
        '
        'SecondPhotoEdit
        '
        Me.SecondPhotoEdit.BackgroundImage = ImageResources.ProcessControl
        Me.SecondPhotoEdit.BackgroundImageLayout = CType(ResourceBlob.ReadInt32(2848), System.Windows.Forms.ImageLayout)
        Me.SecondPhotoEdit.Dock = CType(ResourceBlob.ReadInt32(2852), System.Windows.Forms.DockStyle)
        Me.SecondPhotoEdit.EditValue = ImageResources.ProcessControlFlag
        Me.SecondPhotoEdit.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2856), ResourceBlob.ReadInt32(2860))
        Me.SecondPhotoEdit.Name = ResourceStrings.ReadString(5066)
        Me.SecondPhotoEdit.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.SecondPhotoEdit.Properties.Appearance.Options.UseBackColor = ResourceBlob.ReadInt32(2864) <> 0
        Me.SecondPhotoEdit.Properties.BorderStyle = CType(ResourceBlob.ReadInt32(2868), DevExpress.XtraEditors.Controls.BorderStyles)
        Me.SecondPhotoEdit.Properties.PictureAlignment = CType(ResourceBlob.ReadInt32(2872), System.Drawing.ContentAlignment)
        Me.SecondPhotoEdit.Properties.ShowMenu = ResourceBlob.ReadInt32(2876) <> 0
        Me.SecondPhotoEdit.Properties.SizeMode = CType(ResourceBlob.ReadInt32(2880), DevExpress.XtraEditors.Controls.PictureSizeMode)
        Me.SecondPhotoEdit.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2884), ResourceBlob.ReadInt32(2888))
        Me.SecondPhotoEdit.TabIndex = ResourceBlob.ReadInt32(2892)
        '
        'StartReadingButton
        '
        Me.StartReadingButton.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StartReadingButton.FlatStyle = CType(ResourceBlob.ReadInt32(2896), System.Windows.Forms.FlatStyle)
        Me.StartReadingButton.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(2900), CType(ResourceBlob.ReadInt32(2904), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(2908), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(2912)))
        Me.StartReadingButton.ForeColor = System.Drawing.Color.Black
        Me.StartReadingButton.Image = ImageResources.StartGreen
        Me.StartReadingButton.ImageAlign = CType(ResourceBlob.ReadInt32(2916), System.Drawing.ContentAlignment)
        Me.StartReadingButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2920), ResourceBlob.ReadInt32(2924))
        Me.StartReadingButton.Name = ResourceStrings.ReadString(5091)
        Me.StartReadingButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2928), ResourceBlob.ReadInt32(2932))
        Me.StartReadingButton.TabIndex = ResourceBlob.ReadInt32(2936)
        Me.StartReadingButton.Text = ResourceStrings.ReadString(5126)
        Me.StartReadingButton.TextAlign = CType(ResourceBlob.ReadInt32(2940), System.Drawing.ContentAlignment)
        Me.StartReadingButton.TextImageRelation = CType(ResourceBlob.ReadInt32(2944), System.Windows.Forms.TextImageRelation)
        Me.StartReadingButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(2948) <> 0
        '
        'HeaderPictureBox
        '
        Me.HeaderPictureBox.Anchor = CType(ResourceBlob.ReadInt32(2952), System.Windows.Forms.AnchorStyles)
        Me.HeaderPictureBox.Image = ImageResources.WoodTrackLogo
        Me.HeaderPictureBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(2956), ResourceBlob.ReadInt32(2960))
        Me.HeaderPictureBox.Name = ResourceStrings.ReadString(5157)
        Me.HeaderPictureBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(2964), ResourceBlob.ReadInt32(2968))
        Me.HeaderPictureBox.SizeMode = CType(ResourceBlob.ReadInt32(2972), System.Windows.Forms.PictureBoxSizeMode)
        Me.HeaderPictureBox.TabIndex = ResourceBlob.ReadInt32(2976)
        Me.HeaderPictureBox.TabStop = ResourceBlob.ReadInt32(2980) <> 0
        '
        'StopReadingButton
        '
        Me.StopReadingButton.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StopReadingButton.Enabled = ResourceBlob.ReadInt32(2984) <> 0
        Me.StopReadingButton.FlatStyle = CType(ResourceBlob.ReadInt32(2988), System.Windows.Forms.FlatStyle)
        Me.StopReadingButton.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(2992), CType(ResourceBlob.ReadInt32(2996), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(3000), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(3004)))
        Me.StopReadingButton.ForeColor = System.Drawing.Color.Black
        Me.StopReadingButton.Image = ImageResources.StopRed
        Me.StopReadingButton.ImageAlign = CType(ResourceBlob.ReadInt32(3008), System.Drawing.ContentAlignment)
        Me.StopReadingButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3012), ResourceBlob.ReadInt32(3016))
        Me.StopReadingButton.Name = ResourceStrings.ReadString(5180)
        Me.StopReadingButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3020), ResourceBlob.ReadInt32(3024))
        Me.StopReadingButton.TabIndex = ResourceBlob.ReadInt32(3028)
        Me.StopReadingButton.Text = ResourceStrings.ReadString(5195)
        Me.StopReadingButton.TextAlign = CType(ResourceBlob.ReadInt32(3032), System.Drawing.ContentAlignment)
        Me.StopReadingButton.TextImageRelation = CType(ResourceBlob.ReadInt32(3036), System.Windows.Forms.TextImageRelation)
        Me.StopReadingButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(3040) <> 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceBlob.ReadSingle(3044), ResourceBlob.ReadSingle(3048))
        Me.AutoScaleMode = CType(ResourceBlob.ReadInt32(3052), System.Windows.Forms.AutoScaleMode)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(ResourceBlob.ReadInt32(3056), ResourceBlob.ReadInt32(3060))
        Me.ContextMenuStrip = Me.GridContextMenu
        Me.Controls.Add(Me.CountLabel)
        Me.Controls.Add(Me.StartReadingButton)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.HeaderPictureBox)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.StopReadingButton)
        Me.Controls.Add(Me.DetailLabel)
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.FormBorderStyle = CType(ResourceBlob.ReadInt32(3064), System.Windows.Forms.FormBorderStyle)
        Me.Icon = CType(resources.GetObject(ResourceStrings.ReadString(5206)), System.Drawing.Icon)
        Me.Name = ResourceStrings.ReadString(5227)
        Me.Text = ResourceStrings.ReadString(5242)
        Me.GridContextMenu.ResumeLayout(ResourceBlob.ReadInt32(3068) <> 0)
        Me.MainLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3072) <> 0)
        Me.FourthLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3076) <> 0)
        Me.SeventhLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3080) <> 0)
        CType(Me.FourteenthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FifteenthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SixteenthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FifthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThirdPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FifthLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3084) <> 0)
        Me.EighthLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3088) <> 0)
        CType(Me.EleventhPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotPicture12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotPicture13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SixthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FourthPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecondLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3092) <> 0)
        CType(Me.FirstPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SixthLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3096) <> 0)
        CType(Me.FirstPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotPicture3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FourthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThirdLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3100) <> 0)
        Me.NinthLayoutPanel.ResumeLayout(ResourceBlob.ReadInt32(3104) <> 0)
        CType(Me.EighthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NinthPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotPicture10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeventhPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecondPhotoEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeaderPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(ResourceBlob.ReadInt32(3108) <> 0)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
