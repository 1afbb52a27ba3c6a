' Partial frmMain that connects the form to the RFID reader, the tag-association database and the
' warehouse display. The start button clears the warehouse and shelf images, starts _warehouse,
' and makes sure ReaderControl exists and is connected with antenna powers from My.Settings before
' inventory starts. Reader events arrive off the UI thread and are re-posted to it. Tag reads are
' mapped through _associations (keyed by EPC string) into _warehouse.UpdateTag, and OnTagMoved
' repaints the _shelfBoxes entries keyed by position tuples. The menu handlers stop reading first,
' show a modal dialog, then reload _associations from _database.
Option Explicit On
Option Infer Off
Imports System.Threading
Imports App.Singletons
Imports RenleTro
Imports RenleTro.RFID
Imports RenleTro.RFID.EPCglobal
Imports RenleTro.Logger

Namespace Warehouse_Demo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------
    ' Handles connecting to warehouse reader
    '----------------------------------------------------------------------------------------------------

#Region " Declares "

#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Clicking StopReadingButton runs DisconnectReader, with its label and button updates, before
    ''' the modal dialog opens. Only the database steps after the dialog are inside the Try, and
    ''' their exceptions are ignored.
    ''' </summary>
    Private Sub OnSpeedwayButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SecondMenuItem.Click
        If (ReaderControl IsNot Nothing) Then
            Call StopReadingButton.PerformClick()
        End If

        Using _RFIDConfig As New frmSpeedway
            Call _RFIDConfig.ShowDialog()
        End Using

        Try
            If (_database IsNot Nothing) Then
                Call _database.CloseDatabase()
            End If
            ' The database is reopened after the dialog closes, so My.Settings.SQLDataSource is
            ' read as it stands at that moment.
            _database = DBManager.GetInstance()
            Call _database.OpenDatabase("Data Source=" & My.Settings.SQLDataSource)

            ' The open flag is turned into 1 or 0 and compared with the stored integer, so the
            ' timer state follows both values.
            RefreshTimer.Enabled = (If(_database.IsOpen, 1, 0) = ResourceBlob.ReadInt32(3124))
            ' With the database not open, _associations keeps its previous value.
            If (_database.IsOpen) Then
                _associations = _database.GetTagAssociationList()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DisconnectReader(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopReadingButton.Click
        Try
            DetailLabel.Text = ResourceStrings.ReadString(4336)
            ' Refresh repaints the label now, so the new text shows before the disconnect runs on
            ' the UI thread.
            Call DetailLabel.Refresh()

            ' With ReaderControl Nothing this call throws, and the outer Catch shows the message
            ' while the buttons stay as they were.
            If (ReaderControl.IsConnected()) Then
                ReaderControl.Disconnect(ResourceBlob.ReadInt32(3128))
                ReaderControl = Nothing
            Else
                ' If Disconnect throws here, the error is ignored and ReaderControl stays set.
                Try
                    ReaderControl.Disconnect(ResourceBlob.ReadInt32(3132))
                    ReaderControl = Nothing
                Catch ex As Exception
                End Try
            End If

            If (_warehouse IsNot Nothing) Then
                _warehouse.Shutdown(ResourceBlob.ReadInt32(3136))
            End If
            ' Each button is enabled when its stored integer is nonzero.
            StartReadingButton.Enabled = (ResourceBlob.ReadInt32(3140) <> 0)
            StopReadingButton.Enabled = (ResourceBlob.ReadInt32(3144) <> 0)
        Catch ex As Exception
            MsgBox(ex.Message, CType(ResourceBlob.ReadInt32(3148), MsgBoxStyle))
        End Try
    End Sub

    Private Sub OnTagsRead(ByVal sender As LLRPControl, ByVal tagsRead As List(Of LLRPControl.TagActivity)) Handles ReaderControl.TagsRead
        Dim _copy As List(Of LLRPControl.TagActivity)
        Try
            If Me.InvokeRequired() Then
                ' This event is on another thread. Call this method on the UI thread.
                Dim d As New LLRPControl.RFIDTagsReadDelegate(AddressOf OnTagsRead)
                Dim args(1) As Object
                args(0) = sender
                args(1) = tagsRead
                ' BeginInvoke queues the same call with the same arguments and does not wait. On
                ' the UI thread InvokeRequired is false, so the second pass goes on to the update.
                Me.BeginInvoke(d, args)
                Return
            End If
            _copy = New List(Of LLRPControl.TagActivity)
            ' UpdateTagLocations works on its own list rather than the instance the reader passed
            ' in.
            Call _copy.AddRange(tagsRead)
            Call UpdateTagLocations(_copy)
        Catch ex As Exception
            ' Any failure, including _associations being Nothing, is logged and not rethrown. The
            ' object array has the stored count of elements, all Nothing; a stored 0 gives upper
            ' bound -1, an empty array.
            Call Logger.Log(CType(ResourceBlob.ReadInt32(3164), Logger.LogLevel), ResourceStrings.ReadString(5253), New Object(ResourceBlob.ReadInt32(3168) - 1) {})
        End Try
    End Sub

    Private Sub OnStatusChanged(ByVal sender As LLRPControl, ByVal status As LLRPControl.CtrlState) Handles ReaderControl.StatusChange
        If Me.InvokeRequired() Then
            ' This event is on another thread. Call this method on the UI thread.
            Dim d As New LLRPControl.StatusChangeDelegate(AddressOf OnStatusChanged)
            Dim args(1) As Object
            args(0) = sender
            args(1) = status
            Call Me.BeginInvoke(d, args)
        Else
            ' States not listed leave the title unchanged. Only Stopped also resets the buttons.
            Select Case status
                Case LLRPControl.CtrlState.Idle
                    TitleLabel.Text = ResourceStrings.ReadString(2600)
                Case LLRPControl.CtrlState.Initializing
                    TitleLabel.Text = ResourceStrings.ReadString(2619)
                ' ReadingTag and Inventory share one title.
                Case LLRPControl.CtrlState.ReadingTag,
                     LLRPControl.CtrlState.Inventory
                    TitleLabel.Text = ResourceStrings.ReadString(2577)
                Case LLRPControl.CtrlState.Faulted
                    TitleLabel.Text = ResourceStrings.ReadString(2650)
                Case LLRPControl.CtrlState.Stopped
                    TitleLabel.Text = ResourceStrings.ReadString(1987)
                    ' These reset the buttons from stored values, in the same way as
                    ' DisconnectReader.
                    StartReadingButton.Enabled = (ResourceBlob.ReadInt32(3184) <> 0)
                    StopReadingButton.Enabled = (ResourceBlob.ReadInt32(3188) <> 0)
            End Select
        End If
    End Sub

    Private Sub ShowMessage(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThirdMenuItem.Click
        Try
            CountLabel.Text = ResourceStrings.ReadString(4304)
        Catch ex As Exception
            MsgBox(ex.Message, CType(ResourceBlob.ReadInt32(3192), MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the reader setup handler there is no Try here, so an exception from the dialog or
    ''' from _database reaches the caller.
    ''' </summary>
    Private Sub EditAssociations(ByVal sender As Object, ByVal e As System.EventArgs) Handles FourthMenuItem.Click
        If (ReaderControl IsNot Nothing) Then
            Call StopReadingButton.PerformClick()
        End If

        Using _associationsDlg As New frmAssociations
            Call _associationsDlg.ShowDialog()
        End Using

        ' As after reader setup, the list is replaced only when the database is open.
        If (_database.IsOpen) Then
            _associations = _database.GetTagAssociationList()
        End If
    End Sub

    Private Sub ToggleInfoLabel(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        ' The current visibility as 1 or 0 is compared with the stored value. If that value were
        ' 0, a visible label turns hidden (1 = 0 is false), and on the next tick it turns visible
        ' again (0 = 0).
        FooterLabel.Visible = (If(FooterLabel.Visible, 1, 0) = ResourceBlob.ReadInt32(3196))
    End Sub

    Private Sub LoadWarehouse(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartReadingButton.Click
        ' Warehouse state and shelf images are cleared before Start, so nothing from the last run
        ' stays shown.
        Call _warehouse.Clear()
        Call ClearShelves()
        Call _warehouse.Start()
        If (ReaderControl Is Nothing) Then
            InitReader()
        End If

        ' After InitReader has connected, this block is skipped. It runs for an existing but
        ' disconnected reader, and sets the same four antenna powers without calling
        ' ApplyConfiguration.
        If (Not ReaderControl.IsConnected()) Then
            Call ReaderControl.Connect()

            Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3200), My.Settings.Ant1Power_dBm, ResourceBlob.ReadInt32(3204))
            Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3208), My.Settings.Ant2Power_dBm, ResourceBlob.ReadInt32(3212))
            Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3216), My.Settings.Ant3Power_dBm, ResourceBlob.ReadInt32(3220))
            Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3224), My.Settings.Ant4Power_dBm, ResourceBlob.ReadInt32(3228))
        End If

        ' Inventory starts only after the connection and antenna setup above, and the buttons are
        ' then set from stored values.
        Call ReaderControl.StartInventory(ResourceBlob.ReadInt32(3232))
        DetailLabel.Text = ResourceStrings.ReadString(5126)
        StartReadingButton.Enabled = (ResourceBlob.ReadInt32(3236) <> 0)
        StopReadingButton.Enabled = (ResourceBlob.ReadInt32(3240) <> 0)
    End Sub
#End Region

#Region " Worker Methods "
    ''' <summary>
    ''' No value is assigned to the result, so callers get the default False. The four antenna
    ''' settings are all made before ApplyConfiguration. Connect is called even on a reused reader.
    ''' </summary>
    Public Function InitReader() As Boolean
        ' An existing ReaderControl is reused. Only a missing one is built from
        ' My.Settings.IPAddress.
        If (ReaderControl Is Nothing) Then
            ReaderControl = New LLRPControl(My.Settings.IPAddress)
        End If
        Call ReaderControl.Connect()

        Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3244), My.Settings.Ant1Power_dBm, ResourceBlob.ReadInt32(3248))
        Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3252), My.Settings.Ant2Power_dBm, ResourceBlob.ReadInt32(3256))
        Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3260), My.Settings.Ant3Power_dBm, ResourceBlob.ReadInt32(3264))
        Call ReaderControl.SetAntennaProperties(ResourceBlob.ReadInt32(3268), My.Settings.Ant4Power_dBm, ResourceBlob.ReadInt32(3272))

        Call ReaderControl.ApplyConfiguration()
    End Function
#End Region

    Private Sub OnIdleTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        Try
        Catch ex As Exception
        End Try
    End Sub

#Region " Helper Methods "
    ''' <summary>
    ''' Each read is looked up by its EPC text. Reads with no association are skipped, and repeated
    ''' reads of one tag call UpdateTag once each, with that read's antenna.
    ''' </summary>
    Private Sub UpdateTagLocations(ByVal tagsRead As List(Of LLRPControl.TagActivity))
        Dim tag As LLRPControl.TagActivity
        Dim epc As String
        For Each tag In tagsRead
            epc = tag.EPCTag.ToString()
            If (_associations.ContainsKey(epc)) Then
                Call _warehouse.UpdateTag(_associations(epc), tag.Antenna)
            End If
        Next
    End Sub

    Private Sub ClearShelves()
        Dim shelfBox As PictureBox
        ' Only the images are cleared. The boxes stay in _shelfBoxes for later moves.
        For Each shelfBox In _shelfBoxes.Values()
            shelfBox.Image = Nothing
        Next
    End Sub

#Region " Event Handlers "
    ''' <summary>
    ''' The old box is cleared first and the new one is then set. When both positions are equal, the
    ''' box ends up showing the tag image.
    ''' </summary>
    Private Sub OnTagMoved(ByVal bag As TagAssociation, ByVal oldPosition As Tuple(Of Integer, Integer), ByVal newPosition As Tuple(Of Integer, Integer))
        If (Me.InvokeRequired()) Then
            ' This event is on another thread. Call this method on the UI thread.
            Dim _d As New WarehouseManager.TagMovedDelegate(AddressOf OnTagMoved)
            Dim _args(2) As Object
            _args(0) = bag
            _args(1) = [oldPosition]
            _args(2) = newPosition
            Me.BeginInvoke(_d, _args)
        Else
            ' Tuple keys compare by their items, so a new tuple with equal values finds the box. A
            ' position with no box is skipped, and only the other side is updated.
            If (_shelfBoxes.ContainsKey([oldPosition])) Then
                _shelfBoxes([oldPosition]).Image = Nothing
            End If

            If (_shelfBoxes.ContainsKey(newPosition)) Then
                _shelfBoxes(newPosition).Image = bag.TagImage
            End If
        End If
    End Sub
#End Region
#End Region
End Class
End Namespace
