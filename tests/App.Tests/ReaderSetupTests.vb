Imports System.Globalization
Imports System.Reflection
Imports Warehouse_Demo

''' <summary>The reader setup dialog (frmSpeedway) as the context menu opens it: settings shown and saved,
''' ping, connect, read test, set power, set antennas and browse, against the reader stand-in.</summary>
Public Class ReaderSetupTests

    ''' <summary>Keeps the settings the dialog writes and puts them back (and saved) afterwards.</summary>
    Private Class SettingsKept
        Implements IDisposable
        ''' <summary>
        ''' Each setting's value as it was when the instance was made, keyed by the setting's name,
        ''' so Dispose can write back exactly these eight.
        ''' </summary>
        Private ReadOnly mValues As New Dictionary(Of String, Object)
        Public Sub New()
            ' These are the settings the dialog tests change, either through the dialog's OK and
            ' Set buttons or directly before opening it.
            For Each name As String In {"IPAddress", "Ant1Power_dBm", "Ant2Power_dBm", "Ant3Power_dBm", "Ant4Power_dBm", "SQLDataSource", "CardMode", "Antennas"}
                mValues(name) = AppSettings(name)
            Next
        End Sub
        ''' <summary>
        ''' Restores every kept value and then saves. The OK test writes the user's settings file,
        ''' and without the Save the file would keep that test's values after the run.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each kv As KeyValuePair(Of String, Object) In mValues
                AppSettings(kv.Key) = kv.Value
            Next
            AppSettings.Save()
        End Sub
    End Class

    ''' <summary>
    ''' Show, not ShowDialog, keeps control with the test, so it can set fields and press buttons.
    ''' The caller disposes the form with Using, or closes it with one of its buttons.
    ''' </summary>
    Private Shared Function Open() As frmSpeedway
        Dim f As New frmSpeedway()
        f.Show()
        Return f
    End Function

    ''' <summary>Host|4 powers|path|card mode|antenna boxes ticked, as the dialog shows them.</summary>
    Private Shared Function Shown(ByVal f As frmSpeedway) As String
        ' One digit per antenna box in order 1 to 4. For example, boxes 1 and 3 ticked give
        ' "1010".
        Dim boxes As String = String.Concat({f.Antenna1Enabled, f.Antenna2Enabled, f.Antenna3Enabled, f.Antenna4Enabled}.Select(Function(c) If(c.Checked, "1", "0")))
        ' Invariant culture keeps decimal powers such as 25.75 written with a dot whatever the
        ' machine's culture, so the expected strings hold everywhere.
        Return String.Format(CultureInfo.InvariantCulture, "{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}", f.HostTextBox.Text, f.Antenna1Power.Value,
                             f.Antenna2Power.Value, f.Antenna3Power.Value, f.Antenna4Power.Value, f.LocationTextBox.Text, f.ActiveCheckBox.Checked, boxes)
    End Function

    ''' <summary>
    ''' The same fields as Shown but read from the settings, without the antenna boxes, so a test
    ''' can tell what was actually saved from what the dialog displays.
    ''' </summary>
    Private Shared Function Saved() As String
        With AppSettings
            Return String.Format(CultureInfo.InvariantCulture, "{0}|{1}|{2}|{3}|{4}|{5}|{6}", .IPAddress, .Ant1Power_dBm, .Ant2Power_dBm, .Ant3Power_dBm, .Ant4Power_dBm, .SQLDataSource, .CardMode)
        End With
    End Function

    ''' <summary>Waits for a line the stand-in prints after the first Mark lines.</summary>
    Private Shared Function Printed(ByVal rdr As ReaderStandIn, ByVal Mark As Integer, ByVal ParamArray Texts() As String) As Boolean
        ' Only lines after the first Mark count, so a match left over from an earlier step cannot
        ' pass. Each text may sit on a different line, in any order. Lines is copied again on
        ' every poll.
        Return WaitUntil(Function() Texts.All(Function(t) rdr.Lines.Skip(Mark).Any(Function(l) l.Contains(t))))
    End Function

    Private Shared Sub StartReading(ByVal f As frmSpeedway, ByVal rdr As ReaderStandIn, ByVal Tags As Integer)
        Dim mark As Integer = rdr.Lines.Count
        f.ConnectButton.PerformClick()
        ' Polled with WaitUntil, which pumps messages, rather than checked right after the click.
        Assert.True(WaitUntil(Function() f.ReadTestButton.Enabled AndAlso f.ControlPanel.Enabled))
        f.ReadTestButton.PerformClick()
        Assert.True(Printed(rdr, mark, "rospec 1 started"))
        Assert.True(WaitUntil(Function() f.ResultsListBox.Items.Count = Tags))
    End Sub

    <Fact>
    Public Sub OpenShowsSettings_CancelLeavesThem_OkSavesThem()
        Using New SettingsKept()
            With AppSettings
                ' Quarter-dB values such as 25.75 and 20.25 check that fractional powers survive
                ' the trip into the numeric boxes and back. Antennas = 5 sets bits 0 and 2, which
                ' is antennas 1 and 3.
                .IPAddress = "reader-a" : .Ant1Power_dBm = 25.75 : .Ant2Power_dBm = 10 : .Ant3Power_dBm = 32.5 : .Ant4Power_dBm = 20.25
                .SQLDataSource = "/data/a.sdf" : .CardMode = True : .Antennas = 5
            End With
            ' Cancel runs first. Its pass must change nothing, so the OK pass still opens on the
            ' reader-a values.
            For Each ok As Boolean In {False, True}
                Dim f As frmSpeedway = Open()
                ' Both passes expect the reader-a values, which shows that the cancel pass wrote
                ' nothing back.
                Assert.Equal("reader-a|25.75|10|32.5|20.25|/data/a.sdf|True|1010", Shown(f))
                f.HostTextBox.Text = "reader-b" : f.Antenna1Power.Value = 30.5D : f.Antenna2Power.Value = 11.25D
                f.Antenna3Power.Value = 12D : f.Antenna4Power.Value = 13.75D : f.LocationTextBox.Text = "/data/b.sdf" : f.ActiveCheckBox.Checked = False
                If ok Then f.ConfirmButton.PerformClick() Else f.CancelButton.PerformClick()
                Assert.Equal(If(ok, DialogResult.OK, DialogResult.Cancel), f.DialogResult)
                ' Either button is expected to close and dispose the dialog, not merely hide it.
                Assert.True(f.IsDisposed)
            Next
            AppSettings.Reload()   ' what OK saved to the user's settings file
            ' ActiveCheckBox maps to CardMode, so unticking it saves False. Antennas is not
            ' compared because the boxes were not touched.
            Assert.Equal("reader-b|30.5|11.25|12|13.75|/data/b.sdf|False", Saved())
            Using f As frmSpeedway = Open()
                ' The reopened dialog reads the saved values. The boxes still show 1010 because
                ' Antennas = 5 was never changed.
                Assert.Equal("reader-b|30.5|11.25|12|13.75|/data/b.sdf|False|1010", Shown(f))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Ping_LocalReaderFound_UnresolvableHostShowsError()
        Using f As frmSpeedway = Open()
            f.HostTextBox.Text = "127.0.0.1"
            f.PingButton.PerformClick()
            Assert.Equal("Reader found", f.CaptionLabel.Text)
            ' The .invalid top-level domain is reserved and never resolves, so the ping must fail
            ' on name lookup.
            f.HostTextBox.Text = "no-such-reader.invalid"
            ' Editing the host clears the previous ping result before any new ping.
            Assert.Equal("", f.CaptionLabel.Text)
            f.PingButton.PerformClick()
            Assert.Equal("Connection error", f.CaptionLabel.Text)
        End Using
    End Sub
    <Fact>
    Public Sub Connect_SendsPowers_ReadTestListsTags_ListEmpties5sAfterLastRead()
        Using kept As New SettingsKept(), rdr As New ReaderStandIn(BLUE_TAG & " 1", ORANGE_TAG & " 3")
            AppSettings.IPAddress = "127.0.0.1"
            ' A dialog closed while tags are listed: its clearing timer must not fire on the closed form.
            Dim f As frmSpeedway = Open()
            f.Antenna1Power.Value = 25.5D : f.Antenna2Power.Value = 26.75D : f.Antenna3Power.Value = 30D : f.Antenna4Power.Value = 12.25D
            StartReading(f, rdr, 2)
            Assert.True(Printed(rdr, 0, "antenna 1 power 25.50 dBm", "antenna 2 power 26.75 dBm", "antenna 3 power 30.00 dBm", "antenna 4 power 12.25 dBm"))
            ' Connecting is expected to store the dialog's powers in the settings as well.
            Assert.Equal(12.25, AppSettings.Ant4Power_dBm)
            Assert.Equal({"Disconnect", "Stop"}, {f.ConnectButton.Text, f.ReadTestButton.Text})
            f.CancelButton.PerformClick()
            ' Closing the dialog while connected must close the reader connection.
            Assert.True(Printed(rdr, 0, "connection closed"))

            Using g As frmSpeedway = Open()
                StartReading(g, rdr, 2)
                ' Sorted before comparing, because the order tags are listed in depends on when
                ' they are read.
                Assert.Equal({BLUE_TAG, ORANGE_TAG}, g.ResultsListBox.Items.Cast(Of String)().OrderBy(Function(t) t))
                Dim mark As Integer = rdr.Lines.Count
                g.ReadTestButton.PerformClick()
                Assert.True(Printed(rdr, mark, "rospec 1 stopped"))
                Assert.NotEqual("Stop", g.ReadTestButton.Text)
                ' Timing starts only after the stop is confirmed, so the last read came no later
                ' than this point.
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Assert.Equal(2, g.ResultsListBox.Items.Count)
                ' The 7000 ms timeout replaces WaitUntil's default of 5000, which would leave no
                ' room above the 5 s delay.
                Assert.True(WaitUntil(Function() g.ResultsListBox.Items.Count = 0, 7000))
                ' The 4000 to 7000 ms window allows for polling and scheduling slack around the
                ' expected clear at 5 s after the last read.
                Assert.InRange(sw.ElapsedMilliseconds, 4000, 7000)
                ' ConnectButton reads "Disconnect" at this point, so this click disconnects.
                g.ConnectButton.PerformClick()
                Assert.True(Printed(rdr, mark, "connection closed"))
                Assert.Equal("Connect", g.ConnectButton.Text)
                Assert.False(g.ReadTestButton.Enabled OrElse g.ControlPanel.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SetPowerAndSetAntennas_RestartROSpec_AntennaChoiceShownOnReopen()
        ' Three tags, one each on antennas 1, 2 and 3, so switching antennas off can be seen in
        ' the list.
        Using kept As New SettingsKept(), rdr As New ReaderStandIn(BLUE_TAG & " 1", ORANGE_TAG & " 2", "300833B2DDD9014000000003 3")
            ' 15 sets all four antenna bits, so every box opens ticked as "1111".
            AppSettings.IPAddress = "127.0.0.1" : AppSettings.Antennas = 15
            Using f As frmSpeedway = Open()
                Assert.Equal("1111", Shown(f).Split("|"c).Last())
                StartReading(f, rdr, 3)
                Dim mark As Integer = rdr.Lines.Count
                f.Antenna1Power.Value = 27.25D
                f.SaveButton.PerformClick()
                ' Saving power while reading is expected to delete the ROSpec, send the new power
                ' and start the ROSpec again, in that order of need.
                Assert.True(Printed(rdr, mark, "rospec 1 deleted", "antenna 1 power 27.25 dBm", "rospec 1 started"))
                ' Reload reads the settings file, so the check below proves the power was saved to
                ' disk and not only held in memory.
                AppSettings.Reload()
                Assert.Equal(27.25, AppSettings.Ant1Power_dBm)

                mark = rdr.Lines.Count
                f.Antenna2Enabled.Checked = False : f.Antenna4Enabled.Checked = False
                f.SetAntennasButton.PerformClick()
                Assert.True(Printed(rdr, mark, "rospec 1 added antennas 1,3", "rospec 1 started"))
                ' Antennas 1 and 3 left ticked become bits 0 and 2, that is 1 + 4 = 5.
                Assert.Equal(CByte(5), AppSettings.Antennas)
                ' The orange tag sits on antenna 2, which is now off, so the list is expected to
                ' settle at the other two tags.
                Assert.True(WaitUntil(Function() f.ResultsListBox.Items.Count = 2 AndAlso Not f.ResultsListBox.Items.Contains(ORANGE_TAG)))
                f.ConfirmButton.PerformClick()
            End Using
            AppSettings.Reload()
            Using f As frmSpeedway = Open()
                ' After the OK press and a reload, Antennas = 5 shows as boxes 1 and 3 ticked
                ' again.
                Assert.Equal("1010", Shown(f).Split("|"c).Last())
            End Using
        End Using
    End Sub

    ''' <summary>Answers the file dialog (Mono's own form) with a file name, or cancels it when Nothing; again
    ''' on each tick, as a click while the dialog is still being shown can be lost.</summary>
    Private Shared Sub AnswerFileDialog(ByVal f As frmSpeedway, ByVal FileName As String)
        ' Reads a private field of the dialog's FileDialog by name through reflection. The field
        ' names are the Mono dialog's own.
        Dim part As Func(Of String, Object) = Function(n) GetType(FileDialog).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f.FileDialog)
        ' Ticks arrive on the UI thread while the Browse click is still running, so they can work
        ' the file dialog it opens.
        Dim t As New Timer() With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Does nothing until the file dialog is visible. It retries on
                               ' every later tick until the dialog closes.
                               If Not DirectCast(part("form"), Form).Visible Then Return
                               ' Cancel is pressed when no file name was given, and the tick ends
                               ' there.
                               If FileName Is Nothing Then DirectCast(part("cancelButton"), Button).PerformClick() : Return
                               DirectCast(part("fileNameComboBox"), ComboBox).Text = FileName
                               DirectCast(part("openSaveButton"), Button).PerformClick()
                           End Sub
        t.Start()
        ' A small folder of its own: Mono's dialog starts in ~/Desktop (which may not exist), and
        ' closing it while it still lists a large folder can hang it.
        f.FileDialog.InitialDirectory = IO.Path.GetDirectoryName(If(FileName, f.LocationTextBox.Text))
        ' The answers come from timer ticks while this click runs. The timer is disposed only
        ' after the click returns.
        f.BrowseButton.PerformClick()
        t.Dispose()
    End Sub

    <Fact>
    Public Sub Browse_SetsDatabasePathFromFileDialog_CancelKeepsIt()
        ' A fresh folder under a GUID name, so the dialog lists only this test's files.
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim db As String = IO.Path.Combine(dir, "chosen.sdf"), kept As String = IO.Path.Combine(dir, "kept.sdf")
        ' chosen.sdf exists on disk as an empty file. kept.sdf is never created and only serves as
        ' the text that the cancel must leave in place.
        IO.File.WriteAllText(db, "")
        Using f As frmSpeedway = Open()
            f.LocationTextBox.Text = kept
            AnswerFileDialog(f, db)
            Assert.Equal(db, f.LocationTextBox.Text)
            f.LocationTextBox.Text = kept
            AnswerFileDialog(f, Nothing)
            Assert.Equal(kept, f.LocationTextBox.Text)
        End Using
        ' The recursive delete removes the folder and chosen.sdf together.
        IO.Directory.Delete(dir, True)
    End Sub
End Class
