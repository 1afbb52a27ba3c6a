' Offers a static Show call shaped like MessageBox.Show, which passes its arguments to a
' BigMessageBoxDialog, shows that dialog modally and returns the button's DialogResult.
Imports System.Windows.Forms
Imports System.ComponentModel.Design
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports Microsoft.VisualBasic

Namespace Windows.Forms
    Public NotInheritable Class BigMessageBox

        Public Shared Shadows Function Show(ByVal text As String, Optional ByVal caption As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional ByVal options As MessageBoxOptions = CType(0, MessageBoxOptions)) As DialogResult
            ' The Using block disposes the dialog once ShowDialog returns, because a form shown
            ' modally is hidden rather than disposed when it closes.
            Using dialog As New BigMessageBoxDialog(text, caption, buttons, icon, defaultButton, options)
                Return dialog.ShowDialog()
            End Using
        End Function
    End Class
End Namespace
