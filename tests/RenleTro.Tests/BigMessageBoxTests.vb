Imports RenleTro.Windows.Forms

''' <summary>
''' Drives BigMessageBox on the test thread. A timer presses buttons in the open dialog, and each
''' test checks what Show returns and how the dialog is laid out.
''' </summary>
Public Class BigMessageBoxTests
    ''' <summary>
    ''' Shows a BigMessageBox on this thread; once the dialog is up, Inspect sees it and returns the
    ''' button to press (Nothing presses the accept button).
    ''' </summary>
    Private Shared Function ShowAndPress(ByVal Inspect As Func(Of BigMessageBoxDialog, DialogResult?), ByVal Text As String, ByVal Caption As String, ByVal Buttons As MessageBoxButtons, Optional ByVal DefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        ' Holds an exception raised inside the tick handler, which runs during Show's modal loop.
        ' It is thrown again after Show returns, so the test fails with the real cause.
        Dim failure As Exception = Nothing
        Using t As New Timer() With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Dim dlg As BigMessageBoxDialog = Application.OpenForms.OfType(Of BigMessageBoxDialog)().FirstOrDefault()
                                   ' Ticks before the dialog exists or is visible do nothing.
                                   If dlg Is Nothing OrElse Not dlg.Visible Then Return
                                   ' The timer is stopped first, so Inspect runs only once for
                                   ' each dialog.
                                   t.Stop()
                                   Try
                                       Dim want As DialogResult? = Inspect(dlg)
                                       ' With a value, the first button whose DialogResult matches
                                       ' is pressed. First throws when none matches, and the Catch
                                       ' below handles that. Nothing presses the dialog's
                                       ' AcceptButton.
                                       Dim btn As IButtonControl = If(want.HasValue, AllControls(dlg).OfType(Of Button)().First(Function(b) b.DialogResult = want.Value), dlg.AcceptButton)
                                       btn.PerformClick()
                                   Catch ex As Exception
                                       failure = ex
                                       ' The dialog is closed after a failure so Show returns and
                                       ' the test does not hang.
                                       dlg.Close()
                                   End Try
                               End Sub
            t.Start()
            ' Show blocks this thread until a button closes the dialog. The timer ticks run inside
            ' that wait.
            Dim result As DialogResult = BigMessageBox.Show(Text, Caption, Buttons, MessageBoxIcon.Question, DefaultButton)
            If failure IsNot Nothing Then Throw New Exception("inspecting the dialog failed", failure)
            Return result
        End Using
    End Function

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        ' Walks the control tree depth-first, each parent before its children, so buttons nested
        ' in panels are found.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub Show_ReturnsThePressedButton_ForEveryButtonSet()
        ' Each button set maps to the results its buttons should show, from left to right.
        Dim sets As New Dictionary(Of MessageBoxButtons, DialogResult()) From {
            {MessageBoxButtons.OK, {DialogResult.OK}},
            {MessageBoxButtons.OKCancel, {DialogResult.OK, DialogResult.Cancel}},
            {MessageBoxButtons.AbortRetryIgnore, {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}},
            {MessageBoxButtons.YesNoCancel, {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}},
            {MessageBoxButtons.YesNo, {DialogResult.Yes, DialogResult.No}},
            {MessageBoxButtons.RetryCancel, {DialogResult.Retry, DialogResult.Cancel}}}
        For Each kv In sets
            For Each press As DialogResult In kv.Value
                ' These are filled by the lambda while the dialog is open and read after it
                ' closes.
                Dim shown As DialogResult() = Nothing, rows As Integer = 0
                Dim r As DialogResult = ShowAndPress(Function(d)
                                                         Dim btns = AllControls(d).OfType(Of Button)().ToList()
                                                         ' The number of distinct Top values is the number of
                                                         ' rows, and one is expected.
                                                         rows = btns.Select(Function(b) b.Top).Distinct().Count()
                                                         shown = btns.OrderBy(Function(b) b.Left).Select(Function(b) b.DialogResult).ToArray()
                                                         Return press
                                                     End Function, "Pick " & press.ToString(), "Set " & kv.Key.ToString(), kv.Key)
                Assert.Equal(1, rows)
                Assert.Equal(kv.Value, shown)   ' reading order, left to right
                Assert.Equal(press, r)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Show_DefaultButtonIsAcceptedAndFocused_CaptionAndTextShown()
        Dim caption As String = Nothing, labels As String() = Nothing, focused As Control = Nothing
        Dim r As DialogResult = ShowAndPress(Function(d)
                                                 caption = d.Text
                                                 labels = AllControls(d).OfType(Of Label)().Select(Function(l) l.Text).ToArray()
                                                 focused = d.ActiveControl
                                                 Assert.Same(d.AcceptButton, focused)
                                                 ' The dialog's CancelButton must be a button that
                                                 ' returns Cancel, so the Escape key answers Cancel.
                                                 Assert.Equal(DialogResult.Cancel, CType(d.CancelButton, Button).DialogResult)
                                                 Return Nothing
                                             End Function, "Delete all tags?", "Warehouse", MessageBoxButtons.YesNoCancel, MessageBoxDefaultButton.Button2)
        ' Button2 of YesNoCancel is No. It is the accept button and has focus, so pressing the
        ' accept button returns No.
        Assert.Equal(DialogResult.No, r)
        Assert.Equal("Warehouse", caption)
        Assert.Contains("Delete all tags?", labels)
        ' a default past the last button falls back to the last one
        Assert.Equal(DialogResult.No, ShowAndPress(Function(d) Nothing, "t", "c", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button3))
    End Sub
End Class
