' Saves the dialog's reader address, four antenna powers, data source and card mode to application
' settings on confirm, or discards them on cancel, then closes the form with a matching dialog
' result.
Namespace Warehouse_Demo
Partial Class frmSpeedway
    Inherits System.Windows.Forms.Form

    Private WithEvents Reader As LLRPControl

    Private Sub OnConfirmClicked(sender As Object, e As System.EventArgs) Handles ConfirmButton.Click
        My.Settings.IPAddress = HostTextBox.Text
        My.Settings.Ant1Power_dBm = CDbl(Antenna1Power.Value)
        My.Settings.Ant2Power_dBm = CDbl(Antenna2Power.Value)
        My.Settings.Ant3Power_dBm = CDbl(Antenna3Power.Value)
        My.Settings.Ant4Power_dBm = CDbl(Antenna4Power.Value)
        My.Settings.SQLDataSource = LocationTextBox.Text
        My.Settings.CardMode = ActiveCheckBox.Checked
        ' Without Save the changed settings would not persist to later sessions.
        My.Settings.Save()
        ' A caller of ShowDialog reads this result to tell confirm from cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub OnCancelClicked(sender As Object, e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
