' Handles the Speedway form's reader-settings buttons. Each reader handler notes whether the
' reader was disconnected, connects it if so, does its work, and disconnects again only in that
' case, so an existing connection is left open. Antenna power and antenna-selection changes are
' written to My.Settings and reach the reader through a stop, ROSpec delete and inventory restart.
Imports RenleTro.RFID.EPCglobal.LLRP
Imports RenleTro.RFID.Impinj

Namespace Warehouse_Demo
Partial Public Class frmSpeedway
    Inherits System.Windows.Forms.Form

    Private Sub OnApplyClicked(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        ' Captured before connecting so the closing Disconnect undoes only a connection this
        ' handler opened.
        Dim wasDisconnected As Boolean = (Reader.IsConnected = False)
        If wasDisconnected Then
            Me.Reader.Connect(3000)
        End If

        ' CDbl keeps a fractional power such as 25.5; the restarted ROSpec carries the new powers.
        My.Settings.Ant1Power_dBm = CDbl(Me.Antenna1Power.Value)
        My.Settings.Ant2Power_dBm = CDbl(Me.Antenna2Power.Value)
        My.Settings.Ant3Power_dBm = CDbl(Me.Antenna3Power.Value)
        My.Settings.Ant4Power_dBm = CDbl(Me.Antenna4Power.Value)
        ' Antennas are addressed by number 1 to 4, each with the power just stored in settings.
        Me.Reader.SetAntennaProperties(1, My.Settings.Ant1Power_dBm)
        Me.Reader.SetAntennaProperties(2, My.Settings.Ant2Power_dBm)
        Me.Reader.SetAntennaProperties(3, My.Settings.Ant3Power_dBm)
        Me.Reader.SetAntennaProperties(4, My.Settings.Ant4Power_dBm)

        ' The restart happens only when StopInventory returns True; otherwise the powers are still
        ' sent and saved but no new ROSpec is started.
        If Me.Reader.StopInventory() Then
            Me.Reader.DeleteROSpec()
            Me.Reader.StartInventory(0, My.Settings.ReaderMode)
        End If

        ' Settings are persisted after the reader calls, so an exception from the reader skips the
        ' save and the disconnect.
        My.Settings.Save()
        If wasDisconnected Then
            Me.Reader.Disconnect(3000)
        End If
    End Sub

    Private Sub OnStopClicked(ByVal sender As Object, ByVal e As EventArgs) Handles StopButton.Click
        Dim wasDisconnected As Boolean = (Reader.IsConnected = False)
        If wasDisconnected Then
            Reader.Connect(3000)
        End If
        Reader.StopInventory()
        If wasDisconnected Then
            Reader.Disconnect(3000)
        End If
    End Sub

    Private Sub OnSendOptionsClicked(ByVal sender As Object, ByVal e As EventArgs) Handles SetAntennasButton.Click
        Dim antennas As Byte
        Dim wasDisconnected As Boolean = (Reader.IsConnected = False)
        If wasDisconnected Then
            Reader.Connect(3000)
        End If
        ' Bit mask of enabled antennas where antenna n adds 2^(n-1): antennas 1 and 3 checked give
        ' 1 + 4 = 5, and none checked gives 0.
        antennas = 0
        If Antenna1Enabled.Checked Then
            antennas = CByte(antennas + 1)
        End If
        If Antenna2Enabled.Checked Then
            antennas = CByte(antennas + 2)
        End If
        If Antenna3Enabled.Checked Then
            antennas = CByte(antennas + 4)
        End If
        If Antenna4Enabled.Checked Then
            antennas = CByte(antennas + 8)
        End If
        ' Stored in settings even when StopInventory returns False and no restart follows.
        My.Settings.Antennas = antennas

        If Me.Reader.StopInventory() Then
            Me.Reader.DeleteROSpec()
            Me.Reader.StartInventory(antennas, My.Settings.ReaderMode)
        End If
        If wasDisconnected Then
            Me.Reader.Disconnect(3000)
        End If
    End Sub

    Private Sub OnReadStatusClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ReadStatusButton.Click
        Dim wasDisconnected As Boolean = (Reader.IsConnected = False)
        If wasDisconnected Then
            Reader.Connect(3000)
        End If
        Reader.StopInventory()
        If wasDisconnected Then
            Reader.Disconnect(3000)
        End If
    End Sub

    Private Sub OnLoadFileClicked(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        ' Any exception from the dialog is swallowed, and a cancelled dialog leaves the text box
        ' unchanged.
        Try
            If FileDialog.ShowDialog() = DialogResult.OK Then LocationTextBox.Text = FileDialog.FileName
        Catch exception1 As Exception
        End Try
    End Sub

End Class
End Namespace
