' Lets a user bind RFID tag IDs to container descriptions kept in a database. On load it opens the
' shared database manager, fills the list view from the stored associations, then connects to the
' reader and starts an inventory. Reader events arrive off the UI thread and are re-posted to it
' with BeginInvoke. The first tag of each read batch fills the UID box, and that box's length
' decides whether the associate panel is usable. Associate, update, dissociate and clear-all write
' through the database manager, and the first three then rebuild the list from it.
Option Strict On
Option Explicit On
Option Infer Off
'******************************************************************************************
'* CLASS NAME - frmAssociations     
'* DESCRIPTION - 
'* Association of RFID tag UIDs to user selected descriptions
'******************************************************************************************
Imports RenleTro.RFID.Impinj
Imports RenleTro.RFID.EPCglobal

Namespace Warehouse_Demo
Public Class frmAssociations

    ''' <summary>
    ''' Declared WithEvents so the TagsRead and StatusChange handlers below are wired. It is created
    ''' only in OnLoad after the database opens, so it stays Nothing when loading bails out early.
    ''' </summary>
    Private WithEvents mRdrCtrl As LLRPControl
    Private mDBMgr As DBManager
    ''' <summary>
    ''' Keyed by TagUID and replaced wholesale by each RefreshTagListView; ItemActivate looks
    ''' entries up by the list item text.
    ''' </summary>
    Private mTagAssociations As SortedList(Of String, TagAssociation)

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The database must be open before RefreshTagListView queries it. The reader is connected only
    ''' after that succeeds, so a failed open closes the form without touching the reader.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        mDBMgr = DBManager.GetInstance()
        ' The manager is a shared instance, so it may already be open from elsewhere; it is opened
        ' only when it is not.
        If Not mDBMgr.IsOpen Then mDBMgr.OpenDatabase("Data Source=" & My.Settings.SQLDataSource)

        ' Checked again because OpenDatabase reports failure only through IsOpen here.
        If Not mDBMgr.IsOpen Then
            MessageBox.Show("Database Credentials file corrupt or missing", "Database Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
            Exit Sub
        End If

        RefreshTagListView()
        ' Inventory starts at once, so tags show up without pressing Read Tag.
        mRdrCtrl = New LLRPControl(My.Settings.IPAddress)
        mRdrCtrl.Connect()
        mRdrCtrl.StartInventory(0, My.Settings.ReaderMode, My.Settings.ReadTagsTimeoutMS)
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        MyBase.OnFormClosing(e)

        ' mRdrCtrl is Nothing when OnLoad closed the form on a database failure, so the check
        ' avoids a null call.
        If Not mRdrCtrl Is Nothing Then
            mRdrCtrl.Disconnect()
        End If
    End Sub

    ''' <summary>
    ''' Raised on a reader thread. The handler re-posts itself with the same sender and list, so the
    ''' second pass runs on the UI thread and takes the Else branch.
    ''' </summary>
    Private Sub RFIDTagsRead(ByVal sender As LLRPControl, ByVal nvTagList As List(Of LLRPControl.TagActivity)) Handles mRdrCtrl.TagsRead
        Dim tagActivity As LLRPControl.TagActivity

        ' ---------------------------------------------------------------------------------------------------
        ' If some tags were read, update controls from UI Thread...
        ' ---------------------------------------------------------------------------------------------------
        If Me.InvokeRequired Then
            Me.BeginInvoke(New LLRPControl.RFIDTagsReadDelegate(AddressOf RFIDTagsRead), _
                                                                New Object() {sender, nvTagList})
        Else
            ' Only the first tag of a batch is used, and an empty batch leaves the box unchanged.
            ' Setting the text fires ValidateAssociation, which enables or disables the associate
            ' panel.
            If nvTagList.Count > 0 Then
                tagActivity = nvTagList.Item(0)
                TagUidTextBox.Text = tagActivity.EPCTag.ToString()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps reader states to the status label. Only Idle resets the button caption, so after a
    ''' cancel the "Cancelling..." caption stays while the state is Stopped, even though the button
    ''' is re-enabled.
    ''' </summary>
    Private Sub ReaderStateChanged(ByVal sender As LLRPControl, ByVal NewState As LLRPControl.CtrlState) Handles mRdrCtrl.StatusChange
        ' ---------------------------------------------------------------------------------------------------
        ' UI Control events must be marshaled to the UI Thread...
        ' ---------------------------------------------------------------------------------------------------
        If Me.InvokeRequired Then
            Me.BeginInvoke(New LLRPControl.StatusChangeDelegate(AddressOf ReaderStateChanged), _
                                                                New Object() {sender, NewState})
        Else
            Select Case NewState
                Case LLRPControl.CtrlState.Inventory, LLRPControl.CtrlState.ReadingTag
                    ReaderStatusLabel.Text = "Reader Busy..."
                Case LLRPControl.CtrlState.Idle
                    ReaderStatusLabel.Text = "Reader Ready..."
                    ReadTagButton.Text = "Read Tag"
                    ReadTagButton.Enabled = True
                Case LLRPControl.CtrlState.Initializing
                    ReaderStatusLabel.Text = "Initializing..."
                Case LLRPControl.CtrlState.Faulted
                    ReaderStatusLabel.Text = "Reader FAULTED..."
                Case LLRPControl.CtrlState.Stopped
                    ReaderStatusLabel.Text = "Reader Stopped..."
                    ReadTagButton.Enabled = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Toggles the inventory: it starts one when none is running, otherwise it stops the running
    ''' one. The Update button is hidden because the UID box may no longer hold the activated item's
    ''' tag.
    ''' </summary>
    Private Sub ReadTagUID(sender As Object, e As EventArgs) Handles ReadTagButton.Click
        UpdateButton.Visible = False

        If Not mRdrCtrl.IsInventoryRunning Then
            mRdrCtrl.StartInventory(0, My.Settings.ReaderMode, My.Settings.ReadTagsTimeoutMS)
            ReadTagButton.Text = "Read Tag"
        Else
            ' Clearing the box fires TextChanged; a length of zero matches neither tag length, so
            ' the associate panel is disabled.
            TagUidTextBox.Text = ""
            ReadTagButton.Text = "Cancelling..."
            mRdrCtrl.StopInventory()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both the list view and mTagAssociations from the database. Each item's Text and
    ''' Name are the TagUID, and the description goes in the first subitem.
    ''' </summary>
    Private Sub RefreshTagListView()
        TagListView.Items.Clear()
        mTagAssociations = mDBMgr.GetTagAssociationList()

        For Each tagAssociation As TagAssociation In mTagAssociations.Values
            Dim li As New ListViewItem(tagAssociation.TagUID)
            li.Name = tagAssociation.TagUID
            li.SubItems.Add(tagAssociation.Description)
            TagListView.Items.Add(li)
        Next
    End Sub

    ''' <summary>
    ''' The panel is enabled on any selection change, but a later UID text change can disable it
    ''' again through ValidateAssociation.
    ''' </summary>
    Private Sub lsvTagList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagListView.SelectedIndexChanged
        AssociatePanel.Enabled = True
        DescriptionTextBox.Focus()
        ' Items added by RefreshTagListView never get an image, so ImageIndex is -1 for any
        ' selected item here. Updating is UpdateButton's job, so the Associate caption stays.
        If TagListView.SelectedItems.Count > 0 AndAlso TagListView.SelectedItems(0).ImageIndex = -1 Then
            DisassociateButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fires on activation (double-click or Enter). A single selected item loads its UID and
    ''' description into the edit boxes; any other selection count clears them and hides Update.
    ''' </summary>
    Private Sub lsvTagList_ItemActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagListView.ItemActivate
        Dim tagAssociation As TagAssociation

        If TagListView.SelectedItems.Count = 1 Then
            UpdateButton.Visible = True
            ' The key is the item text, which RefreshTagListView sets to the TagUID used as the
            ' SortedList key.
            tagAssociation = mTagAssociations(TagListView.SelectedItems(0).Text)
            TagUidTextBox.Text = tagAssociation.TagUID
            DescriptionTextBox.Text = tagAssociation.Description
        Else
            UpdateButton.Visible = False
            TagUidTextBox.Text = ""
            DescriptionTextBox.Text = ""
        End If
    End Sub

    Private Sub btnDissociate_Click(sender As Object, e As EventArgs) Handles DisassociateButton.Click
        ' Works only with exactly one selected item. Its index reads the description from subitem
        ' 1 and the UID from the item text for the prompt and the delete.
        If TagListView.SelectedItems.Count = 1 Then
            Dim nIndex As Integer = TagListView.SelectedItems(0).Index
            If MessageBox.Show(String.Concat("Are you sure that you wish to disconnect this tag from container ", _
                                             TagListView.Items(nIndex).SubItems(1).Text, _
                                             TagListView.Items(nIndex).Text), _
                               "Dissociate Tag", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Deletes by the UID shown in the list, not by the text box content, and then
                ' reloads the list.
                mDBMgr.DeleteTagAssociation(TagListView.Items(nIndex).Text)
                RefreshTagListView()
            End If
        Else
            MessageBox.Show("Please read a tag and open the container association dialog", _
                                          "No Tag Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same checks as Associate. A description is required, and the UID length must equal
    ''' one of the two SGTIN-96 constants; for example, a 5-character UID matches neither and is
    ''' rejected.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles UpdateButton.Click
        If DescriptionTextBox.Text = "" Then
            MessageBox.Show("Please provide a description for tagged containers", _
                                            "Container Description", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If (TagUidTextBox.TextLength <> TagAssociation.SGTIN96_EPC_LEN) AndAlso (TagUidTextBox.TextLength <> TagAssociation.SGTIN96_TID_LEN) Then
            MessageBox.Show("Please read a tag prior to attempting to associate one", _
                                                           "Tag Required", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The TagUID comes from the text box, so a UID edited or re-read after activation updates
        ' that tag's row, not the activated one.
        Dim ta As New TagAssociation
        ta.TagUID = TagUidTextBox.Text
        ta.Description = DescriptionTextBox.Text

        ' On failure the inputs are kept so the user can retry; on success the list is reloaded.
        If Not mDBMgr.UpdateTagAssociation(ta) Then
            MessageBox.Show("Tag association update failed, please try again", _
                                          "Tag Association Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            RefreshTagListView()
        End If
    End Sub

    Private Sub btnAssociate_Click(sender As Object, e As EventArgs) Handles AssociateButton.Click
        If DescriptionTextBox.Text = "" Then
            MessageBox.Show("Please provide a description for tagged containers", _
                                            "Container Description", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        If (TagUidTextBox.TextLength <> TagAssociation.SGTIN96_EPC_LEN) AndAlso (TagUidTextBox.TextLength <> TagAssociation.SGTIN96_TID_LEN) Then
            MessageBox.Show("Please read a tag prior to attempting to associate one", _
                            "Tag Required", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim ta As New TagAssociation
        ta.TagUID = TagUidTextBox.Text
        ta.Description = DescriptionTextBox.Text

        ' On failure the inputs stay as they are; on success the whole list is rebuilt from the
        ' database.
        If Not mDBMgr.AddAssociation(ta) Then
            MessageBox.Show("Tag association failed, please try again", _
                                          "Tag Association Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim li As New ListViewItem(ta.TagUID)
            li.Name = ta.TagUID
            RefreshTagListView()
        End If
    End Sub

    ''' <summary>
    ''' Runs on every text change, including programmatic ones from tag reads, activation and
    ''' cancel, so the panel follows the box content.
    ''' </summary>
    Private Sub ValidateAssociation(sender As Object, e As EventArgs) Handles TagUidTextBox.TextChanged
        AssociatePanel.Enabled = (TagUidTextBox.TextLength = TagAssociation.SGTIN96_EPC_LEN) OrElse (TagUidTextBox.TextLength = TagAssociation.SGTIN96_TID_LEN)
    End Sub

    Private Sub txtTagUID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TagUidTextBox.Validating
        ' This keeps the Associate caption once focus leaves the UID box.
        AssociateButton.Text = "Associate"
    End Sub

    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles ClearAllButton.Click
        Dim ta As TagAssociation = Nothing

        ' DefaultButton2 makes No the default answer for this destructive prompt.
        If MsgBox("Be careful, you are about to delete the association for ALL containers - continue ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Clear All Tagassociations") = MsgBoxResult.Yes Then
            Try
                ' Rows are deleted one at a time. If a delete throws or fails, earlier rows stay
                ' deleted and the list view is not cleared.
                For Each ta In mDBMgr.GetTagAssociations()
                    Dim Res As Boolean = mDBMgr.DeleteTagAssociation(ta.TagUID)
                    ' Turns a False result into an exception, so the Catch reports which UID
                    ' stopped the loop.
                    If Not Res Then Throw New Exception("the association of " & ta.TagUID & " was not deleted")
                Next
                ' Only the list view is emptied; mTagAssociations keeps its old entries until the
                ' next RefreshTagListView.
                TagListView.Items.Clear()
            Catch ex As Exception
                ' Shows the exception message, which includes the UID for a failed delete.
                MsgBox(String.Concat("Clear all failed - ", ex.Message), MsgBoxStyle.OkOnly)
            End Try
        End If
    End Sub
End Class
End Namespace
