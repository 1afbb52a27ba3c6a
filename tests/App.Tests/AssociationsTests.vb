Imports System.Reflection
Imports Mono.Data.Sqlite
Imports Warehouse_Demo

''' <summary>The tag association dialog as frmMain opens it: a tag database made from the
''' schema, the reader stand-in, and frmAssociations shown and driven through its controls.</summary>
Public Class AssociationsTests
    Implements IDisposable

    Private Const NEW_TAG As String = "300833B2DDD9014000000003"
    ''' <summary>
    ''' Each message box consumes one caption from the front of this queue. A box that appears while
    ''' the queue is empty is left open and is not recorded.
    ''' </summary>
    Private ReadOnly mAnswers As New Queue(Of String)
    ''' <summary>
    ''' The title of every box that was answered, in the order the boxes appeared. Tests compare
    ''' this list with the exact sequence of boxes they expect.
    ''' </summary>
    Private ReadOnly mCaptions As New List(Of String)
    ''' <summary>
    ''' This is a Windows Forms timer, so its ticks run on the UI thread's message loop. That loop
    ''' keeps running inside a message box's modal loop, which lets the handler press a button while
    ''' the PerformClick that opened the box has not yet returned.
    ''' </summary>
    Private WithEvents mBoxTimer As New Timer With {.Interval = 50}
    Private mForm As frmAssociations
    ''' <summary>
    ''' The two settings the tests change are captured when the instance is built and put back in
    ''' Dispose. xUnit builds and disposes one instance per test, so every test starts from the same
    ''' values.
    ''' </summary>
    Private ReadOnly mSaved As Tuple(Of Integer, String) = Tuple.Create(AppSettings.ReadTagsTimeoutMS, AppSettings.SQLDataSource)

    Public Sub New()
        ' DBManager is one shared instance. Closing it here means no connection left by an earlier
        ' test carries over into the database this test's dialog opens.
        DBManager.GetInstance().CloseDatabase()
        mBoxTimer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mBoxTimer.Dispose()
        If mForm IsNot Nothing AndAlso Not mForm.IsDisposed Then mForm.Close()
        DBManager.GetInstance().CloseDatabase()
        AppSettings.ReadTagsTimeoutMS = mSaved.Item1
        AppSettings.SQLDataSource = mSaved.Item2
    End Sub

    ''' <summary>Answers each message box (Mono's MessageBoxForm) with the next queued button caption;
    ''' "" presses its focused button, as Enter does. The captions of the boxes are kept.</summary>
    Private Sub AnswerMessageBoxes(sender As Object, e As EventArgs) Handles mBoxTimer.Tick
        ' The box must be visible and still have no DialogResult. A box that was already answered
        ' but not yet removed from OpenForms is therefore not pressed a second time.
        Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None)
        ' With no box, or no answer queued yet, the handler records nothing and tries again on the
        ' next tick.
        If box Is Nothing OrElse mAnswers.Count = 0 Then Return
        mCaptions.Add(box.Text)
        Dim answer As String = mAnswers.Dequeue()
        ' An empty answer takes the box's ActiveControl, the focused button, as Enter would;
        ' RefusesEmptyDescriptions uses this on the Clear All box, whose default is No. Any other
        ' answer must match a caption exactly, or First throws inside the tick.
        Dim button As Button = If(answer = "", TryCast(box.ActiveControl, Button), box.Controls.OfType(Of Button)().First(Function(b) b.Text = answer))
        button.PerformClick()
    End Sub

    ''' <summary>Shows the dialog and waits until its first timed read has ended.</summary>
    Private Function Open() As frmAssociations
        mForm = New frmAssociations()
        mForm.Show()
        Assert.True(WaitUntil(Function() mForm.ReaderStatusLabel.Text = "Reader Ready..." AndAlso Not Field(Of LLRPControl)(mForm, "_mRdrCtrl").IsInventoryRunning))
        Return mForm
    End Function

    ''' <summary>"UID=Description" of every row, ordered by UID: from the database file, or from the list.</summary>
    Private Shared Function Rows(ByVal Db As String) As String
        Dim l As New List(Of String)
        ' The file is read directly with SQLite rather than through DBManager, so the check sees
        ' what actually reached the disk. ORDER BY UID gives the order the list shows:
        ' BLUE;ORANGE;NEW after an associate.
        Using c As New SqliteConnection("Data Source=" & Db), cmd As New SqliteCommand("SELECT UID, Description FROM TagAssociation ORDER BY UID", c)
            c.Open()
            Using r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    l.Add(r.GetString(0) & "=" & r.GetString(1))
                End While
            End Using
        End Using
        ' An empty table gives "", which the Clear All check compares against.
        Return String.Join(";", l)
    End Function

    Private Shared Function Rows(ByVal List As ListView) As String
        ' Text holds the UID and SubItems(1) the description, so this string has the same shape as
        ' the database one and the two can be compared directly.
        Return String.Join(";", List.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "=" & i.SubItems(1).Text))
    End Function

    ''' <summary>Selects a listed UID and activates it, as a double click does.</summary>
    Private Shared Sub Activate(ByVal f As frmAssociations, ByVal Uid As String)
        ' Items(Uid) looks the item up by its key, so this works only while the dialog keys its
        ' list items by UID.
        f.TagListView.Items(Uid).Selected = True
        ' OnItemActivate is protected, so it is invoked through reflection. It raises ItemActivate
        ' as a double click would, without sending any mouse input.
        GetType(ListView).GetMethod("OnItemActivate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.TagListView, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub OpensDatabaseListsAssociationsFollowsReaderAndShutsItDownOnClose()
        NewDatabase(True)
        AppSettings.ReadTagsTimeoutMS = 1000
        Using reader As New ReaderStandIn()
            mForm = New frmAssociations()
            Dim states As New List(Of String)
            ' The handler is attached before Show, so the label texts set while the dialog loads
            ' are captured too.
            AddHandler mForm.ReaderStatusLabel.TextChanged, Sub() states.Add(mForm.ReaderStatusLabel.Text)
            mForm.Show()
            ' The list is already filled when Show returns, before any wait.
            Assert.Equal(BLUE_TAG & "=Blue crate;" & ORANGE_TAG & "=Orange crate", Rows(mForm.TagListView))
            Assert.True(WaitUntil(Function() states.Count >= 4))
            ' "Reader Ready..." appears twice: once before the first timed read and once after it
            ' ends.
            Assert.Equal({"Initializing...", "Reader Ready...", "Reader Busy...", "Reader Ready..."}, states)
            Assert.True(reader.WaitFor("rospec 1 ended") AndAlso reader.Lines.Any(Function(l) l.Contains("duration 1000")))
            mForm.Close()
            Assert.True(reader.WaitFor("connection closed"))
            Assert.Equal("Reader Stopped...", states.Last())
        End Using
    End Sub

    <Fact>
    Public Sub MissingDatabaseShowsItsErrorAndClosesWithoutReader()
        NewDatabase()
        ' A fresh GUID makes a path that cannot exist. The stub's Open throws for a missing file
        ' where SQLite would create it, so the dialog sees a connection error.
        AppSettings.SQLDataSource = IO.Path.Combine(IO.Path.GetTempPath(), "missing-" & Guid.NewGuid().ToString("N") & ".sdf")
        mAnswers.Enqueue("OK")
        mForm = New frmAssociations()
        mForm.Show()
        ' After the error box is answered, the dialog closes itself without a test call.
        Assert.True(WaitUntil(Function() mForm.IsDisposed))
        Assert.Equal({"Database Connection"}, mCaptions)
        ' The reader control field is still Nothing, so the dialog never connected to a reader.
        Assert.Null(Field(Of LLRPControl)(mForm, "_mRdrCtrl"))
    End Sub

    <Fact>
    Public Sub ReadTagCancelsWhileBusyThenFillsUidAndPanelOnlyForSgtin96()
        NewDatabase()
        ' A 60-second read is still running when the button is clicked, so the click lands in the
        ' busy state.
        AppSettings.ReadTagsTimeoutMS = 60000
        Using reader As New ReaderStandIn()
            mForm = New frmAssociations()
            mForm.Show()
            Assert.True(WaitUntil(Function() mForm.ReaderStatusLabel.Text = "Reader Busy..."))
            mForm.TagUidTextBox.Text = BLUE_TAG
            mForm.ReadTagButton.PerformClick()                  ' busy: cancels
            Assert.True(reader.WaitFor("rospec 1 stopped"))
            Assert.True(WaitUntil(Function() mForm.ReaderStatusLabel.Text = "Reader Ready..."))
            ' Cancelling also clears the UID that was typed in, and leaves the associate panel
            ' disabled.
            Assert.Equal("", mForm.TagUidTextBox.Text)
            Assert.False(mForm.AssociatePanel.Enabled)
            Assert.Equal("Read Tag", mForm.ReadTagButton.Text)

            AppSettings.ReadTagsTimeoutMS = 1000
            ' Each entry is a UID followed by the antenna that reports it. With two tags in view,
            ' the first one fills the box.
            reader.SetTags(BLUE_TAG & " 1", ORANGE_TAG & " 2")
            mForm.ReadTagButton.PerformClick()                  ' free: a timed read, first tag wins
            Assert.True(WaitUntil(Function() mForm.TagUidTextBox.Text = BLUE_TAG))
            Assert.True(mForm.AssociatePanel.Enabled)
            Assert.True(reader.WaitFor("rospec 1 ended"))

            ' At 32 hex digits (128 bits) this EPC is not a 96-bit SGTIN. It is read and shown,
            ' but the associate panel stays disabled.
            Const EPC128 As String = "E28011606000020540A1B2C3D4E5F607"
            reader.SetTags(EPC128 & " 1")
            ' Wait for the previous timed read to end first, because a click while the reader is
            ' busy cancels instead of reading.
            Assert.True(WaitUntil(Function() mForm.ReaderStatusLabel.Text = "Reader Ready..."))
            mForm.ReadTagButton.PerformClick()
            Assert.True(WaitUntil(Function() mForm.TagUidTextBox.Text = EPC128))
            Assert.False(mForm.AssociatePanel.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AssociateUpdateDissociateAndClearAllWriteTheDatabaseAndReloadTheList()
        Dim db As String = NewDatabase(True)
        AppSettings.ReadTagsTimeoutMS = 1000
        Using reader As New ReaderStandIn(NEW_TAG & " 3")
            Dim f As frmAssociations = Open()
            Assert.Equal(NEW_TAG, f.TagUidTextBox.Text)
            f.DescriptionTextBox.Text = "Green crate"
            f.AssociateButton.PerformClick()
            ' The association is written to the file and the list is reloaded with the new row.
            Assert.Equal(BLUE_TAG & "=Blue crate;" & ORANGE_TAG & "=Orange crate;" & NEW_TAG & "=Green crate", Rows(db))
            Assert.Equal(Rows(db), Rows(f.TagListView))

            Activate(f, BLUE_TAG)
            Assert.Equal(BLUE_TAG & "=Blue crate", f.TagUidTextBox.Text & "=" & f.DescriptionTextBox.Text)
            f.DescriptionTextBox.Text = "Blue box"
            ' the one visible button captioned Update, as a user finds it
            f.AssociatePanel.Controls.OfType(Of Button)().Single(Function(b) b.Visible AndAlso b.Text = "Update").PerformClick()
            Assert.Equal(BLUE_TAG & "=Blue box;" & ORANGE_TAG & "=Orange crate;" & NEW_TAG & "=Green crate", Rows(db))
            Assert.Equal(Rows(db), Rows(f.TagListView))

            ' This "Yes" answers the dissociate confirmation.
            mAnswers.Enqueue("Yes")
            f.TagListView.Items(ORANGE_TAG).Selected = True
            f.DisassociateButton.PerformClick()
            ' Exactly one box appeared for the dissociation.
            Assert.Equal({"Dissociate Tag"}, mCaptions)
            Assert.Equal(BLUE_TAG & "=Blue box;" & NEW_TAG & "=Green crate", Rows(db))
            Assert.Equal(Rows(db), Rows(f.TagListView))

            mAnswers.Enqueue("Yes")
            f.ClearAllButton.PerformClick()
            Assert.Equal("", Rows(db))
            ' The list is emptied along with the table.
            Assert.Equal(0, f.TagListView.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub RefusesEmptyDescriptionsAndKeepsRowsWhenDeletesAreNotConfirmed()
        Dim db As String = NewDatabase(True)
        Dim samples As String = BLUE_TAG & "=Blue crate;" & ORANGE_TAG & "=Orange crate"
        AppSettings.ReadTagsTimeoutMS = 1000
        Using reader As New ReaderStandIn(NEW_TAG & " 1")
            Dim f As frmAssociations = Open()
            ' One answer for each of the four boxes, in order: OK for each of the two
            ' empty-description refusals, No for Dissociate, and the default button for Clear All.
            mAnswers.Enqueue("OK") : mAnswers.Enqueue("OK") : mAnswers.Enqueue("No") : mAnswers.Enqueue("")
            f.AssociateButton.PerformClick()                    ' new UID, no description
            Activate(f, BLUE_TAG)
            ' An update to an empty description is refused just like a new association.
            f.DescriptionTextBox.Text = ""
            f.UpdateButton.PerformClick()
            f.DisassociateButton.PerformClick()                 ' answered No
            f.ClearAllButton.PerformClick()                     ' answered with the default button (No)
            Assert.Equal({"Container Description", "Container Description", "Dissociate Tag", "Clear All Tagassociations"}, mCaptions)
            ' Nothing was written: the file and the list both still hold the two samples.
            Assert.Equal(samples, Rows(db))
            Assert.Equal(samples, Rows(f.TagListView))
        End Using
    End Sub
End Class
