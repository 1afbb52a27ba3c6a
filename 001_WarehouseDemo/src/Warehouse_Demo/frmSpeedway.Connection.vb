' Connects the form to an RFID reader and shows its state and tag reads. OnConnectClick creates
' the LLRPControl from the host box, saves the four antenna powers to settings, connects, then
' sets each antenna and applies the configuration. The reader's TagsRead and StatusChange events
' are moved onto the UI thread before touching controls. Each tag batch replaces the list and
' re-arms _pollTimer for five seconds; StartPolling stops the timer and posts HandleTagsRead with
' no tags, which clears the list. OnLoad fills the controls from My.Settings.
Imports System.Threading

Namespace Warehouse_Demo
Partial Public Class frmSpeedway
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The base call runs first, so FormClosing handlers still see the reader connected.
        ' Disconnect runs even if a handler set e.Cancel.
        MyBase.OnFormClosing(e)
        ' Reader exists only after the first OnConnectClick call.
        If (Not Reader Is Nothing) Then
            Reader.Disconnect()
        End If
    End Sub

    Private Sub HandleTagsRead(ByVal sender As LLRPControl, ByVal tags As List(Of LLRPControl.TagActivity)) Handles Reader.TagsRead
        ' The event can arrive on a reader thread. BeginInvoke posts this same method with the
        ' same arguments to the UI thread and returns without waiting.
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(New LLRPControl.RFIDTagsReadDelegate(AddressOf HandleTagsRead), sender, tags)
        Else
            ' Clearing first makes each batch replace the last. A Nothing list, as StartPolling
            ' sends, leaves the box empty.
            ResultsListBox.Items.Clear()
            If tags Is Nothing Then
                Return
            End If
            Dim tagInfo As LLRPControl.TagActivity
            For Each tagInfo In tags
                ResultsListBox.Items.Add(tagInfo.EPCTag.ToString())
            Next
            ' Set timer to clear the list after a pause
            _pollTimer.Change(5000, Timeout.Infinite)
        End If
    End Sub

    Private Sub HandleStatusChange(ByVal sender As LLRPControl, ByVal newState As LLRPControl.CtrlState) Handles Reader.StatusChange
        ' Invoke, unlike BeginInvoke in HandleTagsRead, makes the raising thread wait until the UI
        ' is updated. Return stops that thread from running the Select itself.
        If (Me.InvokeRequired) Then Me.Invoke(New LLRPControl.StatusChangeDelegate(AddressOf HandleStatusChange), sender, newState) : Return

        ' Stopped shows "Idle" like Idle does, but it disables the test button and panel instead
        ' of enabling them. Faulted changes only the label and leaves the controls as they were.
        Select Case newState
            Case LLRPControl.CtrlState.Idle
                ConnectButton.Enabled = True
                ReaderStatusLabel.Text = "Idle"
                ReadTestButton.Enabled = True
                ControlPanel.Enabled = True
            Case LLRPControl.CtrlState.ReadingTag, LLRPControl.CtrlState.Inventory
                ReaderStatusLabel.Text = "Reading Tags..."
            Case LLRPControl.CtrlState.Initializing
                ReaderStatusLabel.Text = "Being Configured..."
            Case LLRPControl.CtrlState.Faulted
                ReaderStatusLabel.Text = "Faulted"
            Case LLRPControl.CtrlState.Stopped
                ReaderStatusLabel.Text = "Idle"
                ReadTestButton.Enabled = False
                ControlPanel.Enabled = False
            Case Else
                ' do nothing
        End Select
    End Sub

    Private Sub OnPingClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PingButton.Click
        Try
            CaptionLabel.Text = "" ' Clear any messages from an earlier attempt

            ' Ping blocks the UI thread until a reply or timeout. Any exception it raises is
            ' reported as "Connection error", not "Reader not found".
            If My.Computer.Network.Ping(HostTextBox.Text) Then
                CaptionLabel.ForeColor = Color.Green
                CaptionLabel.Text = "Reader found"
            Else
                CaptionLabel.ForeColor = Color.Red
                CaptionLabel.Text = "Reader not found"
            End If
        Catch ex As Exception
            CaptionLabel.ForeColor = Color.Red
            CaptionLabel.Text = "Connection error"
        End Try
    End Sub
    Private Sub OnHostTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HostTextBox.TextChanged
        ' Editing the host hides a ping result that no longer matches it.
        CaptionLabel.Text = ""
    End Sub
    Private Sub OnConnectClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        ' The reader takes the host text only here, once. Later edits to HostTextBox do not change
        ' the host of an existing Reader.
        If (Reader Is Nothing) Then
            Reader = New LLRPControl(HostTextBox.Text)
        End If

        If (Reader.IsConnected) Then
            Reader.Disconnect()
            ConnectButton.Text = "Connect"
        Else
            ' The powers are saved before Connect, so they persist even if connecting throws. CDbl
            ' keeps a fractional power such as 25.5.
            My.Settings.Ant1Power_dBm = CDbl(Antenna1Power.Value)
            My.Settings.Ant2Power_dBm = CDbl(Antenna2Power.Value)
            My.Settings.Ant3Power_dBm = CDbl(Antenna3Power.Value)
            My.Settings.Ant4Power_dBm = CDbl(Antenna4Power.Value)
            ' If Connect throws, the button keeps "Connect" and no antenna is configured.
            Reader.Connect()
            ConnectButton.Text = "Disconnect"
            Reader.SetAntennaProperties(1, My.Settings.Ant1Power_dBm)
            Reader.SetAntennaProperties(2, My.Settings.Ant2Power_dBm)
            Reader.SetAntennaProperties(3, My.Settings.Ant3Power_dBm)
            Reader.SetAntennaProperties(4, My.Settings.Ant4Power_dBm)
            ' ApplyConfiguration runs once, after all four antennas have their power set.
            Reader.ApplyConfiguration()
        End If

    End Sub
    Private Sub OnStartStopClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReadTestButton.Click
        ' Reader is created only in OnConnectClick, so clicking here before that throws
        ' NullReferenceException.
        If (Not (Reader.IsInventoryRunning)) Then
            Reader.StartInventory()
            ReadTestButton.Text = "Stop"
        Else
            Reader.StopInventory()
            ReadTestButton.Text = App.Singletons.ResourceStrings.ReadString(5559)
        End If
    End Sub
    Private Sub StartPolling(ByVal sender As System.Object)
        _pollTimer.Change(Timeout.Infinite, Timeout.Infinite)

        ' Both arguments are Nothing, so HandleTagsRead clears the list and returns before
        ' re-arming the timer. The timer therefore stays stopped until the next batch of tags.
        Me.BeginInvoke(New LLRPControl.RFIDTagsReadDelegate(AddressOf HandleTagsRead), Nothing, Nothing)

    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)

        HostTextBox.Text = My.Settings.IPAddress
        ' The powers are stored as Double and converted with CDec for the control Value, the
        ' reverse of the CDbl in OnConnectClick.
        Antenna1Power.Value = CDec(My.Settings.Ant1Power_dBm)
        Antenna2Power.Value = CDec(My.Settings.Ant2Power_dBm)
        Antenna3Power.Value = CDec(My.Settings.Ant3Power_dBm)
        Antenna4Power.Value = CDec(My.Settings.Ant4Power_dBm)
        LocationTextBox.Text = My.Settings.SQLDataSource
        ActiveCheckBox.Checked = My.Settings.CardMode
        ShowAntennaFlags(My.Settings.Antennas)

    End Sub

    Private Sub ShowAntennaFlags(ByVal cod As Byte)
        ' Each antenna has one bit, as OnSendOptionsClicked saves them: antenna 1 is 1, 2 is 2, 3
        ' is 4 and 4 is 8, so 5 ticks antennas 1 and 3.
        If (cod And 1) <> 0 Then
            Antenna1Enabled.Checked = True
        Else
            Antenna1Enabled.Checked = False
        End If

        If (cod And 2) <> 0 Then
            Antenna2Enabled.Checked = True
        Else
            Antenna2Enabled.Checked = False
        End If

        If (cod And 4) <> 0 Then
            Antenna3Enabled.Checked = True
        Else
            Antenna3Enabled.Checked = False
        End If

        ' Only the low four bits are read, so a value of 16 ticks no antenna.
        If (cod And 8) <> 0 Then
            Antenna4Enabled.Checked = True
        Else
            Antenna4Enabled.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Only the display changes here; settings and the Reader are left as they are.
    ''' </summary>
    Private Sub ResetControls()
        ResultsListBox.Items.Clear()
        Antenna1Enabled.Checked = False
        Antenna2Enabled.Checked = False
        Antenna3Enabled.Checked = False
        Antenna4Enabled.Checked = False
        AntennaLed1.BackgroundImage = Nothing
        AntennaLed2.BackgroundImage = Nothing
        AntennaLed3.BackgroundImage = Nothing
        AntennaLed4.BackgroundImage = Nothing
    End Sub
End Class
End Namespace
