Namespace Warehouse_Demo
Partial Class frmSpeedway
    Inherits System.Windows.Forms.Form

    Private WithEvents Reader As LLRPControl

    ''' <summary>
    ''' Every value is written before Save, so the settings are stored together. If Save throws, the
    ''' dialog stays open and never reports OK.
    ''' </summary>
    Private Sub OnConfirmClicked(sender As Object, e As System.EventArgs) Handles ConfirmButton.Click
        My.Settings.ReaderHost = HostTextBox.Text
        ' NumericUpDown.Value is a Decimal, and the setting holds a Double, so each power needs an
        ' explicit conversion.
        My.Settings.Antenna1Power = CDbl(Antenna1Power.Value)
        My.Settings.Antenna2Power = CDbl(Antenna2Power.Value)
        My.Settings.Antenna3Power = CDbl(Antenna3Power.Value)
        My.Settings.Antenna4Power = CDbl(Antenna4Power.Value)
        My.Settings.Location = LocationTextBox.Text
        My.Settings.Active = ActiveCheckBox.Checked
        ' Without Save, the assigned values last only for this run.
        My.Settings.Save()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves My.Settings untouched, so the caller keeps the previous values.
    ''' </summary>
    Private Sub OnCancelClicked(sender As Object, e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
