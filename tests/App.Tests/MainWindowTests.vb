Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite
Imports Warehouse_Demo

''' <summary>The main window's jobs through frmMain as the program builds it, against the reader
''' stand-in and a tag database made from the schema (with the two sample pictures).</summary>
Public Class MainWindowTests
    ''' <summary>
    ''' This UID is not in the sample database, so the window has no picture to show for it. The
    ''' first test checks that all four rows of antenna 2, where it is reported, stay empty.
    ''' </summary>
    Private Const UNKNOWN_TAG As String = "300833B2DDD90140000000FF"

    ''' <summary>
    ''' _shelfBoxes is keyed by (antenna, row): Box(f, 3, 1) is the first row under antenna 3.
    ''' </summary>
    Private Shared Function Box(ByVal f As frmMain, ByVal Antenna As Integer, ByVal Row As Integer) As PictureBox
        Return Field(Of SortedList(Of Tuple(Of Integer, Integer), PictureBox))(f, "_shelfBoxes")(Tuple.Create(Antenna, Row))
    End Function

    ''' <summary>
    ''' The window's loaded associations, keyed by UID. Its TagImage values are the very objects the
    ''' shelf boxes show.
    ''' </summary>
    Private Shared Function Associations(ByVal f As frmMain) As SortedList(Of String, TagAssociation)
        Return Field(Of SortedList(Of String, TagAssociation))(f, "_associations")
    End Function

    Private Shared Function Reader(ByVal f As frmMain) As LLRPControl
        Return Field(Of LLRPControl)(f, "_ReaderControl")
    End Function

    Private Shared Function WarehouseRunning(ByVal f As frmMain) As Boolean
        ' The warehouse's private mThread is declared on ThreadManager and read through
        ' reflection. The warehouse counts as running only while that thread exists and is alive.
        Dim t As Thread = CType(GetType(RenleTro.Threading.ThreadManager).GetField("mThread", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Field(Of WarehouseManager)(f, "_warehouse")), Thread)
        Return t IsNot Nothing AndAlso t.IsAlive
    End Function

    ''' <summary>Shows a new main window and clicks Start; waits until the stand-in runs the ROSpec.</summary>
    Private Shared Function StartReading(ByVal stand As ReaderStandIn) As frmMain
        Dim f As New frmMain()
        f.Show()
        f.StartReadingButton.PerformClick()
        Assert.True(stand.WaitFor("rospec 1 started"))
        Return f
    End Function

    ''' <summary>Once a modal dialog of type T is open, runs Look on it and closes it.</summary>
    Private Shared Function WhenShown(Of T As Form)(ByVal Look As Action(Of T)) As Windows.Forms.Timer
        ' Look runs inside a tick of this timer, during the dialog's modal loop, so the menu click
        ' that opened the dialog has not returned yet. Closing the dialog ends that loop and lets
        ' the click go on. The caller disposes the returned timer.
        Dim tm As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                ' Modal: a form of type T that an earlier test left in OpenForms is not the dialog.
                                Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(o) o.Visible AndAlso o.Modal)
                                If d Is Nothing Then Return
                                ' The timer is stopped before Look runs, so a later tick cannot
                                ' act on the same dialog again while Look is still working.
                                tm.Stop()
                                Look(d)
                                d.Close()
                            End Sub
        tm.Start()
        Return tm
    End Function

    <Fact>
    Public Sub StartReading_ShowsPicturesBySlot_MovesThem_SendsPowers()
        NewDatabase(True)
        Dim saved() As Double = {AppSettings.Ant1Power_dBm, AppSettings.Ant2Power_dBm, AppSettings.Ant3Power_dBm, AppSettings.Ant4Power_dBm}
        ' These fractional powers check the formatting that reaches the reader: 21.5 must arrive
        ' as "21.50" and 30 as "30.00".
        AppSettings.Ant1Power_dBm = 20.25 : AppSettings.Ant2Power_dBm = 21.5 : AppSettings.Ant3Power_dBm = 22.75 : AppSettings.Ant4Power_dBm = 30
        Dim f As frmMain = Nothing
        Try
            ' Blue on antenna 1, orange on antenna 3, and the unknown tag on antenna 2.
            Using stand As New ReaderStandIn(BLUE_TAG & " 1", ORANGE_TAG & " 3", UNKNOWN_TAG & " 2")
                f = StartReading(stand)
                For Each p As String In {"1 power 20.25", "2 power 21.50", "3 power 22.75", "4 power 30.00"}
                    Assert.Contains("antenna " & p & " dBm", stand.Lines)
                Next
                Assert.True(WarehouseRunning(f))
                Assert.False(f.StartReadingButton.Enabled)
                Assert.True(f.StopReadingButton.Enabled)

                Dim blue As Image = Associations(f)(BLUE_TAG).TagImage, orange As Image = Associations(f)(ORANGE_TAG).TagImage
                ' Is compares references, so each box must show the association's own Image
                ' object, not a copy of it.
                Assert.True(WaitUntil(Function() Box(f, 1, 1).Image Is blue AndAlso Box(f, 3, 1).Image Is orange))

                ' Blue moves from antenna 1 to 4. It takes row 1 there and leaves row 1 of antenna
                ' 1 empty, while orange stays where it was.
                stand.SetTags(BLUE_TAG & " 4", ORANGE_TAG & " 3", UNKNOWN_TAG & " 2")
                Assert.True(WaitUntil(Function() Box(f, 4, 1).Image Is blue AndAlso Box(f, 1, 1).Image Is Nothing))
                Assert.Same(orange, Box(f, 3, 1).Image)
                Assert.All({1, 2, 3, 4}, Sub(row) Assert.Null(Box(f, 2, row).Image))
            End Using
        Finally
            ' The window is closed and the powers restored even when an assertion fails, so later
            ' tests start clean.
            If f IsNot Nothing Then f.Close()
            AppSettings.Ant1Power_dBm = saved(0) : AppSettings.Ant2Power_dBm = saved(1) : AppSettings.Ant3Power_dBm = saved(2) : AppSettings.Ant4Power_dBm = saved(3)
        End Try
    End Sub

    <Fact>
    Public Sub StopReading_ShutsReaderAndWarehouseDown_ThenStartsAgain()
        NewDatabase(True)
        Using stand As New ReaderStandIn(BLUE_TAG & " 2")
            Dim f As frmMain = StartReading(stand)
            Try
                Assert.True(WaitUntil(Function() Box(f, 2, 1).Image IsNot Nothing))
                f.StopReadingButton.PerformClick()
                Assert.True(stand.WaitFor("rospec 1 stopped"))
                Assert.True(stand.WaitFor("connection closed"))
                ' Stopping drops the window's reader control entirely rather than keeping it.
                Assert.Null(Reader(f))
                Assert.False(WarehouseRunning(f))
                Assert.True(f.StartReadingButton.Enabled)
                Assert.False(f.StopReadingButton.Enabled)

                f.StartReadingButton.PerformClick()
                ' The new connection starts ROSpec 1 again, so the log holds that line twice.
                Assert.True(WaitUntil(Function() stand.Lines.Where(Function(l) l = "rospec 1 started").Count() = 2))
                Assert.True(WarehouseRunning(f))
                Assert.True(WaitUntil(Function() Box(f, 2, 1).Image IsNot Nothing))
                Assert.False(f.StartReadingButton.Enabled)
                Assert.True(f.StopReadingButton.Enabled)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReaderStatus_ReachesTheUiThread_ButtonsFollowStopped()
        NewDatabase(True)
        Using stand As New ReaderStandIn(BLUE_TAG & " 1")
            Dim f As frmMain = StartReading(stand)
            Try
                Dim ui As Integer = Thread.CurrentThread.ManagedThreadId
                Dim threads As New List(Of Integer)
                AddHandler f.TitleLabel.TextChanged, Sub() threads.Add(Thread.CurrentThread.ManagedThreadId)
                AddHandler f.StartReadingButton.EnabledChanged, Sub() threads.Add(Thread.CurrentThread.ManagedThreadId)
                ' Idle after STOP comes from the reader's receive thread and resets the title.
                Dim rc As LLRPControl = Reader(f)
                ' A known non-empty title first, so its reset to "" is a change the wait can see.
                f.TitleLabel.Text = "-"
                ' StopInventory is called on the reader control directly, not through the form.
                ' The Idle status that follows arrives on the reader's receive thread.
                Assert.True(rc.StopInventory())
                Assert.True(WaitUntil(Function() f.TitleLabel.Text = ""))
                ' Stopped raised off the UI thread (the reader closed by another thread).
                Dim closer As New Thread(Sub() rc.Disconnect()) : closer.Start()
                Assert.True(WaitUntil(Function() f.StartReadingButton.Enabled AndAlso Not f.StopReadingButton.Enabled))
                Assert.True(stand.WaitFor("connection closed"))
                ' Every title and button change recorded above ran on the UI thread.
                Assert.All(threads, Sub(id) Assert.Equal(ui, id))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ReaderSetupMenu_StopsReader_ShowsSetup_ReopensDatabaseFromSettings()
        NewDatabase(True)
        Using stand As New ReaderStandIn(BLUE_TAG & " 1")
            Dim f As frmMain = StartReading(stand)
            Try
                Const OTHER_TAG As String = "300833B2DDD9014000000099"
                Dim stoppedFirst As Boolean = False
                Dim tm As Windows.Forms.Timer = WhenShown(Of frmSpeedway)(
                    Sub(d)
                        ' This is recorded while the setup dialog is open, so it shows the reader
                        ' was already disconnected before the dialog appeared.
                        stoppedFirst = Reader(f) Is Nothing AndAlso stand.Lines.Contains("connection closed")
                        ' A second database named by the settings while the dialog is open.
                        Using c As New SqliteConnection("Data Source=" & NewDatabase(False))
                            c.Open()
                            Using cmd As SqliteCommand = c.CreateCommand()
                                cmd.CommandText = "INSERT INTO TagAssociation (UID, Description) VALUES ('" & OTHER_TAG & "', 'other')"
                                cmd.ExecuteNonQuery()
                            End Using
                        End Using
                    End Sub)
                ' This returns only after Look has closed the dialog and the window has reopened
                ' the database and reloaded its list.
                f.SecondMenuItem.PerformClick()
                ' Dispose the timer so it cannot act on a dialog in a later test.
                tm.Dispose()
                Assert.True(stoppedFirst)
                Assert.True(DBManager.GetInstance().IsOpen)
                Assert.Equal({OTHER_TAG}, Associations(f).Keys)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AssociationsMenu_StopsReader_ShowsAssociations_Reloads()
        NewDatabase(True)
        Using stand As New ReaderStandIn(BLUE_TAG & " 1")
            Dim f As frmMain = StartReading(stand)
            Try
                Dim stoppedFirst As Boolean = False
                Dim tm As Windows.Forms.Timer = WhenShown(Of frmAssociations)(
                    Sub(d)
                        stoppedFirst = Reader(f) Is Nothing AndAlso stand.Lines.Contains("connection closed")
                        ' The deletion goes through the shared DBManager while the dialog is open.
                        ' The reload after it closes must reflect it, leaving only orange.
                        DBManager.GetInstance().DeleteTagAssociation(BLUE_TAG)
                    End Sub)
                f.FourthMenuItem.PerformClick()
                tm.Dispose()
                Assert.True(stoppedFirst)
                Assert.Equal({ORANGE_TAG}, Associations(f).Keys)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ExitMenu_WhileReading_ReleasesReaderAndDatabase()
        NewDatabase(True)
        Using stand As New ReaderStandIn(BLUE_TAG & " 1")
            Dim f As frmMain = StartReading(stand)
            Assert.True(DBManager.GetInstance().IsOpen)
            ' Exit closes the window before PerformClick returns. The reader and the database are
            ' released along the way, even though reading was still running.
            f.FirstMenuItem.PerformClick()
            Assert.True(f.IsDisposed)
            Assert.True(stand.WaitFor("connection closed"))
            Assert.False(DBManager.GetInstance().IsOpen)
        End Using
    End Sub
End Class
