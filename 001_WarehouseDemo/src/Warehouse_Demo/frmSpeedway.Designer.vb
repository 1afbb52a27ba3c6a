Imports App.Singletons

Namespace Warehouse_Demo
Partial Public Class frmSpeedway
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ConfirmButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents PingButton As System.Windows.Forms.Button
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
    Friend WithEvents ResultsListBox As System.Windows.Forms.ListBox
    Friend WithEvents ReadTestButton As System.Windows.Forms.Button
    Friend WithEvents ReaderStatusLabel As System.Windows.Forms.Label
    Friend WithEvents ControlPanel As System.Windows.Forms.Panel
    Friend WithEvents Antenna4Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents Antenna3Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents Antenna1Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents Antenna2Power As System.Windows.Forms.NumericUpDown
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ReadStatusButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents SetAntennasButton As System.Windows.Forms.Button
    Friend WithEvents StopButton As System.Windows.Forms.Button
    Friend WithEvents FilterGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AntennaLed4 As System.Windows.Forms.PictureBox
    Friend WithEvents AntennaLed3 As System.Windows.Forms.PictureBox
    Friend WithEvents AntennaLed2 As System.Windows.Forms.PictureBox
    Friend WithEvents AntennaLed1 As System.Windows.Forms.PictureBox
    Friend WithEvents Antenna4Enabled As System.Windows.Forms.CheckBox
    Friend WithEvents Antenna3Enabled As System.Windows.Forms.CheckBox
    Friend WithEvents Antenna2Enabled As System.Windows.Forms.CheckBox
    Friend WithEvents Antenna1Enabled As System.Windows.Forms.CheckBox
    Friend WithEvents LocationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents FileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ThresholdLabel As System.Windows.Forms.Label
    Friend WithEvents ActiveCheckBox As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HostTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.PingButton = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.ConnectButton = New System.Windows.Forms.Button()
        Me.ResultsListBox = New System.Windows.Forms.ListBox()
        Me.ReadTestButton = New System.Windows.Forms.Button()
        Me.ReaderStatusLabel = New System.Windows.Forms.Label()
        Me.ControlPanel = New System.Windows.Forms.Panel()
        Me.Antenna4Power = New System.Windows.Forms.NumericUpDown()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.Antenna3Power = New System.Windows.Forms.NumericUpDown()
        Me.SummaryLabel = New System.Windows.Forms.Label()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.Antenna1Power = New System.Windows.Forms.NumericUpDown()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.Antenna2Power = New System.Windows.Forms.NumericUpDown()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.ReadStatusButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.SetAntennasButton = New System.Windows.Forms.Button()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.FilterGroupBox = New System.Windows.Forms.GroupBox()
        Me.AntennaLed4 = New System.Windows.Forms.PictureBox()
        Me.AntennaLed3 = New System.Windows.Forms.PictureBox()
        Me.AntennaLed2 = New System.Windows.Forms.PictureBox()
        Me.AntennaLed1 = New System.Windows.Forms.PictureBox()
        Me.Antenna4Enabled = New System.Windows.Forms.CheckBox()
        Me.Antenna3Enabled = New System.Windows.Forms.CheckBox()
        Me.Antenna2Enabled = New System.Windows.Forms.CheckBox()
        Me.Antenna1Enabled = New System.Windows.Forms.CheckBox()
        Me.LocationTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.FileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ThresholdLabel = New System.Windows.Forms.Label()
        Me.ActiveCheckBox = New System.Windows.Forms.CheckBox()
        Me.MainLayout.SuspendLayout()
        Me.ControlPanel.SuspendLayout()
        CType(Me.Antenna4Power, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Antenna3Power, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Antenna1Power, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Antenna2Power, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FilterGroupBox.SuspendLayout()
        CType(Me.AntennaLed4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AntennaLed3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AntennaLed2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AntennaLed1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainLayout
        '
        Me.MainLayout.Anchor = CType(ResourceBlob.ReadInt32(3448), System.Windows.Forms.AnchorStyles)
        Me.MainLayout.ColumnCount = ResourceBlob.ReadInt32(3452)
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(3456), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(3460)))
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(CType(ResourceBlob.ReadInt32(3464), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(3468)))
        Me.MainLayout.Controls.Add(Me.ConfirmButton, ResourceBlob.ReadInt32(3472), ResourceBlob.ReadInt32(3476))
        Me.MainLayout.Controls.Add(Me.CancelButton, ResourceBlob.ReadInt32(3480), ResourceBlob.ReadInt32(3484))
        Me.MainLayout.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3488), ResourceBlob.ReadInt32(3492))
        Me.MainLayout.Name = ResourceStrings.ReadString(1778)
        Me.MainLayout.RowCount = ResourceBlob.ReadInt32(3496)
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(CType(ResourceBlob.ReadInt32(3500), System.Windows.Forms.SizeType), ResourceBlob.ReadSingle(3504)))
        Me.MainLayout.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3508), ResourceBlob.ReadInt32(3512))
        Me.MainLayout.TabIndex = ResourceBlob.ReadInt32(3516)
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Anchor = CType(ResourceBlob.ReadInt32(3520), System.Windows.Forms.AnchorStyles)
        Me.ConfirmButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3524), ResourceBlob.ReadInt32(3528))
        Me.ConfirmButton.Name = ResourceStrings.ReadString(1813)
        Me.ConfirmButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3532), ResourceBlob.ReadInt32(3536))
        Me.ConfirmButton.TabIndex = ResourceBlob.ReadInt32(3540)
        Me.ConfirmButton.Text = ResourceStrings.ReadString(1832)
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType(ResourceBlob.ReadInt32(3544), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = CType(ResourceBlob.ReadInt32(3548), System.Windows.Forms.DialogResult)
        Me.CancelButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3552), ResourceBlob.ReadInt32(3556))
        Me.CancelButton.Name = ResourceStrings.ReadString(1837)
        Me.CancelButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3560), ResourceBlob.ReadInt32(3564))
        Me.CancelButton.TabIndex = ResourceBlob.ReadInt32(3568)
        Me.CancelButton.Text = ResourceStrings.ReadString(1864)
        '
        'HostTextBox
        '
        Me.HostTextBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3572), ResourceBlob.ReadInt32(3576))
        Me.HostTextBox.MaxLength = ResourceBlob.ReadInt32(3580)
        Me.HostTextBox.Name = ResourceStrings.ReadString(5361)
        Me.HostTextBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3584), ResourceBlob.ReadInt32(3588))
        Me.HostTextBox.TabIndex = ResourceBlob.ReadInt32(3592)
        Me.HostTextBox.Text = ResourceStrings.ReadString(5386)
        Me.HostTextBox.TextAlign = CType(ResourceBlob.ReadInt32(3596), System.Windows.Forms.HorizontalAlignment)
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = ResourceBlob.ReadInt32(3600) <> 0
        Me.TitleLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3604), ResourceBlob.ReadInt32(3608))
        Me.TitleLabel.Name = ResourceStrings.ReadString(2067)
        Me.TitleLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3612), ResourceBlob.ReadInt32(3616))
        Me.TitleLabel.TabIndex = ResourceBlob.ReadInt32(3620)
        Me.TitleLabel.Text = ResourceStrings.ReadString(5411)
        '
        'PingButton
        '
        Me.PingButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3624), ResourceBlob.ReadInt32(3628))
        Me.PingButton.Name = ResourceStrings.ReadString(5432)
        Me.PingButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3632), ResourceBlob.ReadInt32(3636))
        Me.PingButton.TabIndex = ResourceBlob.ReadInt32(3640)
        Me.PingButton.Text = ResourceStrings.ReadString(5447)
        Me.PingButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(3644) <> 0
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = ResourceBlob.ReadInt32(3648) <> 0
        Me.CaptionLabel.BackColor = System.Drawing.Color.Transparent
        Me.CaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3652), ResourceBlob.ReadInt32(3656))
        Me.CaptionLabel.Name = ResourceStrings.ReadString(5456)
        Me.CaptionLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3660), ResourceBlob.ReadInt32(3664))
        Me.CaptionLabel.TabIndex = ResourceBlob.ReadInt32(3668)
        '
        'ConnectButton
        '
        Me.ConnectButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3672), ResourceBlob.ReadInt32(3676))
        Me.ConnectButton.Name = ResourceStrings.ReadString(5483)
        Me.ConnectButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3680), ResourceBlob.ReadInt32(3684))
        Me.ConnectButton.TabIndex = ResourceBlob.ReadInt32(3688)
        Me.ConnectButton.Text = ResourceStrings.ReadString(5504)
        Me.ConnectButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(3692) <> 0
        '
        'ResultsListBox
        '
        Me.ResultsListBox.FormattingEnabled = ResourceBlob.ReadInt32(3696) <> 0
        Me.ResultsListBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3700), ResourceBlob.ReadInt32(3704))
        Me.ResultsListBox.Name = ResourceStrings.ReadString(5519)
        Me.ResultsListBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3708), ResourceBlob.ReadInt32(3712))
        Me.ResultsListBox.TabIndex = ResourceBlob.ReadInt32(3716)
        '
        'ReadTestButton
        '
        Me.ReadTestButton.Enabled = ResourceBlob.ReadInt32(3720) <> 0
        Me.ReadTestButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3724), ResourceBlob.ReadInt32(3728))
        Me.ReadTestButton.Name = ResourceStrings.ReadString(5536)
        Me.ReadTestButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3732), ResourceBlob.ReadInt32(3736))
        Me.ReadTestButton.TabIndex = ResourceBlob.ReadInt32(3740)
        Me.ReadTestButton.Text = ResourceStrings.ReadString(5559)
        Me.ReadTestButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(3744) <> 0
        '
        'ReaderStatusLabel
        '
        Me.ReaderStatusLabel.AutoSize = ResourceBlob.ReadInt32(3748) <> 0
        Me.ReaderStatusLabel.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(3752), CType(ResourceBlob.ReadInt32(3756), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(3760), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(3764)))
        Me.ReaderStatusLabel.ForeColor = System.Drawing.Color.Blue
        Me.ReaderStatusLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3768), ResourceBlob.ReadInt32(3772))
        Me.ReaderStatusLabel.Name = ResourceStrings.ReadString(1956)
        Me.ReaderStatusLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3776), ResourceBlob.ReadInt32(3780))
        Me.ReaderStatusLabel.TabIndex = ResourceBlob.ReadInt32(3784)
        Me.ReaderStatusLabel.Text = ResourceStrings.ReadString(1987)
        '
        'ControlPanel
        '
        Me.ControlPanel.Controls.Add(Me.Antenna4Power)
        Me.ControlPanel.Controls.Add(Me.HintLabel)
        Me.ControlPanel.Controls.Add(Me.Antenna3Power)
        Me.ControlPanel.Controls.Add(Me.SummaryLabel)
        Me.ControlPanel.Controls.Add(Me.UnitLabel)
        Me.ControlPanel.Controls.Add(Me.Antenna1Power)
        Me.ControlPanel.Controls.Add(Me.ErrorLabel)
        Me.ControlPanel.Controls.Add(Me.Antenna2Power)
        Me.ControlPanel.Controls.Add(Me.NoteLabel)
        Me.ControlPanel.Enabled = ResourceBlob.ReadInt32(3788) <> 0
        Me.ControlPanel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3792), ResourceBlob.ReadInt32(3796))
        Me.ControlPanel.Name = ResourceStrings.ReadString(5578)
        Me.ControlPanel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3800), ResourceBlob.ReadInt32(3804))
        Me.ControlPanel.TabIndex = ResourceBlob.ReadInt32(3808)
        '
        'Antenna4Power
        '
        Me.Antenna4Power.DecimalPlaces = ResourceBlob.ReadInt32(3812)
        Me.Antenna4Power.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(3816), CType(ResourceBlob.ReadInt32(3820), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(3824), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(3828)))
        Dim bits(ResourceBlob.ReadInt32(3832) - 1) As Integer
        bits(ResourceBlob.ReadInt32(3836)) = ResourceBlob.ReadInt32(3840)
        bits(ResourceBlob.ReadInt32(3844)) = ResourceBlob.ReadInt32(3848)
        bits(ResourceBlob.ReadInt32(3852)) = ResourceBlob.ReadInt32(3856)
        bits(ResourceBlob.ReadInt32(3860)) = ResourceBlob.ReadInt32(3864)
        Me.Antenna4Power.Increment = New Decimal(bits)
        Me.Antenna4Power.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(3868), ResourceBlob.ReadInt32(3872))
        bits = New Integer(ResourceBlob.ReadInt32(3876) - 1) {}
        bits(ResourceBlob.ReadInt32(3880)) = ResourceBlob.ReadInt32(3884)
        bits(ResourceBlob.ReadInt32(3888)) = ResourceBlob.ReadInt32(3892)
        bits(ResourceBlob.ReadInt32(3896)) = ResourceBlob.ReadInt32(3900)
        bits(ResourceBlob.ReadInt32(3904)) = ResourceBlob.ReadInt32(3908)
        Me.Antenna4Power.Maximum = New Decimal(bits)
        bits = New Integer(ResourceBlob.ReadInt32(3912) - 1) {}
        bits(ResourceBlob.ReadInt32(3916)) = ResourceBlob.ReadInt32(3920)
        bits(ResourceBlob.ReadInt32(3924)) = ResourceBlob.ReadInt32(3928)
        bits(ResourceBlob.ReadInt32(3932)) = ResourceBlob.ReadInt32(3936)
        bits(ResourceBlob.ReadInt32(3940)) = ResourceBlob.ReadInt32(3944)
        Me.Antenna4Power.Minimum = New Decimal(bits)
        Me.Antenna4Power.Name = ResourceStrings.ReadString(5597)
        Me.Antenna4Power.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(3948), ResourceBlob.ReadInt32(3952))
        Me.Antenna4Power.TabIndex = ResourceBlob.ReadInt32(3956)
        bits = New Integer(ResourceBlob.ReadInt32(3960) - 1) {}
        bits(ResourceBlob.ReadInt32(3964)) = ResourceBlob.ReadInt32(3968)
        bits(ResourceBlob.ReadInt32(3972)) = ResourceBlob.ReadInt32(3976)
        bits(ResourceBlob.ReadInt32(3980)) = ResourceBlob.ReadInt32(3984)
        bits(ResourceBlob.ReadInt32(3988)) = ResourceBlob.ReadInt32(3992)
        Me.Antenna4Power.Value = New Decimal(bits)
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = ResourceBlob.ReadInt32(3996) <> 0
        Me.HintLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4000), ResourceBlob.ReadInt32(4004))
        Me.HintLabel.Name = ResourceStrings.ReadString(5622)
        Me.HintLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4008), ResourceBlob.ReadInt32(4012))
        Me.HintLabel.TabIndex = ResourceBlob.ReadInt32(4016)
        Me.HintLabel.Text = ResourceStrings.ReadString(5635)
        '
        'Antenna3Power
        '
        Me.Antenna3Power.DecimalPlaces = ResourceBlob.ReadInt32(4020)
        Me.Antenna3Power.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(4024), CType(ResourceBlob.ReadInt32(4028), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(4032), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(4036)))
        bits = New Integer(ResourceBlob.ReadInt32(4040) - 1) {}
        bits(ResourceBlob.ReadInt32(4044)) = ResourceBlob.ReadInt32(4048)
        bits(ResourceBlob.ReadInt32(4052)) = ResourceBlob.ReadInt32(4056)
        bits(ResourceBlob.ReadInt32(4060)) = ResourceBlob.ReadInt32(4064)
        bits(ResourceBlob.ReadInt32(4068)) = ResourceBlob.ReadInt32(4072)
        Me.Antenna3Power.Increment = New Decimal(bits)
        Me.Antenna3Power.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4076), ResourceBlob.ReadInt32(4080))
        bits = New Integer(ResourceBlob.ReadInt32(4084) - 1) {}
        bits(ResourceBlob.ReadInt32(4088)) = ResourceBlob.ReadInt32(4092)
        bits(ResourceBlob.ReadInt32(4096)) = ResourceBlob.ReadInt32(4100)
        bits(ResourceBlob.ReadInt32(4104)) = ResourceBlob.ReadInt32(4108)
        bits(ResourceBlob.ReadInt32(4112)) = ResourceBlob.ReadInt32(4116)
        Me.Antenna3Power.Maximum = New Decimal(bits)
        bits = New Integer(ResourceBlob.ReadInt32(4120) - 1) {}
        bits(ResourceBlob.ReadInt32(4124)) = ResourceBlob.ReadInt32(4128)
        bits(ResourceBlob.ReadInt32(4132)) = ResourceBlob.ReadInt32(4136)
        bits(ResourceBlob.ReadInt32(4140)) = ResourceBlob.ReadInt32(4144)
        bits(ResourceBlob.ReadInt32(4148)) = ResourceBlob.ReadInt32(4152)
        Me.Antenna3Power.Minimum = New Decimal(bits)
        Me.Antenna3Power.Name = ResourceStrings.ReadString(5666)
        Me.Antenna3Power.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4156), ResourceBlob.ReadInt32(4160))
        Me.Antenna3Power.TabIndex = ResourceBlob.ReadInt32(4164)
        bits = New Integer(ResourceBlob.ReadInt32(4168) - 1) {}
        bits(ResourceBlob.ReadInt32(4172)) = ResourceBlob.ReadInt32(4176)
        bits(ResourceBlob.ReadInt32(4180)) = ResourceBlob.ReadInt32(4184)
        bits(ResourceBlob.ReadInt32(4188)) = ResourceBlob.ReadInt32(4192)
        bits(ResourceBlob.ReadInt32(4196)) = ResourceBlob.ReadInt32(4200)
        Me.Antenna3Power.Value = New Decimal(bits)
        '
        'SummaryLabel
        '
        Me.SummaryLabel.AutoSize = ResourceBlob.ReadInt32(4204) <> 0
        Me.SummaryLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4208), ResourceBlob.ReadInt32(4212))
        Me.SummaryLabel.Name = ResourceStrings.ReadString(5691)
        Me.SummaryLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4216), ResourceBlob.ReadInt32(4220))
        Me.SummaryLabel.TabIndex = ResourceBlob.ReadInt32(4224)
        Me.SummaryLabel.Text = ResourceStrings.ReadString(5704)
        '
        'UnitLabel
        '
        Me.UnitLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4228), ResourceBlob.ReadInt32(4232))
        Me.UnitLabel.Name = ResourceStrings.ReadString(5735)
        Me.UnitLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4236), ResourceBlob.ReadInt32(4240))
        Me.UnitLabel.TabIndex = ResourceBlob.ReadInt32(4244)
        Me.UnitLabel.Text = ResourceStrings.ReadString(5748)
        Me.UnitLabel.TextAlign = CType(ResourceBlob.ReadInt32(4248), System.Drawing.ContentAlignment)
        '
        'Antenna1Power
        '
        Me.Antenna1Power.DecimalPlaces = ResourceBlob.ReadInt32(4252)
        Me.Antenna1Power.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(4256), CType(ResourceBlob.ReadInt32(4260), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(4264), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(4268)))
        bits = New Integer(ResourceBlob.ReadInt32(4272) - 1) {}
        bits(ResourceBlob.ReadInt32(4276)) = ResourceBlob.ReadInt32(4280)
        bits(ResourceBlob.ReadInt32(4284)) = ResourceBlob.ReadInt32(4288)
        bits(ResourceBlob.ReadInt32(4292)) = ResourceBlob.ReadInt32(4296)
        bits(ResourceBlob.ReadInt32(4300)) = ResourceBlob.ReadInt32(4304)
        Me.Antenna1Power.Increment = New Decimal(bits)
        Me.Antenna1Power.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4308), ResourceBlob.ReadInt32(4312))
        bits = New Integer(ResourceBlob.ReadInt32(4316) - 1) {}
        bits(ResourceBlob.ReadInt32(4320)) = ResourceBlob.ReadInt32(4324)
        bits(ResourceBlob.ReadInt32(4328)) = ResourceBlob.ReadInt32(4332)
        bits(ResourceBlob.ReadInt32(4336)) = ResourceBlob.ReadInt32(4340)
        bits(ResourceBlob.ReadInt32(4344)) = ResourceBlob.ReadInt32(4348)
        Me.Antenna1Power.Maximum = New Decimal(bits)
        bits = New Integer(ResourceBlob.ReadInt32(4352) - 1) {}
        bits(ResourceBlob.ReadInt32(4356)) = ResourceBlob.ReadInt32(4360)
        bits(ResourceBlob.ReadInt32(4364)) = ResourceBlob.ReadInt32(4368)
        bits(ResourceBlob.ReadInt32(4372)) = ResourceBlob.ReadInt32(4376)
        bits(ResourceBlob.ReadInt32(4380)) = ResourceBlob.ReadInt32(4384)
        Me.Antenna1Power.Minimum = New Decimal(bits)
        Me.Antenna1Power.Name = ResourceStrings.ReadString(5940)
        Me.Antenna1Power.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4388), ResourceBlob.ReadInt32(4392))
        Me.Antenna1Power.TabIndex = ResourceBlob.ReadInt32(4396)
        bits = New Integer(ResourceBlob.ReadInt32(4400) - 1) {}
        bits(ResourceBlob.ReadInt32(4404)) = ResourceBlob.ReadInt32(4408)
        bits(ResourceBlob.ReadInt32(4412)) = ResourceBlob.ReadInt32(4416)
        bits(ResourceBlob.ReadInt32(4420)) = ResourceBlob.ReadInt32(4424)
        bits(ResourceBlob.ReadInt32(4428)) = ResourceBlob.ReadInt32(4432)
        Me.Antenna1Power.Value = New Decimal(bits)
        '
        'ErrorLabel
        '
        Me.ErrorLabel.AutoSize = ResourceBlob.ReadInt32(4436) <> 0
        Me.ErrorLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4440), ResourceBlob.ReadInt32(4444))
        Me.ErrorLabel.Name = ResourceStrings.ReadString(5965)
        Me.ErrorLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4448), ResourceBlob.ReadInt32(4452))
        Me.ErrorLabel.TabIndex = ResourceBlob.ReadInt32(4456)
        Me.ErrorLabel.Text = ResourceStrings.ReadString(5978)
        '
        'Antenna2Power
        '
        Me.Antenna2Power.DecimalPlaces = ResourceBlob.ReadInt32(4460)
        Me.Antenna2Power.Font = New System.Drawing.Font(ResourceStrings.ReadString(1915), ResourceBlob.ReadSingle(4464), CType(ResourceBlob.ReadInt32(4468), System.Drawing.FontStyle), CType(ResourceBlob.ReadInt32(4472), System.Drawing.GraphicsUnit), CByte(ResourceBlob.ReadInt32(4476)))
        bits = New Integer(ResourceBlob.ReadInt32(4480) - 1) {}
        bits(ResourceBlob.ReadInt32(4484)) = ResourceBlob.ReadInt32(4488)
        bits(ResourceBlob.ReadInt32(4492)) = ResourceBlob.ReadInt32(4496)
        bits(ResourceBlob.ReadInt32(4500)) = ResourceBlob.ReadInt32(4504)
        bits(ResourceBlob.ReadInt32(4508)) = ResourceBlob.ReadInt32(4512)
        Me.Antenna2Power.Increment = New Decimal(bits)
        Me.Antenna2Power.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4516), ResourceBlob.ReadInt32(4520))
        bits = New Integer(ResourceBlob.ReadInt32(4524) - 1) {}
        bits(ResourceBlob.ReadInt32(4528)) = ResourceBlob.ReadInt32(4532)
        bits(ResourceBlob.ReadInt32(4536)) = ResourceBlob.ReadInt32(4540)
        bits(ResourceBlob.ReadInt32(4544)) = ResourceBlob.ReadInt32(4548)
        bits(ResourceBlob.ReadInt32(4552)) = ResourceBlob.ReadInt32(4556)
        Me.Antenna2Power.Maximum = New Decimal(bits)
        bits = New Integer(ResourceBlob.ReadInt32(4560) - 1) {}
        bits(ResourceBlob.ReadInt32(4564)) = ResourceBlob.ReadInt32(4568)
        bits(ResourceBlob.ReadInt32(4572)) = ResourceBlob.ReadInt32(4576)
        bits(ResourceBlob.ReadInt32(4580)) = ResourceBlob.ReadInt32(4584)
        bits(ResourceBlob.ReadInt32(4588)) = ResourceBlob.ReadInt32(4592)
        Me.Antenna2Power.Minimum = New Decimal(bits)
        Me.Antenna2Power.Name = ResourceStrings.ReadString(6009)
        Me.Antenna2Power.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4596), ResourceBlob.ReadInt32(4600))
        Me.Antenna2Power.TabIndex = ResourceBlob.ReadInt32(4604)
        bits = New Integer(ResourceBlob.ReadInt32(4608) - 1) {}
        bits(ResourceBlob.ReadInt32(4612)) = ResourceBlob.ReadInt32(4616)
        bits(ResourceBlob.ReadInt32(4620)) = ResourceBlob.ReadInt32(4624)
        bits(ResourceBlob.ReadInt32(4628)) = ResourceBlob.ReadInt32(4632)
        bits(ResourceBlob.ReadInt32(4636)) = ResourceBlob.ReadInt32(4640)
        Me.Antenna2Power.Value = New Decimal(bits)
        '
        'NoteLabel
        '
        Me.NoteLabel.AutoSize = ResourceBlob.ReadInt32(4644) <> 0
        Me.NoteLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4648), ResourceBlob.ReadInt32(4652))
        Me.NoteLabel.Name = ResourceStrings.ReadString(6034)
        Me.NoteLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4656), ResourceBlob.ReadInt32(4660))
        Me.NoteLabel.TabIndex = ResourceBlob.ReadInt32(4664)
        Me.NoteLabel.Text = ResourceStrings.ReadString(6049)
        '
        'ReadStatusButton
        '
        Me.ReadStatusButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4668), ResourceBlob.ReadInt32(4672))
        Me.ReadStatusButton.Name = ResourceStrings.ReadString(6080)
        Me.ReadStatusButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4676), ResourceBlob.ReadInt32(4680))
        Me.ReadStatusButton.TabIndex = ResourceBlob.ReadInt32(4684)
        Me.ReadStatusButton.Text = ResourceStrings.ReadString(6107)
        Me.ReadStatusButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(4688) <> 0
        Me.ReadStatusButton.Visible = ResourceBlob.ReadInt32(4692) <> 0
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4696), ResourceBlob.ReadInt32(4700))
        Me.SaveButton.Name = ResourceStrings.ReadString(6132)
        Me.SaveButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4704), ResourceBlob.ReadInt32(4708))
        Me.SaveButton.TabIndex = ResourceBlob.ReadInt32(4712)
        Me.SaveButton.Text = ResourceStrings.ReadString(6159)
        Me.SaveButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(4716) <> 0
        Me.SaveButton.Visible = ResourceBlob.ReadInt32(4720) <> 0
        '
        'SetAntennasButton
        '
        Me.SetAntennasButton.Anchor = CType(ResourceBlob.ReadInt32(4724), System.Windows.Forms.AnchorStyles)
        Me.SetAntennasButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4728), ResourceBlob.ReadInt32(4732))
        Me.SetAntennasButton.Name = ResourceStrings.ReadString(6184)
        Me.SetAntennasButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4736), ResourceBlob.ReadInt32(4740))
        Me.SetAntennasButton.TabIndex = ResourceBlob.ReadInt32(4744)
        Me.SetAntennasButton.Text = ResourceStrings.ReadString(6211)
        Me.SetAntennasButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(4748) <> 0
        Me.SetAntennasButton.Visible = ResourceBlob.ReadInt32(4752) <> 0
        '
        'StopButton
        '
        Me.StopButton.Anchor = CType(ResourceBlob.ReadInt32(4756), System.Windows.Forms.AnchorStyles)
        Me.StopButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4760), ResourceBlob.ReadInt32(4764))
        Me.StopButton.Name = ResourceStrings.ReadString(6234)
        Me.StopButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4768), ResourceBlob.ReadInt32(4772))
        Me.StopButton.TabIndex = ResourceBlob.ReadInt32(4776)
        Me.StopButton.Text = ResourceStrings.ReadString(6261)
        Me.StopButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(4780) <> 0
        Me.StopButton.Visible = ResourceBlob.ReadInt32(4784) <> 0
        '
        'FilterGroupBox
        '
        Me.FilterGroupBox.Anchor = CType(ResourceBlob.ReadInt32(4788), System.Windows.Forms.AnchorStyles)
        Me.FilterGroupBox.Controls.Add(Me.AntennaLed4)
        Me.FilterGroupBox.Controls.Add(Me.AntennaLed3)
        Me.FilterGroupBox.Controls.Add(Me.AntennaLed2)
        Me.FilterGroupBox.Controls.Add(Me.AntennaLed1)
        Me.FilterGroupBox.Controls.Add(Me.Antenna4Enabled)
        Me.FilterGroupBox.Controls.Add(Me.Antenna3Enabled)
        Me.FilterGroupBox.Controls.Add(Me.Antenna2Enabled)
        Me.FilterGroupBox.Controls.Add(Me.Antenna1Enabled)
        Me.FilterGroupBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4792), ResourceBlob.ReadInt32(4796))
        Me.FilterGroupBox.Name = ResourceStrings.ReadString(6284)
        Me.FilterGroupBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4800), ResourceBlob.ReadInt32(4804))
        Me.FilterGroupBox.TabIndex = ResourceBlob.ReadInt32(4808)
        Me.FilterGroupBox.TabStop = ResourceBlob.ReadInt32(4812) <> 0
        Me.FilterGroupBox.Text = ResourceStrings.ReadString(6315)
        Me.FilterGroupBox.Visible = ResourceBlob.ReadInt32(4816) <> 0
        '
        'AntennaLed4
        '
        Me.AntennaLed4.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4820), ResourceBlob.ReadInt32(4824))
        Me.AntennaLed4.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(4828))
        Me.AntennaLed4.MaximumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4832), ResourceBlob.ReadInt32(4836))
        Me.AntennaLed4.MinimumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4840), ResourceBlob.ReadInt32(4844))
        Me.AntennaLed4.Name = ResourceStrings.ReadString(6332)
        Me.AntennaLed4.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4848), ResourceBlob.ReadInt32(4852))
        Me.AntennaLed4.SizeMode = CType(ResourceBlob.ReadInt32(4856), System.Windows.Forms.PictureBoxSizeMode)
        Me.AntennaLed4.TabIndex = ResourceBlob.ReadInt32(4860)
        Me.AntennaLed4.TabStop = ResourceBlob.ReadInt32(4864) <> 0
        '
        'AntennaLed3
        '
        Me.AntennaLed3.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4868), ResourceBlob.ReadInt32(4872))
        Me.AntennaLed3.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(4876))
        Me.AntennaLed3.MaximumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4880), ResourceBlob.ReadInt32(4884))
        Me.AntennaLed3.MinimumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4888), ResourceBlob.ReadInt32(4892))
        Me.AntennaLed3.Name = ResourceStrings.ReadString(6347)
        Me.AntennaLed3.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4896), ResourceBlob.ReadInt32(4900))
        Me.AntennaLed3.SizeMode = CType(ResourceBlob.ReadInt32(4904), System.Windows.Forms.PictureBoxSizeMode)
        Me.AntennaLed3.TabIndex = ResourceBlob.ReadInt32(4908)
        Me.AntennaLed3.TabStop = ResourceBlob.ReadInt32(4912) <> 0
        '
        'AntennaLed2
        '
        Me.AntennaLed2.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4916), ResourceBlob.ReadInt32(4920))
        Me.AntennaLed2.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(4924))
        Me.AntennaLed2.MaximumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4928), ResourceBlob.ReadInt32(4932))
        Me.AntennaLed2.MinimumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4936), ResourceBlob.ReadInt32(4940))
        Me.AntennaLed2.Name = ResourceStrings.ReadString(6362)
        Me.AntennaLed2.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4944), ResourceBlob.ReadInt32(4948))
        Me.AntennaLed2.SizeMode = CType(ResourceBlob.ReadInt32(4952), System.Windows.Forms.PictureBoxSizeMode)
        Me.AntennaLed2.TabIndex = ResourceBlob.ReadInt32(4956)
        Me.AntennaLed2.TabStop = ResourceBlob.ReadInt32(4960) <> 0
        '
        'AntennaLed1
        '
        Me.AntennaLed1.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(4964), ResourceBlob.ReadInt32(4968))
        Me.AntennaLed1.Margin = New System.Windows.Forms.Padding(ResourceBlob.ReadInt32(4972))
        Me.AntennaLed1.MaximumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4976), ResourceBlob.ReadInt32(4980))
        Me.AntennaLed1.MinimumSize = New System.Drawing.Size(ResourceBlob.ReadInt32(4984), ResourceBlob.ReadInt32(4988))
        Me.AntennaLed1.Name = ResourceStrings.ReadString(6377)
        Me.AntennaLed1.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(4992), ResourceBlob.ReadInt32(4996))
        Me.AntennaLed1.SizeMode = CType(ResourceBlob.ReadInt32(5000), System.Windows.Forms.PictureBoxSizeMode)
        Me.AntennaLed1.TabIndex = ResourceBlob.ReadInt32(5004)
        Me.AntennaLed1.TabStop = ResourceBlob.ReadInt32(5008) <> 0
        '
        'Antenna4Enabled
        '
        Me.Antenna4Enabled.AutoSize = ResourceBlob.ReadInt32(5012) <> 0
        Me.Antenna4Enabled.CheckAlign = CType(ResourceBlob.ReadInt32(5016), System.Drawing.ContentAlignment)
        Me.Antenna4Enabled.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5020), ResourceBlob.ReadInt32(5024))
        Me.Antenna4Enabled.Name = ResourceStrings.ReadString(6392)
        Me.Antenna4Enabled.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5028), ResourceBlob.ReadInt32(5032))
        Me.Antenna4Enabled.TabIndex = ResourceBlob.ReadInt32(5036)
        Me.Antenna4Enabled.Text = ResourceStrings.ReadString(6407)
        Me.Antenna4Enabled.UseVisualStyleBackColor = ResourceBlob.ReadInt32(5040) <> 0
        '
        'Antenna3Enabled
        '
        Me.Antenna3Enabled.AutoSize = ResourceBlob.ReadInt32(5044) <> 0
        Me.Antenna3Enabled.CheckAlign = CType(ResourceBlob.ReadInt32(5048), System.Drawing.ContentAlignment)
        Me.Antenna3Enabled.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5052), ResourceBlob.ReadInt32(5056))
        Me.Antenna3Enabled.Name = ResourceStrings.ReadString(6426)
        Me.Antenna3Enabled.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5060), ResourceBlob.ReadInt32(5064))
        Me.Antenna3Enabled.TabIndex = ResourceBlob.ReadInt32(5068)
        Me.Antenna3Enabled.Text = ResourceStrings.ReadString(6441)
        Me.Antenna3Enabled.UseVisualStyleBackColor = ResourceBlob.ReadInt32(5072) <> 0
        '
        'Antenna2Enabled
        '
        Me.Antenna2Enabled.AutoSize = ResourceBlob.ReadInt32(5076) <> 0
        Me.Antenna2Enabled.CheckAlign = CType(ResourceBlob.ReadInt32(5080), System.Drawing.ContentAlignment)
        Me.Antenna2Enabled.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5084), ResourceBlob.ReadInt32(5088))
        Me.Antenna2Enabled.Name = ResourceStrings.ReadString(6460)
        Me.Antenna2Enabled.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5092), ResourceBlob.ReadInt32(5096))
        Me.Antenna2Enabled.TabIndex = ResourceBlob.ReadInt32(5100)
        Me.Antenna2Enabled.Text = ResourceStrings.ReadString(6475)
        Me.Antenna2Enabled.UseVisualStyleBackColor = ResourceBlob.ReadInt32(5104) <> 0
        '
        'Antenna1Enabled
        '
        Me.Antenna1Enabled.AutoSize = ResourceBlob.ReadInt32(5108) <> 0
        Me.Antenna1Enabled.CheckAlign = CType(ResourceBlob.ReadInt32(5112), System.Drawing.ContentAlignment)
        Me.Antenna1Enabled.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5116), ResourceBlob.ReadInt32(5120))
        Me.Antenna1Enabled.Name = ResourceStrings.ReadString(6494)
        Me.Antenna1Enabled.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5124), ResourceBlob.ReadInt32(5128))
        Me.Antenna1Enabled.TabIndex = ResourceBlob.ReadInt32(5132)
        Me.Antenna1Enabled.Text = ResourceStrings.ReadString(6509)
        Me.Antenna1Enabled.UseVisualStyleBackColor = ResourceBlob.ReadInt32(5136) <> 0
        '
        'LocationTextBox
        '
        Me.LocationTextBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5140), ResourceBlob.ReadInt32(5144))
        Me.LocationTextBox.Name = ResourceStrings.ReadString(6528)
        Me.LocationTextBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5148), ResourceBlob.ReadInt32(5152))
        Me.LocationTextBox.TabIndex = ResourceBlob.ReadInt32(5156)
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5160), ResourceBlob.ReadInt32(5164))
        Me.BrowseButton.Name = ResourceStrings.ReadString(6547)
        Me.BrowseButton.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5168), ResourceBlob.ReadInt32(5172))
        Me.BrowseButton.TabIndex = ResourceBlob.ReadInt32(5176)
        Me.BrowseButton.Text = ResourceStrings.ReadString(6566)
        Me.BrowseButton.UseVisualStyleBackColor = ResourceBlob.ReadInt32(5180) <> 0
        '
        'FileDialog
        '
        Me.FileDialog.FileName = ResourceStrings.ReadString(6573)
        '
        'ThresholdLabel
        '
        Me.ThresholdLabel.AutoSize = ResourceBlob.ReadInt32(5184) <> 0
        Me.ThresholdLabel.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5188), ResourceBlob.ReadInt32(5192))
        Me.ThresholdLabel.Name = ResourceStrings.ReadString(2289)
        Me.ThresholdLabel.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5196), ResourceBlob.ReadInt32(5200))
        Me.ThresholdLabel.TabIndex = ResourceBlob.ReadInt32(5204)
        Me.ThresholdLabel.Text = ResourceStrings.ReadString(6604)
        '
        'ActiveCheckBox
        '
        Me.ActiveCheckBox.Anchor = CType(ResourceBlob.ReadInt32(5208), System.Windows.Forms.AnchorStyles)
        Me.ActiveCheckBox.AutoSize = ResourceBlob.ReadInt32(5212) <> 0
        Me.ActiveCheckBox.Location = New System.Drawing.Point(ResourceBlob.ReadInt32(5216), ResourceBlob.ReadInt32(5220))
        Me.ActiveCheckBox.Name = ResourceStrings.ReadString(6631)
        Me.ActiveCheckBox.Size = New System.Drawing.Size(ResourceBlob.ReadInt32(5224), ResourceBlob.ReadInt32(5228))
        Me.ActiveCheckBox.TabIndex = ResourceBlob.ReadInt32(5232)
        Me.ActiveCheckBox.Text = ResourceStrings.ReadString(6652)
        Me.ActiveCheckBox.UseVisualStyleBackColor = ResourceBlob.ReadInt32(5236) <> 0
        '
        'frmSpeedway
        '
        MyBase.AcceptButton = Me.ConfirmButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(ResourceBlob.ReadSingle(5240), ResourceBlob.ReadSingle(5244))
        Me.AutoScaleMode = CType(ResourceBlob.ReadInt32(5248), System.Windows.Forms.AutoScaleMode)
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(ResourceBlob.ReadInt32(5252), ResourceBlob.ReadInt32(5256))
        Me.Controls.Add(Me.ActiveCheckBox)
        Me.Controls.Add(Me.ThresholdLabel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.ReadStatusButton)
        Me.Controls.Add(Me.LocationTextBox)
        Me.Controls.Add(Me.ControlPanel)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ReaderStatusLabel)
        Me.Controls.Add(Me.SetAntennasButton)
        Me.Controls.Add(Me.ReadTestButton)
        Me.Controls.Add(Me.StopButton)
        Me.Controls.Add(Me.ResultsListBox)
        Me.Controls.Add(Me.FilterGroupBox)
        Me.Controls.Add(Me.ConnectButton)
        Me.Controls.Add(Me.CaptionLabel)
        Me.Controls.Add(Me.PingButton)
        Me.Controls.Add(Me.HostTextBox)
        Me.Controls.Add(Me.MainLayout)
        Me.Controls.Add(Me.TitleLabel)
        Me.FormBorderStyle = CType(ResourceBlob.ReadInt32(5260), System.Windows.Forms.FormBorderStyle)
        Me.MaximizeBox = ResourceBlob.ReadInt32(5264) <> 0
        Me.MinimizeBox = ResourceBlob.ReadInt32(5268) <> 0
        Me.Name = ResourceStrings.ReadString(6671)
        Me.ShowInTaskbar = ResourceBlob.ReadInt32(5272) <> 0
        Me.StartPosition = CType(ResourceBlob.ReadInt32(5276), System.Windows.Forms.FormStartPosition)
        Me.Text = ResourceStrings.ReadString(6694)
        Me.MainLayout.ResumeLayout(ResourceBlob.ReadInt32(5280) <> 0)
        Me.ControlPanel.ResumeLayout(ResourceBlob.ReadInt32(5284) <> 0)
        Me.ControlPanel.PerformLayout()
        CType(Me.Antenna4Power, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Antenna3Power, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Antenna1Power, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Antenna2Power, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FilterGroupBox.ResumeLayout(ResourceBlob.ReadInt32(5288) <> 0)
        Me.FilterGroupBox.PerformLayout()
        CType(Me.AntennaLed4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AntennaLed3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AntennaLed2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AntennaLed1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(ResourceBlob.ReadInt32(5292) <> 0)
        Me.PerformLayout()
    End Sub

End Class
End Namespace
