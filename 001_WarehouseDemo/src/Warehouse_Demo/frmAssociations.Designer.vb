Namespace Warehouse_Demo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssociations
    Inherits System.Windows.Forms.Form

    'Form suppression à l'exception de Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ReadTagButton = New System.Windows.Forms.Button()
        Me.ReaderStatusLabel = New System.Windows.Forms.Label()
        Me.TagListView = New System.Windows.Forms.ListView()
        Me.TagUidColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DescriptionColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TagUidTextBox = New System.Windows.Forms.TextBox()
        Me.TagUidLabel = New System.Windows.Forms.Label()
        Me.AssociatePanel = New System.Windows.Forms.Panel()
        Me.UpdateButton = New System.Windows.Forms.Button()
        Me.DisassociateButton = New System.Windows.Forms.Button()
        Me.AssociateButton = New System.Windows.Forms.Button()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.ClearAllButton = New System.Windows.Forms.Button()
        Me.TableLayoutPanel.SuspendLayout()
        Me.AssociatePanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.Controls.Add(Me.OkButton, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.CancelButton, 1, 0)
        Me.TableLayoutPanel.Location = New System.Drawing.Point(1400, 779)
        Me.TableLayoutPanel.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(366, 44)
        Me.TableLayoutPanel.TabIndex = 0
        '
        'OkButton
        '
        Me.OkButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OkButton.Location = New System.Drawing.Point(3, 3)
        Me.OkButton.Name = "OK_Button"
        Me.OkButton.Size = New System.Drawing.Size(177, 38)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "Ok"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(186, 3)
        Me.CancelButton.Name = "Cancel_Button"
        Me.CancelButton.Size = New System.Drawing.Size(177, 38)
        Me.CancelButton.TabIndex = 1
        Me.CancelButton.Text = "Cancel"
        '
        'ReadTagButton
        '
        Me.ReadTagButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ReadTagButton.Enabled = False
        Me.ReadTagButton.Location = New System.Drawing.Point(12, 12)
        Me.ReadTagButton.Name = "btnReadTag"
        Me.ReadTagButton.Size = New System.Drawing.Size(200, 40)
        Me.ReadTagButton.TabIndex = 2
        Me.ReadTagButton.Text = "Read Tag"
        Me.ReadTagButton.UseVisualStyleBackColor = True
        '
        'ReaderStatusLabel
        '
        Me.ReaderStatusLabel.AutoSize = True
        Me.ReaderStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReaderStatusLabel.ForeColor = System.Drawing.Color.Blue
        Me.ReaderStatusLabel.Location = New System.Drawing.Point(230, 22)
        Me.ReaderStatusLabel.Name = "lblReaderStatus"
        Me.ReaderStatusLabel.Size = New System.Drawing.Size(150, 20)
        Me.ReaderStatusLabel.TabIndex = 3
        Me.ReaderStatusLabel.Text = "Reader Stopped..."
        '
        'TagListView
        '
        Me.TagListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TagUidColumn, Me.DescriptionColumn})
        Me.TagListView.FullRowSelect = True
        Me.TagListView.Location = New System.Drawing.Point(12, 60)
        Me.TagListView.Name = "lsvTagList"
        Me.TagListView.Size = New System.Drawing.Size(880, 710)
        Me.TagListView.TabIndex = 4
        Me.TagListView.UseCompatibleStateImageBehavior = False
        Me.TagListView.View = System.Windows.Forms.View.Details
        '
        'TagUidColumn
        '
        Me.TagUidColumn.Text = "Tag UID"
        Me.TagUidColumn.Width = 200
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.Text = "Description"
        Me.DescriptionColumn.Width = 200
        '
        'TagUidTextBox
        '
        Me.TagUidTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TagUidTextBox.Location = New System.Drawing.Point(1000, 67)
        Me.TagUidTextBox.MaxLength = 32
        Me.TagUidTextBox.Name = "txtTagUID"
        Me.TagUidTextBox.Size = New System.Drawing.Size(766, 22)
        Me.TagUidTextBox.TabIndex = 5
        '
        'TagUidLabel
        '
        Me.TagUidLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TagUidLabel.AutoSize = True
        Me.TagUidLabel.Location = New System.Drawing.Point(910, 70)
        Me.TagUidLabel.Name = "Label1"
        Me.TagUidLabel.Size = New System.Drawing.Size(61, 17)
        Me.TagUidLabel.TabIndex = 8
        Me.TagUidLabel.Text = "Tag UID:"
        '
        'AssociatePanel
        '
        Me.AssociatePanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AssociatePanel.Controls.Add(Me.UpdateButton)
        Me.AssociatePanel.Controls.Add(Me.DisassociateButton)
        Me.AssociatePanel.Controls.Add(Me.AssociateButton)
        Me.AssociatePanel.Controls.Add(Me.DescriptionTextBox)
        Me.AssociatePanel.Controls.Add(Me.DescriptionLabel)
        Me.AssociatePanel.Enabled = False
        Me.AssociatePanel.Location = New System.Drawing.Point(910, 110)
        Me.AssociatePanel.Name = "pnlAssociate"
        Me.AssociatePanel.Size = New System.Drawing.Size(856, 220)
        Me.AssociatePanel.TabIndex = 6
        '
        'UpdateButton
        '
        Me.UpdateButton.Location = New System.Drawing.Point(319, 50)
        Me.UpdateButton.Name = "btnUpdate"
        Me.UpdateButton.Size = New System.Drawing.Size(152, 81)
        Me.UpdateButton.TabIndex = 10
        Me.UpdateButton.Text = "Update"
        Me.UpdateButton.UseVisualStyleBackColor = True
        Me.UpdateButton.Visible = False
        '
        'DisassociateButton
        '
        Me.DisassociateButton.Location = New System.Drawing.Point(161, 50)
        Me.DisassociateButton.Name = "btnDisassociate"
        Me.DisassociateButton.Size = New System.Drawing.Size(152, 81)
        Me.DisassociateButton.TabIndex = 1
        Me.DisassociateButton.Text = "Dissociate"
        Me.DisassociateButton.UseVisualStyleBackColor = True
        '
        'AssociateButton
        '
        Me.AssociateButton.Location = New System.Drawing.Point(3, 50)
        Me.AssociateButton.Name = "btnAssociate"
        Me.AssociateButton.Size = New System.Drawing.Size(152, 81)
        Me.AssociateButton.TabIndex = 0
        Me.AssociateButton.Text = "Associate"
        Me.AssociateButton.UseVisualStyleBackColor = True
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(90, 9)
        Me.DescriptionTextBox.MaxLength = 50
        Me.DescriptionTextBox.Name = "txtDescription"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(763, 22)
        Me.DescriptionTextBox.TabIndex = 7
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 12)
        Me.DescriptionLabel.Name = "Label2"
        Me.DescriptionLabel.Size = New System.Drawing.Size(83, 17)
        Me.DescriptionLabel.TabIndex = 9
        Me.DescriptionLabel.Text = "Description:"
        '
        'ClearAllButton
        '
        Me.ClearAllButton.Location = New System.Drawing.Point(12, 783)
        Me.ClearAllButton.Name = "btnClearAll"
        Me.ClearAllButton.Size = New System.Drawing.Size(200, 38)
        Me.ClearAllButton.TabIndex = 11
        Me.ClearAllButton.Text = "Clear All"
        Me.ClearAllButton.UseVisualStyleBackColor = True
        '
        'frmAssociations
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(1778, 833)
        Me.Controls.Add(Me.ClearAllButton)
        Me.Controls.Add(Me.AssociatePanel)
        Me.Controls.Add(Me.TagUidTextBox)
        Me.Controls.Add(Me.TagListView)
        Me.Controls.Add(Me.ReaderStatusLabel)
        Me.Controls.Add(Me.ReadTagButton)
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.Controls.Add(Me.TagUidLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssociations"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tag Association"
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.AssociatePanel.ResumeLayout(False)
        Me.AssociatePanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ReadTagButton As System.Windows.Forms.Button
    Friend WithEvents ReaderStatusLabel As System.Windows.Forms.Label
    Friend WithEvents TagListView As System.Windows.Forms.ListView
    Friend WithEvents TagUidColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents TagUidTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TagUidLabel As System.Windows.Forms.Label
    Friend WithEvents AssociatePanel As System.Windows.Forms.Panel
    Friend WithEvents DisassociateButton As System.Windows.Forms.Button
    Friend WithEvents AssociateButton As System.Windows.Forms.Button
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents ClearAllButton As System.Windows.Forms.Button

End Class
End Namespace
