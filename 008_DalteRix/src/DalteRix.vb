' Hosts a channel-map editor. Channels found by the tuner dialog collect in a raw map shown in
' lvRawMap, while a second map, created by MapNew or read by MapLoad, backs lvPersistedMap and is
' written out by MapSave. Each list item's Tag holds the channel name, which is the key that every
' map lookup, update and removal here uses. Dragging a raw item onto a persisted item copies that
' channel into the slot, and double-click or Enter plays a channel on atscDTV for ATSC channels or
' on TVCore for the others. FillUI records the shown channel in currentChannel and currentMapRaw,
' and the properties window's ChannelUpdated event writes edits back through those two fields, so
' edits are ignored until a channel has been shown.
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms
Imports System.Data
Imports System.Xml
Imports System.Runtime.InteropServices
Imports DirectShowLib.SBE
Imports System.IO
Imports MelleRa.Map
Imports RalleLor


Public Class DalteRix
    Inherits System.Windows.Forms.UserControl

#Region "Variable Definitions"
    ''' <summary>
    ''' Declared before the label strings because VB runs field initializers in textual order, and
    ''' every string below is read through this instance while the control is constructed, before
    ''' InitializeComponent runs.
    ''' </summary>
    Dim res As clsLocallization = New clsLocallization()


#Region "Tuner Map Variable Definitions"
    Private WithEvents frm As frmTuner
    ''' <summary>
    ''' Created once with the control and reused for every channel; it is opened with Show as its
    ''' own window rather than as a child of this control, so DalteRix_Disposed disposes it
    ''' explicitly.
    ''' </summary>
    Private WithEvents ChanProp As frmChannelProperties = New frmChannelProperties
    ' Saving and loading.
    Private persistedMap As MelleRa.Map
    ''' <summary>
    ''' Filled only from tuner results and recreated on each Load of the control; MapSave writes
    ''' persistedMap, never this map.
    ''' </summary>
    Private rawMap As MelleRa.Map
    ' Editing info.
    Private currentChannel As MelleRa.Map.Channel
    ''' <summary>
    ''' True when currentChannel came from rawMap, which tells OnEventChannelUpdated which map and
    ''' which list view an edit goes to.
    ''' </summary>
    Private currentMapRaw As Boolean
    ' Property Strings Local
    Dim L_UsesAudio As _
        String = res.LoadTextFromResource("RTV_LBL_LINE_IN")
    Dim L_DoesNotUseAudio As _
        String = res.LoadTextFromResource("RTV_LBL_AUTOMATIC")
    Dim L_AudioLabelStatus As _
       String = res.LoadTextFromResource("RTV_LBL_AUDIO:")
    Dim L_ChannelName As _
        String = res.LoadTextFromResource("RTV_LBL_ID:_")
    Dim L_FriendlyName As _
        String = res.LoadTextFromResource("RTV_LBL_DESCRIPTION:")
    Dim L_FilterNameLabel As _
        String = res.LoadTextFromResource("RTV_LBL_HARDWARE:")
    Dim L_ChannelPropertyGroupCaption As _
        String = res.LoadTextFromResource("RTV_LBL_FORM_CHANNEL_POPERTY")
    Dim L_EmptyChannelName As _
       String = res.LoadTextFromResource("RTV_LBL_EMPTY")
    Dim L_MappedChannelDesc As _
       String = res.LoadTextFromResource("RTV_LBL_MAPPED_CHANNELS")
    ' Dialogs
    Dim MSG_DALTERIX As _
        String = res.LoadTextFromResource("RCM_TC_TV_AND_VIDEO")
    ' Toolbar
    Dim L_SaveToolTip As _
       String = res.LoadTextFromResource("RTV_LBL_SAVE_CURRENT_CHANNELMAP")
    Dim L_LoadToolTip As _
        String = res.LoadTextFromResource("RTV_LBL_LOAD_CHANNELMAP")
    Dim L_Capture As _
        String = res.LoadTextFromResource("RTV_LBL_SAERCH_VIDEO_SOURCE")
    ' Messages
    Dim MSG_MAP_SAVED As _
        String = res.LoadTextFromResource("RTV_MSG_MAP_SAVED")
    Dim MSG_MAP_SAVED_FAILED As _
        String = res.LoadTextFromResource("RTV_MSG_MAP_SAVED_FAILED")
    Dim L_UnableToloadMessage As _
        String = res.LoadTextFromResource("RTV_MSG_NOT_VALID_MAP_FILE")
    Dim L_UnableToloadTitle As _
        String = res.LoadTextFromResource("RTV_MSG_MAP_LOAD_ERROR")
    ' Map load/save dialogs.  Seperated by | for dialog and ; for extension
    Dim L_TUNING_MAP_FILE As _
        String = res.LoadTextFromResource("RTV_BTN_XML_EXTENSION")
    Dim L_LOAD_TUNING_MAP As _
        String = res.LoadTextFromResource("RTV_BTN_LOAD_MAP")
    Dim L_SAVE_TUNING_MAP As _
        String = res.LoadTextFromResource("RTV_BTN_SAVE_MAP")
#End Region
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub DalteRix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        res.LoadTextFromResource(Me)

        ' Kept hidden until FillUI has filled it for a channel.
        ChanProp.groupAll.Visible = False
        ' Set Text
        LoadUI()

        ' Create new raw tuning for the initial tuning run.
        rawMap = New MelleRa.Map(True)

        ' Column headers for listviews.
        lvPersistedMap.Columns.Add(L_MappedChannelDesc, lvPersistedMap.Width - 50, HorizontalAlignment.Left)

        ' One ToolTip component serves all four buttons, with each text loaded here by resource
        ' key.
        Dim ToolTip As New ToolTip

        ToolTip.SetToolTip(Me.buttonTune, res.LoadTextFromResource("RCC_MSG_TIP_VIDEO_CAP_&_TV_TUNING"))
        ToolTip.SetToolTip(Me.buttonSaveOther, res.LoadTextFromResource("RTV_BTN_SAVE_MAP"))
        ToolTip.SetToolTip(Me.buttonLoadOther, res.LoadTextFromResource("RTV_BTN_LOAD_MAP"))
        ToolTip.SetToolTip(Me.btnEditProperties, res.LoadTextFromResource("RCC_MSG_TIP_CHANNEL_PROPERTY"))
    End Sub

    Private Sub LoadUI()
        ' Set Label Texts
        lblChannelNameLabel.Text = L_ChannelName
        lblFilterNamelabel.Text = L_FilterNameLabel
        lblFriendlyNameLabel.Text = L_FriendlyName
        gbChannelDetails.Text = L_ChannelPropertyGroupCaption
        ' empty all "name" labels
        lblChannelName.Text = ""
        lblFilterName.Text = ""
        lblFriendlyName.Text = ""
    End Sub

    ''' <summary>
    ''' Both preview controls and the properties window are torn down with this control.
    ''' </summary>
    Private Sub DalteRix_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Both players are shut down before the properties window is released.
        TVCore.Decompose()
        Me.atscDTV.Dispose()
        ChanProp.Dispose()
    End Sub

    ' Tuning map.
    Private Sub buttonTune_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonTune.Click
        ' Playback stops before tuning and is not restarted when the dialog closes, so a channel
        ' must be double-clicked again afterwards.
        TVCore.Decompose()
        atscDTV.stop()

        frm = New frmTuner

        ' Pass in self to isolate the form to this control.
        frm.ShowDialog(Me)
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' here and a fresh one is created on each click.
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Raised by the tuner dialog while it is open. Each channel gets a new raw-map entry, and the
    ''' entry read back through the id that AddNew returns supplies the item text and the
    ''' channel-name key stored in Tag.
    ''' </summary>
    Private Sub OnChannelArrival(ByVal channelArray() As MelleRa.Map.Channel) Handles frm.EventExportTuneTableMap
        Dim infoChan, addedChan As MelleRa.Map.Channel
        Dim lvItem As ListViewItem

        For Each addedChan In channelArray
            infoChan = rawMap.GetChannelInfo(rawMap.AddNew(addedChan))
            lvItem = lvRawMap.Items.Add(infoChan.FriendlyName, 0)
            lvItem.Tag = infoChan.ChannelName
        Next
    End Sub

    ''' <summary>
    ''' Shows a channel in the detail labels and the properties window and makes it the target of
    ''' later edits. All type groups are hidden first, so only the group for this channel's type
    ''' shows: AnalogTV and DigitalTV get their own group, AnalogVideo gets none, and ATSCTV fills
    ''' only the shared name and driver fields. groupAll stays hidden while the fields change.
    ''' </summary>
    Private Sub FillUI(ByVal channel As MelleRa.Map.Channel, ByVal raw As Boolean)
        ' Name/Description/Filter/Audio Type
        lblChannelName.Text = channel.ChannelName
        lblFriendlyName.Text = channel.FriendlyName
        lblFilterName.Text = channel.FilterOne & " / " & channel.FilterTwo

        ChanProp.groupAll.Visible = False
        ChanProp.groupAnalogTV.Visible = False
        ChanProp.groupDigitalTV.Visible = False

        ' CHANNEL PROPERTIES
        ChanProp.txtFriendlyName.Text = channel.FriendlyName
        ChanProp.textDeviceDriver.Text = channel.DeviceDriver

        Select Case channel.DeviceType
            Case MelleRa.Map.Channel.InputDeviceTypes.AnalogVideo
                ChanProp.txtAnalogDevice.Text = channel.FilterOne
                ChanProp.txtVideoFormat.Text = channel.VideoFormat

            Case MelleRa.Map.Channel.InputDeviceTypes.AnalogTV
                ChanProp.groupAnalogTV.Visible = True
                ChanProp.txtAnalogDevice.Text = channel.FilterOne
                ChanProp.txtVideoFormat.Text = channel.VideoFormat
                ChanProp.txtCountryCode.Text = channel.CountryCode
                ChanProp.txtChannel.Text = channel.Channel
                ChanProp.txtInputType.Text = channel.InputType
                ChanProp.txtXBar.Text = channel.XBarRoute

            Case MelleRa.Map.Channel.InputDeviceTypes.DigitalTV
                ChanProp.groupDigitalTV.Visible = True
                ChanProp.txtSourceDevice.Text = channel.FilterOne
                ChanProp.txtReceiverDevice.Text = channel.FilterTwo
                ChanProp.txtBandWidth.Text = channel.Bandwidth
                ChanProp.txtFrequency.Text = channel.Frequency
                ChanProp.txtONID.Text = channel.ONID
                ChanProp.txtSID.Text = channel.SID
                ChanProp.txtTSID.Text = channel.TSID

        End Select

        ChanProp.groupAll.Visible = True

        ' Update current info.
        currentChannel = channel
        currentMapRaw = raw
    End Sub

    Private Sub btnEditProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditProperties.Click
        positionChannelPropWindow()
        ChanProp.Show()
    End Sub


    ''' <summary>
    ''' Turns the window's fields back into a channel and writes it into the map that currentChannel
    ''' came from. Numeric fields go through CInt, so non-numeric text throws InvalidCastException
    ''' out of this handler. The stored channel is read back and passed to FillUI, which keeps
    ''' currentChannel pointing at the stored version.
    ''' </summary>
    Public Sub OnEventChannelUpdated() Handles ChanProp.ChannelUpdated
        Dim channel As MelleRa.Map.Channel
        Dim properties As MelleRa.Map.Channel = Nothing
        Dim lvItem As ListViewItem

        ' No channel has been shown yet, so there is no map entry to update.
        If currentChannel Is Nothing Then Return

        Select Case currentChannel.DeviceType
            Case MelleRa.Map.Channel.InputDeviceTypes.AnalogTV
                properties = New MelleRa.Map.Channel(ChanProp.txtFriendlyName.Text, ChanProp.txtAnalogDevice.Text, ChanProp.txtVideoFormat.Text, CInt(ChanProp.txtCountryCode.Text), CInt(ChanProp.txtChannel.Text), ChanProp.txtInputType.Text, ChanProp.txtXBar.Text, ChanProp.textDeviceDriver.Text)

            Case MelleRa.Map.Channel.InputDeviceTypes.AnalogVideo
                properties = New MelleRa.Map.Channel(ChanProp.txtFriendlyName.Text, ChanProp.txtAnalogDevice.Text, ChanProp.txtVideoFormat.Text, ChanProp.textDeviceDriver.Text)

            Case MelleRa.Map.Channel.InputDeviceTypes.DigitalTV
                properties = New MelleRa.Map.Channel(ChanProp.txtFriendlyName.Text, ChanProp.txtSourceDevice.Text, ChanProp.txtReceiverDevice.Text, CInt(ChanProp.txtBandWidth.Text), CInt(ChanProp.txtFrequency.Text), CInt(ChanProp.txtONID.Text), CInt(ChanProp.txtSID.Text), CInt(ChanProp.txtTSID.Text))

            Case MelleRa.Map.Channel.InputDeviceTypes.ATSCTV
                ' The window shows an ATSC channel only its name and driver; the rest is kept.
                properties = currentChannel.Clone()
                properties.FriendlyName = ChanProp.txtFriendlyName.Text
                properties.DeviceDriver = ChanProp.textDeviceDriver.Text

        End Select

        ' The edit is applied to the item selected at the time the event fires, looked up by its
        ' Tag, not to currentChannel itself.
        If currentMapRaw Then
            ' Raw channel change.
            If lvRawMap.SelectedItems.Count > 0 Then
                lvItem = lvRawMap.SelectedItems(0)
                channel = rawMap.GetChannelInfo(rawMap.Update(lvItem.Tag, properties))
                ' Tag is refreshed from the stored channel so that later lookups use its current
                ' name.
                lvItem.Tag = channel.ChannelName
                lvItem.Text = channel.FriendlyName
                lvItem.ImageIndex = 0
                FillUI(channel, True)
            End If
        Else
            ' Channel can only be set on an empty channel.
            If lvPersistedMap.SelectedItems.Count > 0 Then
                lvItem = lvPersistedMap.SelectedItems(0)
                channel = persistedMap.GetChannelInfo(persistedMap.Update(lvItem.Tag, properties))
                lvItem.Tag = channel.ChannelName
                ' A slot with no first filter counts as empty. For example, channel name "5" shows
                ' as "5 (" plus L_EmptyChannelName plus ")" with image 1, while a filled slot
                ' shows its friendly name with image 0.
                If channel.FilterOne = "" Then
                    lvItem.Text = channel.ChannelName & " (" & L_EmptyChannelName & ")"
                    lvItem.ImageIndex = 1
                Else
                    lvItem.Text = channel.ChannelName & " (" & channel.FriendlyName & ")"
                    lvItem.ImageIndex = 0
                End If
                FillUI(channel, False)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Places the window against the right edge of the parent form, aligned to its top. A form at
    ''' (100, 50) that is 800 wide puts the window at (900, 50). This requires a parent form.
    ''' </summary>
    Private Sub positionChannelPropWindow()
        Dim propertyFormLocation As Point

        propertyFormLocation.X = Me.ParentForm.Location.X + Me.ParentForm.Width
        propertyFormLocation.Y = Me.ParentForm.Location.Y

        ChanProp.Location = propertyFormLocation
    End Sub

    ''' <summary>
    ''' Returns False when no map has been created or loaded, when the file cannot be written,
    ''' or on any exception. verbose only controls the message boxes, and the exception path
    ''' shows none.
    ''' </summary>
    Public Function MapSave(ByVal path As String, ByVal verbose As Boolean) As Boolean
        ' persistedMap is checked first, so Save runs only on a map that exists. A missing map and
        ' a Save that returns False both produce the same failure message.
        Try
            If Not persistedMap Is Nothing AndAlso persistedMap.Save(path) Then
                If verbose Then MessageBox.Show(MSG_MAP_SAVED, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Else
                If verbose Then MessageBox.Show(MSG_MAP_SAVED_FAILED, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Quiet overload that shows no message boxes.
    ''' </summary>
    Public Function MapSave(ByVal path As String) As Boolean
        Return MapSave(path, False)
    End Function


    ''' <summary>
    ''' Replaces any current persisted map with an empty one, while the list view keeps its old
    ''' items until MapLoad refills it. The load button works only after a map exists, so this call
    ''' or a successful load must come first.
    ''' </summary>
    Public Function MapNew(ByVal path As String, ByVal raw As Boolean) As Boolean

        Try
            persistedMap = New MelleRa.Map(raw)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function MapLoad(ByVal path As String, ByVal raw As Boolean) As Boolean
        Dim channel As MelleRa.Map.Channel
        Dim lvItem As ListViewItem

        Try
            ' The file is read into a new map, which replaces the current one only when Load
            ' succeeds. Exceptions return False instead of propagating.
            Dim loadedMap As New MelleRa.Map(raw)

            If loadedMap.Load(path) Then
                ' The map and the list are replaced only after a successful load.
                persistedMap = loadedMap
                lvPersistedMap.Items.Clear()

                ' Each channel becomes one item whose Tag holds its name. An item with no first
                ' filter shows the empty marker with image 1, and any other item shows the
                ' friendly name with image 0.
                For Each channel In persistedMap.MatchingChannels(Nothing)
                    If channel.FilterOne = "" Then
                        lvItem = lvPersistedMap.Items.Add(channel.ChannelName & " (" & L_EmptyChannelName & ")", 1)
                    Else
                        lvItem = lvPersistedMap.Items.Add(channel.ChannelName & " (" & channel.FriendlyName & ")", 0)
                    End If
                    lvItem.Tag = channel.ChannelName
                Next
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ' Drag/drop.
    Private Sub lvRawMap_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvRawMap.ItemDrag
        ' The dragged data is the raw channel's name string, and lvPersistedMap_DragOver accepts
        ' only string data.
        If lvRawMap.SelectedItems.Count > 0 Then
            lvRawMap.DoDragDrop(lvRawMap.SelectedItems(0).Tag, DragDropEffects.Copy)
        End If
    End Sub
    Private Sub lvPersistedMap_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvPersistedMap.DragOver
        Dim targetPoint As Point
        Dim targetItem As ListViewItem

        ' Starts at None, so dragging over blank space or with non-string data cannot drop.
        e.Effect = DragDropEffects.None

        If e.Data.GetDataPresent(GetType(System.String)) Then
            ' Select item under cursor.
            targetPoint = lvPersistedMap.PointToClient(New Point(e.X, e.Y))
            targetItem = lvPersistedMap.GetItemAt(targetPoint.X, targetPoint.Y)
            If Not targetItem Is Nothing Then
                ' Selecting the item under the cursor is what marks the drop target, because
                ' DragDrop reads SelectedItems(0) rather than the drop point.
                targetItem.Selected = True
                e.Effect = DragDropEffects.Copy
            End If
        End If
    End Sub

    Private Sub lvPersistedMap_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvPersistedMap.DragDrop
        Dim lvItem As ListViewItem
        Dim properties As MelleRa.Map.Channel
        Dim channel As MelleRa.Map.Channel
        Dim returnedId As Integer

        ' The target is the item that DragOver last selected. The raw channel named by the dropped
        ' string replaces that slot's contents through Update, and the slot is then read back so
        ' its text and Tag show the stored channel.
        lvItem = lvPersistedMap.SelectedItems(0)
        properties = rawMap.GetChannelInfo(CType(e.Data.GetData(GetType(System.String)), String))
        returnedId = persistedMap.Update(lvItem.Tag, properties)

        lvItem.ImageIndex = 0 ' Indicate tuned.

        ' Set text.
        channel = persistedMap.GetChannelInfo(returnedId)
        lvItem.Text = channel.ChannelName & " (" & channel.FriendlyName & ")"
        lvItem.Tag = channel.ChannelName
    End Sub

    ' Enter/double-click tuning.
    Private Sub lvPersistedMap_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPersistedMap.DoubleClick

        Dim channel As MelleRa.Map.Channel
        Try
            ' Disabling the control blocks further clicks and keys while playback starts,
            ' including during DoEvents. Finally re-enables it whether playback starts or fails.
            Me.Enabled = False
            If lvPersistedMap.SelectedItems.Count > 0 AndAlso TypeOf lvPersistedMap.SelectedItems(0).Tag Is String Then
                channel = persistedMap.GetChannelInfo(CType(lvPersistedMap.SelectedItems(0).Tag, String))
                ' ATSC channels play on atscDTV. Other channels play on TVCore only when either
                ' filter is set, so double-clicking an empty slot does nothing.
                If channel.DeviceType = MelleRa.Map.Channel.InputDeviceTypes.ATSCTV Then
                    FillUI(channel, False)
                    atscDTV.Visible = True
                    TVCore.Visible = False
                    atscDTV.Play(channel)

                ElseIf (channel.FilterOne.Length > 0 Or channel.FilterTwo.Length > 0) Then
                    FillUI(channel, False)
                    atscDTV.Visible = False
                    TVCore.Visible = True
                    TVCore.Play(channel)
                End If
                Application.DoEvents()
            End If
        Catch ex As Exception
            MsgBox("ERROR")
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub lvRawMap_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvRawMap.DoubleClick
        Dim channel As MelleRa.Map.Channel

        Try
            Me.Enabled = False
            If lvRawMap.SelectedItems.Count > 0 AndAlso TypeOf lvRawMap.SelectedItems(0).Tag Is String Then
                channel = rawMap.GetChannelInfo(CType(lvRawMap.SelectedItems(0).Tag, String))
                ' Unlike the persisted list, every non-ATSC raw channel goes to TVCore without a
                ' filter check. FillUI runs only after Play returns, so a play that throws leaves
                ' the previous details on screen.
                If channel.DeviceType = MelleRa.Map.Channel.InputDeviceTypes.ATSCTV Then
                    atscDTV.Visible = True
                    TVCore.Visible = False
                    atscDTV.Play(channel)
                Else
                    atscDTV.Visible = False
                    TVCore.Visible = True
                    TVCore.Play(channel)

                End If
                ' Fill UI.
                FillUI(channel, True)
                Application.DoEvents()
            End If

        Catch ex As Exception
            MsgBox("ERROR")
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub RemoveSelectedAvailableChannel(ByVal RawChannel As Boolean)
        Dim channel As MelleRa.Map.Channel
        Dim lvItem As ListViewItem

        If RawChannel Then
            If lvRawMap.SelectedItems.Count > 0 Then
                lvItem = lvRawMap.SelectedItems(0)
                ' A raw channel is removed from both the map and the list.
                rawMap.RemoveChannel(lvItem.Tag)
                lvItem.Remove()
            End If
        Else
            If lvPersistedMap.SelectedItems.Count > 0 Then
                lvItem = lvPersistedMap.SelectedItems(0)
                ' A persisted slot is kept in the map and the list: it is overwritten with a blank
                ' channel and marked empty with image 1.
                channel = persistedMap.GetChannelInfo(persistedMap.Update(lvItem.Tag, New MelleRa.Map.Channel()))
                lvItem.Text = channel.ChannelName & " (" & L_EmptyChannelName & ")"
                lvItem.ImageIndex = 1
            End If
        End If

    End Sub

    Private Sub lvRawMap_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvRawMap.KeyDown
        ' Delete and Enter reuse the remove and double-click paths, so the keyboard and the mouse
        ' behave the same.
        If e.KeyCode = Keys.Delete Then
            RemoveSelectedAvailableChannel(True)
        ElseIf e.KeyCode = Keys.Enter Then
            lvRawMap_DoubleClick(sender, New EventArgs)
        End If
    End Sub
    Private Sub lvPersistedMap_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvPersistedMap.KeyDown
        ' Remove/undo tuning.
        If e.KeyCode = Keys.Delete Then
            RemoveSelectedAvailableChannel(False)
        ElseIf e.KeyCode = Keys.Enter Then
            lvPersistedMap_DoubleClick(sender, New System.EventArgs)
        End If

    End Sub

    ' Lower Controls
    Private Sub buttonSaveOther_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSaveOther.Click
        dialogSave.OverwritePrompt = True
        dialogSave.Filter = L_TUNING_MAP_FILE
        dialogSave.DefaultExt = "xml"
        dialogSave.AddExtension = True
        dialogSave.Title = L_SAVE_TUNING_MAP

        ' Saving happens only when a persisted map exists. MapSave with verbose True reports
        ' success or failure in a message box.
        If dialogSave.ShowDialog() = DialogResult.OK Then
            If Not persistedMap Is Nothing Then
                MapSave(dialogSave.FileName, True)
            End If
        End If
    End Sub

    Private Sub buttonLoadOther_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonLoadOther.Click
        dialogOpen.Filter = L_TUNING_MAP_FILE
        dialogOpen.DefaultExt = "xml"
        dialogOpen.AddExtension = True
        dialogOpen.Title = L_LOAD_TUNING_MAP
        dialogOpen.CheckFileExists = True
        ' Loading is attempted only when a persisted map already exists. Files load as non-raw
        ' maps, and a failed load names the file in the error box.
        If dialogOpen.ShowDialog() = DialogResult.OK Then
            If Not persistedMap Is Nothing Then
                If Not MapLoad(dialogOpen.FileName, False) Then MessageBox.Show(L_UnableToloadMessage & " " & dialogOpen.FileName, L_UnableToloadTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
End Class
