Imports System.IO
Imports System.Threading
Imports App.Singletons
Imports Microsoft.VisualBasic.ApplicationServices
Imports Warehouse_Demo

''' <summary>The start, the tag database, the warehouse slot rules and the reader client.</summary>
Public Class ProgramTests
    ''' <summary>Runs Body once a form of type T is shown inside a call that runs its own message loop.</summary>
    Private Shared Sub WhenShown(Of T As Form)(ByVal Body As Action(Of T), ByVal Run As Action)
        Using OnceShown(Body)
            Run()
        End Using
    End Sub

    ''' <summary>A started timer that runs Body once, on the first visible form of type T.</summary>
    Private Shared Function OnceShown(Of T As Form)(ByVal Body As Action(Of T)) As Windows.Forms.Timer
        Dim timer As New Windows.Forms.Timer() With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If f Is Nothing OrElse Not f.Visible Then Return
                                   timer.Stop()
                                   Body(f)
                               End Sub
        timer.Start()
        Return timer
    End Function

    <Fact>
    Public Sub Start_ShowsMainWindowWithDatabaseOpenAndAssociationsLoaded()
        Dim db As String = NewDatabase(True)
        AppSettings.SettingsUpgraded = False
        AppSettings.Save()   ' the start's settings upgrade reloads the saved values
        Dim isOpen As Boolean, keys As String() = Nothing
        WhenShown(Of frmMain)(Sub(main)
                                  isOpen = DBManager.GetInstance().IsOpen
                                  keys = Field(Of SortedList(Of String, TagAssociation))(main, "_associations").Keys.ToArray()
                                  main.Close()
                              End Sub, Sub() AppShell.Main(New String() {}))
        Assert.True(isOpen)
        Assert.Equal({BLUE_TAG, ORANGE_TAG}, keys)
        Assert.True(AppSettings.SettingsUpgraded)   ' upgraded once, keeping the values set
        Assert.Equal(db, AppSettings.SQLDataSource)
        Assert.False(DBManager.GetInstance().IsOpen)  ' closing the window released the database
    End Sub

    <Fact>
    Public Sub ErrorInsideADialog_EndsTheProgramAfterTheErrorDialog()
        NewDatabase(True)
        AppSettings.Save()
        Dim shell As New AppShell()   ' run below as AppShell.Main runs it
        Dim okClicked As Stopwatch = Nothing, leftRunning As Boolean = False
        ' A timer a step: each click runs a modal loop inside its own timer's tick.
        Using menu As Windows.Forms.Timer = OnceShown(Of frmMain)(Sub(f) f.SecondMenuItem.PerformClick()),
              setPower As Windows.Forms.Timer = OnceShown(Of frmSpeedway)(
                  Sub(f)
                      Try
                          f.SaveButton.PerformClick()   ' before Connect: Reader is Nothing
                      Catch ex As NullReferenceException
                          ' As this shell's handler of the loop's ThreadException passes it on (the shells
                          ' of earlier tests in this process listen there too, so it goes to this one alone).
                          GetType(AppShell).GetMethod("OnUnhandledException", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(shell, {New UnhandledExceptionEventArgs(True, ex)})
                      End Try
                  End Sub),
              ok As New Windows.Forms.Timer() With {.Interval = 100, .Enabled = True},
              watchdog As New Windows.Forms.Timer() With {.Interval = 500, .Enabled = True}
            AddHandler ok.Tick, Sub()
                                    Dim d As Form = Application.OpenForms.OfType(Of RenleTro.Windows.Forms.BigMessageBoxDialog)().FirstOrDefault(Function(x) x.Visible)
                                    If d Is Nothing Then Return
                                    okClicked = If(okClicked, Stopwatch.StartNew())
                                    CType(d.AcceptButton, Button).PerformClick()
                                End Sub
            ' Still running 5 s after OK: a timer's exception unwinds the loop that the program left running.
            AddHandler watchdog.Tick, Sub()
                                          If okClicked Is Nothing OrElse okClicked.ElapsedMilliseconds < 5000 OrElse leftRunning Then Return
                                          leftRunning = True
                                          Throw New TimeoutException("still running after the error dialog")
                                      End Sub
            shell.Run(New String() {})
        End Using
        Assert.NotNull(okClicked)
        Assert.False(leftRunning)
    End Sub

    <Fact>
    Public Sub SecondLaunch_GoesToTheFirstInstance()
        Dim exe As String = RepoPath("001_WarehouseDemo", "src", "bin", "Debug", "net48", "WarehouseDemo.exe")
        Dim start As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
        ' A settings folder of the test's own (Mono's LocalApplicationData follows XDG_DATA_HOME), so
        ' killing the first instance never leaves the user's settings file half written.
        Dim settings As String = Path.Combine(Path.GetTempPath(), "warehouse-" & Guid.NewGuid().ToString("N"))
        start.EnvironmentVariables("XDG_DATA_HOME") = settings
        Dim first As Process = Process.Start(start)
        Try
            ' The first instance is ready once it listens on its single-instance pipe.
            Assert.True(WaitUntil(Function() ListensOnPipe(first.Id), 20000))
            Dim second As Process = Process.Start(start)
            Assert.True(second.WaitForExit(20000))
            Assert.False(first.HasExited)
        Finally
            If Not first.HasExited Then first.Kill()
            first.WaitForExit()
            If Directory.Exists(settings) Then Directory.Delete(settings, True)
        End Try
    End Sub

    Private Shared Function ListensOnPipe(ByVal Pid As Integer) As Boolean
        Dim inodes As New HashSet(Of String)
        For Each fd As String In Directory.GetFiles("/proc/" & Pid & "/fd")
            Try
                Dim target As String = New Mono.Unix.UnixSymbolicLinkInfo(fd).ContentsPath
                If target.StartsWith("socket:[") Then inodes.Add(target.Substring(8).TrimEnd("]"c))
            Catch ex As IOException   ' closed meanwhile
            End Try
        Next
        Return File.ReadAllLines("/proc/net/unix").Any(Function(l) l.Contains("CoreFxPipe") AndAlso inodes.Contains(l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)(6)))
    End Function

    <Fact>
    Public Sub UnhandledException_ShowsTheErrorDialog()
        Dim shell As New AppShell()
        Dim shownText As String = Nothing
        WhenShown(Of RenleTro.Windows.Forms.BigMessageBoxDialog)(Sub(dlg)
                                                                      shownText = String.Join("|", AllControls(dlg).OfType(Of Label)().Select(Function(l) l.Text))
                                                                      CType(dlg.AcceptButton, Button).PerformClick()
                                                                  End Sub,
            Sub() GetType(AppShell).GetMethod("OnUnhandledException", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(shell, {New UnhandledExceptionEventArgs(False, New InvalidOperationException("shelf sensor exploded"))}))
        Assert.Contains("shelf sensor exploded", shownText)
    End Sub

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub Database_AddUpdateDeleteList_WithPicture_RefusesDuplicate()
        Dim db As String = NewDatabase()
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & db), cmd As Mono.Data.Sqlite.SqliteCommand = c.CreateCommand()
            c.Open()
            Using ms As New MemoryStream(), picture As New Bitmap(7, 5)
                picture.Save(ms, Imaging.ImageFormat.Png)
                cmd.CommandText = "INSERT INTO TagAssociation (UID, Description, Image) VALUES ('AA', 'pictured', @img)"
                cmd.Parameters.AddWithValue("@img", ms.ToArray())
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim dbm As DBManager = DBManager.GetInstance()
        dbm.OpenDatabase("Data Source=" & db)
        Try
            Assert.True(dbm.AddAssociation(New TagAssociation() With {.TagUID = BLUE_TAG, .Description = "O'Brien's crate"}))
            Assert.False(dbm.AddAssociation(New TagAssociation() With {.TagUID = BLUE_TAG, .Description = "again"}))
            Assert.True(dbm.UpdateTagAssociation(New TagAssociation() With {.TagUID = BLUE_TAG, .Description = "moved"}))
            Dim list As SortedList(Of String, TagAssociation) = dbm.GetTagAssociationList()
            Assert.Equal("moved", list(BLUE_TAG).Description)
            Assert.Equal(New Size(7, 5), list("AA").TagImage.Size)
            Assert.Null(list(BLUE_TAG).TagImage)
            Assert.True(dbm.DeleteTagAssociation(BLUE_TAG))
            Assert.Equal({"AA"}, dbm.GetTagAssociations().Select(Function(t) t.TagUID).ToArray())
            Assert.False(dbm.DeleteTagAssociation(BLUE_TAG))
        Finally
            dbm.CloseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub Warehouse_SlotRules()
        Dim wm As New WarehouseManager()
        Dim moves As New List(Of String)
        AddHandler wm.TagMoved, Sub(t, before, after) moves.Add(String.Format("{0}:{1}->{2}", t.TagUID, before, after))
        Dim a As New TagAssociation() With {.TagUID = "A"}, b As New TagAssociation() With {.TagUID = "B"}, c As New TagAssociation() With {.TagUID = "C"}
        wm.UpdateTag(a, 1)      ' first free row of antenna 1
        wm.UpdateTag(b, 1)      ' the next one
        wm.UpdateTag(a, 1)      ' seen again by the same antenna: keeps its row
        wm.UpdateTag(a, 2)      ' moved: frees row 1 of antenna 1
        wm.UpdateTag(c, 1)      ' which the next tag takes
        Assert.Equal({"A:(-1, -1)->(1, 1)", "B:(-1, -1)->(1, 2)", "A:(1, 1)->(1, 1)", "A:(1, 1)->(2, 1)", "C:(-1, -1)->(1, 1)"}, moves)
        For n As Integer = 1 To 20  ' antenna 3 full
            wm.UpdateTag(New TagAssociation() With {.TagUID = "F" & n}, 3)
        Next
        wm.UpdateTag(New TagAssociation() With {.TagUID = "F5"}, 3)      ' seen again: keeps its row
        wm.UpdateTag(New TagAssociation() With {.TagUID = "EXTRA"}, 3)   ' no free row: placed without a slot
        Assert.Equal({"F5:(3, 5)->(3, 5)", "EXTRA:(-1, -1)->(3, -1)"}, moves.Skip(25))
        Assert.Equal(Tuple.Create(-1, -1), wm.RetrieveCurrentLocation(New TagAssociation() With {.TagUID = "unknown"}))
    End Sub

    ''' <summary>The program's WarehouseManager with a wakeup interval short enough for a test.</summary>
    Private Class QuickWarehouse
        Inherits WarehouseManager
        Public Sub New(ByVal WakeupMS As Integer)
            mWakeupInterval = WakeupMS
        End Sub
    End Class

    <Fact>
    Public Sub Warehouse_TagNotSeenForAWakeupInterval_LeavesItsSlot()
        Dim wm As New QuickWarehouse(300)
        Dim moves As New Concurrent.ConcurrentQueue(Of String)
        AddHandler wm.TagMoved, Sub(t, before, after) moves.Enqueue(String.Format("{0}:{1}->{2}", t.TagUID, before, after))
        Dim gone As New TagAssociation() With {.TagUID = "GONE"}, kept As New TagAssociation() With {.TagUID = "KEPT"}
        wm.Start()
        Thread.Sleep(300)   ' its thread first resets the tables, as it does before the reader's first tags
        Try
            wm.UpdateTag(gone, 1)
            Assert.True(WaitUntil(Function()
                                      wm.UpdateTag(kept, 1)   ' read on every pass, as the reader reports it
                                      Return moves.Contains("GONE:(1, 1)->(-1, -1)")
                                  End Function))
            Assert.Equal(Tuple.Create(-1, -1), wm.RetrieveCurrentLocation(gone))
            Assert.Equal(Tuple.Create(1, 2), wm.RetrieveCurrentLocation(kept))
            Assert.DoesNotContain("KEPT:(1, 2)->(-1, -1)", moves)
            wm.UpdateTag(gone, 1)   ' read again: placed anew, in the slot it freed
            Assert.Equal("GONE:(-1, -1)->(1, 1)", moves.Last())
        Finally
            wm.Shutdown(1000)
        End Try
    End Sub

    <Fact>
    Public Sub Reader_Connects_SendsPowers_ReportsTagsWithAntenna()
        Using reader As New ReaderStandIn(BLUE_TAG & " 1", ORANGE_TAG & " 3")
            Dim rc As New LLRPControl("127.0.0.1")
            Dim seen As New Dictionary(Of String, Integer)
            AddHandler rc.TagsRead, Sub(s, tags)
                                        SyncLock seen
                                            For Each t As LLRPControl.TagActivity In tags.Where(Function(x) x.IsValid)
                                                seen(t.EPCTag.ToString()) = t.Antenna
                                            Next
                                        End SyncLock
                                    End Sub
            Assert.True(rc.Connect())
            rc.SetAntennaProperties(1, 25.5)
            rc.SetAntennaProperties(3, 30)
            Assert.True(rc.ApplyConfiguration())
            Assert.True(reader.WaitFor("antenna 1 power 25.50 dBm"))
            Assert.True(reader.WaitFor("antenna 3 power 30.00 dBm"))
            Assert.True(rc.StartInventory())
            Assert.True(WaitUntil(Function()
                                      SyncLock seen
                                          Return seen.Count = 2
                                      End SyncLock
                                  End Function))
            Assert.Equal(1, seen(BLUE_TAG))
            Assert.Equal(3, seen(ORANGE_TAG))
            Assert.True(rc.Disconnect())
            Assert.True(reader.WaitFor("connection closed"))
        End Using
    End Sub

    <Fact>
    Public Sub Reader_DisconnectDoesNotWaitForABlockedEventHandler()
        Using reader As New ReaderStandIn(BLUE_TAG & " 1"), entered As New ManualResetEvent(False), release As New ManualResetEvent(False)
            Dim rc As New LLRPControl("127.0.0.1")
            ' As a handler that Invokes onto a busy UI thread would, this one holds the receive thread.
            AddHandler rc.StatusChange, Sub(s, state)
                                            If state <> LLRPControl.CtrlState.Inventory Then Return
                                            entered.Set()
                                            release.WaitOne(10000)
                                        End Sub
            Assert.True(rc.Connect())
            rc.StartInventory()
            Assert.True(entered.WaitOne(5000))
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Assert.True(rc.Disconnect(1000))
            Assert.InRange(sw.ElapsedMilliseconds, 0, 3000)
            release.Set()
            Assert.True(reader.WaitFor("connection closed"))
        End Using
    End Sub
End Class
