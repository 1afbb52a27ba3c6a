Namespace Windows.Forms
    ''' <summary>
    ''' The form behind BigMessageBox.Show: the text in a large font beside the icon, the buttons of
    ''' the MessageBoxButtons value below, the default button focused. ShowDialog returns the
    ''' DialogResult of the button pressed.
    ''' </summary>
    Public Class BigMessageBoxDialog
        Inherits Form

        Private ReadOnly mButtonPanel As New FlowLayoutPanel()

        Public Sub New(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions)
            Me.Text = If(caption, "")
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink
            Font = New Font(FontFamily.GenericSansSerif, 18.0F)
            If (options And MessageBoxOptions.RtlReading) <> 0 Then RightToLeft = RightToLeft.Yes

            ' One column: the icon and text in a row above the buttons, so the button row takes the
            ' width it needs (a panel spanning two auto-sized columns wraps its buttons under Mono).
            Dim layout As New TableLayoutPanel() With {.AutoSize = True, .ColumnCount = 1, .Padding = New Padding(16)}
            Dim top As New FlowLayoutPanel() With {.AutoSize = True, .WrapContents = False}
            Dim iconImage As Icon = IconFor(icon)
            If iconImage IsNot Nothing Then
                top.Controls.Add(New PictureBox() With {.Image = iconImage.ToBitmap(), .Size = New Size(48, 48), .SizeMode = PictureBoxSizeMode.Zoom})
            End If
            Dim message As New Label() With {.Text = text, .AutoSize = True, .MaximumSize = New Size(900, 0), .Margin = New Padding(12)}
            If (options And MessageBoxOptions.RightAlign) <> 0 Then message.TextAlign = ContentAlignment.TopRight
            top.Controls.Add(message)
            layout.Controls.Add(top, 0, 0)

            mButtonPanel.AutoSize = True
            mButtonPanel.WrapContents = False
            mButtonPanel.FlowDirection = FlowDirection.RightToLeft
            mButtonPanel.Anchor = AnchorStyles.Right
            layout.Controls.Add(mButtonPanel, 0, 1)
            Controls.Add(layout)

            Dim results As DialogResult() = ResultsFor(buttons)
            ' FlowDirection RightToLeft keeps the buttons in reading order from the right edge, so
            ' they are added last to first.
            For i As Integer = results.Length - 1 To 0 Step -1
                Dim button As New Button() With {.Text = results(i).ToString(), .DialogResult = results(i), .AutoSize = True, .MinimumSize = New Size(140, 50)}
                mButtonPanel.Controls.Add(button)
                If results(i) = DialogResult.Cancel OrElse results.Length = 1 Then CancelButton = button
            Next
            Dim defaultIndex As Integer = Math.Min(CInt(defaultButton) \ &H100, results.Length - 1)
            Dim accept As Button = CType(mButtonPanel.Controls(results.Length - 1 - defaultIndex), Button)
            AcceptButton = accept
            ActiveControl = accept
        End Sub

        Private Shared Function ResultsFor(ByVal buttons As MessageBoxButtons) As DialogResult()
            Select Case buttons
                Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
                Case MessageBoxButtons.AbortRetryIgnore : Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
                Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
                Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
                Case MessageBoxButtons.RetryCancel : Return {DialogResult.Retry, DialogResult.Cancel}
                Case Else : Return {DialogResult.OK}
            End Select
        End Function

        Private Shared Function IconFor(ByVal icon As MessageBoxIcon) As Icon
            Select Case icon
                Case MessageBoxIcon.Error : Return SystemIcons.Error
                Case MessageBoxIcon.Warning : Return SystemIcons.Warning
                Case MessageBoxIcon.Question : Return SystemIcons.Question
                Case MessageBoxIcon.Information : Return SystemIcons.Information
                Case Else : Return Nothing
            End Select
        End Function
    End Class
End Namespace
