' Lets the user pick an analog capture device or a digital (DVB-T or ATSC) tuner, build a filter
' graph for it through the clsFilterGraph held in manager, tune and scan channels, and pass the
' channels found to listeners as Channel objects through EventExportTuneTableMap. A capture click
' has to come first: it tears down any previous graph, builds a new one and fills the format,
' crossbar and filter lists. The play, scan and configure handlers then query that graph for
' interfaces. Scans collect results into listChannel, where a double-click or Enter replays an
' entry and the export buttons convert entries with GetChannelItem. The analog scan runs on
' scanThread and is stopped through scanSwitch. The digital scan runs on the UI thread and is
' stopped through the scanDigital state, which its DoEvents calls let a Stop click change.
#Region "Imports"
Imports System.IO
Imports MelleRa.Map
Imports System.Windows.Forms
Imports Microsoft.Win32
#End Region


Partial Public Class frmTuner

#Region "Local Language"
    ''' <summary>
    ''' Localization helper. The field initializers below call it while the form instance is being
    ''' built, before the constructor body and InitializeComponent run, so every message string is
    ''' fixed for the form's lifetime.
    ''' </summary>
    Private res As New RalleLor.clsLocallization
    ''' <summary>
    ''' Text of the OK/Cancel confirmation shown before either scan starts; L_MSGBOX_TITLE is its
    ''' title.
    ''' </summary>
    Dim L_ThisWillTakeSomeTime As String = res.LoadTextFromResource("RTV_MSG_TUNNING_PROCESS_WAIT")
    Dim L_MSGBOX_TITLE As String = res.LoadTextFromResource("RCM_TC_TV_AND_VIDEO")
    Dim MSG_NON_FILTER_CONFIG As String = res.LoadTextFromResource("RTV_MSG_NO_SELECTED_FILTER")
    Dim MSG_NON_EXPORT As String = res.LoadTextFromResource("RTV_MSG_NOTHING_EXPORT")
    Dim MSG_TV_NON_PLAY As String = res.LoadTextFromResource("RTV_MSG_NOT_START_TV")
    Dim MSG_TV_DVBT_ONLY As String = res.LoadTextFromResource("RTV_MSG_NOT_DVBT_SPACE")
    Dim MSG_TV_NON_FOUND As String = res.LoadTextFromResource("RTV_MSG_NOT_TUNABLE_DEVICE")
    Dim MSG_TV_NON_TUNE As String = res.LoadTextFromResource("RTV_MSG_NOT_TUNABLE_DEVICE")
    Dim MSG_FILTER_NON_CONFIGURE As String = res.LoadTextFromResource("RTV_MSG_NO_ADV_PROPERTY")
    Dim MSG_DALTERIX As String = res.LoadTextFromResource("RCM_TC_TV_AND_VIDEO")
    Dim L_ExtendedFilterProperty As String = res.LoadTextFromResource("RTV_MSG_FILTER_PROPERTIES")
    ''' <summary>
    ''' Passed to String.Format in every Catch block with ex.Message as argument 0.
    ''' </summary>
    Dim MSG_EXCEPTION As String = res.LoadTextFromResource("RTV_MSG_RUN_TIME_EXCEPTION")
    ''' <summary>
    ''' L_SCAN, L_STOPPING and L_STOP are the captions the scan buttons cycle through: Scan when
    ''' idle, Stop while scanning, and Stopping after Stop was clicked.
    ''' </summary>
    Dim L_SCAN As String = res.LoadTextFromResource("RTV_BTN_SCAN")
    Dim L_STOPPING As String = res.LoadTextFromResource("RTV_MSG_STOPPING")
    Dim L_STOP As String = res.LoadTextFromResource("RTV_MSG_STOP")
    ''' <summary>
    ''' Used as the OpenFileDialog Filter, so the resource text must follow the description|pattern
    ''' filter syntax or assigning it throws.
    ''' </summary>
    Dim L_TUNING_MAP_FILE As String = res.LoadTextFromResource("RTV_BTN_XML_EXTENSION")
    Dim L_LOAD_CUSTOM_DEVICE_MAP As String = res.LoadTextFromResource("RTV_LBL_CUSTOM_DEVICE_MAP")
#End Region

#Region "constructor"

    ''' <summary>
    ''' Designer construction only; the graph, the device lists and the initial control state are
    ''' set up in frmTuner_Load.
    ''' </summary>
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Custom Code"
    ''' <summary>
    ''' Current filter graph. It is created in frmTuner_Load and torn down and rebuilt by the
    ''' capture buttons. An analog capture that uses a custom device map replaces it outright.
    ''' </summary>
    Private manager As clsFilterGraph
    ''' <summary>
    ''' These device names are recorded only after a successful capture. GetChannelItem copies them
    ''' into exported channels, so an export before any capture carries Nothing for the device.
    ''' </summary>
    Private strDeviceAnalog As String
    Private strDeviceDigitalSource As String
    Private strDeviceDigitalReceiver As String

    ''' <summary>
    ''' Set True by buttonScanAnalog_Click just before it starts scanThread. ThreadScanAnalog checks
    ''' it before each channel and clears it in its Finally, so clearing it from the UI ends the
    ''' scan after the current channel.
    ''' </summary>
    Private scanSwitch As Boolean
    Private scanThread As Threading.Thread

    ''' <summary>
    ''' States of the digital scan: DONE allows a new scan, SCANNING keeps the DVB-T loops running,
    ''' and STOPPING makes them exit at their next check.
    ''' </summary>
    Private Enum ScanState
        STATE_DONE = 0
        STATE_SCANNING
        STATE_STOPPING
    End Enum
    ''' <summary>
    ''' Its default value is STATE_DONE (0), so the first Scan click asks for confirmation.
    ''' </summary>
    Private scanDigital As ScanState

    ''' <summary>
    ''' Path of the XML device map. LoadCustomDeviceMap reads it, buttonCaptureAnalog_Click loads
    ''' from it, and it is appended to exported analog channels. It defaults to a file beside the
    ''' executable and can be changed with buttonCustomDeviceMap_Click.
    ''' </summary>
    Private filepathCustomDeviceMap As String

    ''' <summary>
    ''' Raised with the converted channels on export; the entries are removed from listChannel
    ''' whether or not a handler is attached.
    ''' </summary>
    Public Event EventExportTuneTableMap(ByVal channelArray() As MelleRa.Map.Channel)

    ''' <summary>
    ''' Puts the dialog back to its pre-capture state: clears the channel list and the
    ''' device-derived lists, disables the analog and digital groups and the scan buttons, and
    ''' restores the card type from the registry. It is called on load and at the start of each
    ''' capture, before the old graph is torn down.
    ''' </summary>
    Private Sub FormInitialState()
        Try
            panelProgress.Value = panelProgress.Minimum
            listChannel.Items.Clear()
            ' Binding empty arrays keeps these lists bound but empty until a capture fills them.
            listFormat.DataSource = New String() {}
            listXBarIn.DataSource = New String() {}
            listXBarOut.DataSource = New String() {}
            groupAnalogTV.Enabled = False
            groupDigitalTV.Enabled = False
            buttonScanAnalog.Enabled = False
            buttonScanAnalog.Visible = False
            buttonScanDigital.Enabled = False
            ' Setting index 0 can raise comboTVType_SelectedIndexChanged, which writes the input
            ' type to the current tuner if the graph exposes one.
            comboTVType.SelectedIndex = 0

            ' Retrieve TV Card Type
            Dim regPath As String = "Software\Wellefen\"
            ' Opened read-only. If the key does not exist, OpenSubKey returns Nothing and the card
            ' type combo keeps its current selection.
            Dim regCurrentRead As RegistryKey = Registry.CurrentUser.OpenSubKey(regPath, False)
            Dim cardType As Integer = 0
            If (regCurrentRead IsNot Nothing) Then
                ' A missing value reads as 0. The stored integer is used directly as the combo
                ' index, and assigning it raises cbTVCardType_SelectedIndexChanged, which writes
                ' the value back. A value outside the combo's item range throws and lands in the
                ' Catch below, skipping the remaining lines.
                cardType = CInt(regCurrentRead.GetValue("TvTunerType", 0))
                cbTVCardType.SelectedIndex = cardType
                regCurrentRead.Close()
            End If

            ' The input type combo stays disabled until an analog capture finds a tuner.
            comboTVType.Enabled = False
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Calls GraphRun(False) and then GraphDispose on the current graph when the form closes,
    ''' including the close requested by btnCancel_Click.
    ''' </summary>
    Private Sub frmTuner_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        manager.GraphRun(False)
        manager.GraphDispose()
    End Sub

    ''' <summary>
    ''' Creates the manager, fills the device and tuning-space lists, loads the custom map names and
    ''' then resets the form. FormInitialState must follow the manager creation because the change
    ''' handlers it triggers query manager.
    ''' </summary>
    Private Sub frmTuner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Applies localized text to the form's own controls before anything else is set up.
            res.LoadTextFromResource(Me)

            'initializing page
            scanThread = New Threading.Thread(AddressOf ThreadScanAnalog)
            ' The unstarted scanThread created just above only needs to be non-Nothing and not
            ' alive, so that the first buttonScanAnalog_Click takes the start branch.
            manager = New clsFilterGraph
            ' Each device list is bound to the filter names the manager finds for one category:
            ' video inputs for analog, and BDA source and receiver filters for digital. The
            ' SelectedValue of listTune is compared elsewhere against DVBT, DVBS, DVBC and ATSC to
            ' choose the digital code path.
            listAnalog.DataSource = manager.ListFilterByCategory(manager.GetCategory(clsFilterGraph.FilterCategory.VideoInputDevice))
            listSource.DataSource = manager.ListFilterByCategory(manager.GetCategory(clsFilterGraph.FilterCategory.BDASourceFiltersCategory))
            listReceiver.DataSource = manager.ListFilterByCategory(manager.GetCategory(clsFilterGraph.FilterCategory.BDAReceiverComponentsCategory))
            listTune.DataSource = manager.ListSystemTuningSpaces()

            ' Default map path is the application folder plus a fixed file name; for example, a
            ' startup folder App gives App\Custom Device Map.xml.
            filepathCustomDeviceMap = Application.StartupPath & System.IO.Path.DirectorySeparatorChar & "Custom Device Map.xml"
            LoadCustomDeviceMap()

            FormInitialState()

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Created after the Try, so the tooltip is attached even when initialization failed.
        Dim dialogToolTip As New ToolTip()
        dialogToolTip.SetToolTip(Me.buttonCustomDeviceMap, res.LoadTextFromResource("RCC_MSG_TIP_SELECT_DEVICE_DRIVER"))

    End Sub

#Region "Tab Page Analog"
    ''' <summary>
    ''' Rebinds comboCustomDeviceMap to a Name/Tag table. Its first row is the generic WDM entry,
    ''' and any further rows are the table names found in the XML map file. The Tag of the generic
    ''' row is the fixed string buttonCaptureAnalog_Click compares against, while its Name is
    ''' localized.
    ''' </summary>
    Private Sub LoadCustomDeviceMap()

        Try
            ' erase the content of combobox first
            comboCustomDeviceMap.DataSource = Nothing
            ' Create a datatable which will be used as a new datasource for comboBox
            Dim dataTableResult As New DataTable()
            ' Name is displayed and Tag is the SelectedValue. For map entries both hold the table
            ' name, which GraphLoadFromFileXML later receives.
            dataTableResult.Columns.Add("Name")
            dataTableResult.Columns.Add("Tag")

            Dim newRow As DataRow = dataTableResult.NewRow()
            newRow("Name") = res.LoadTextFromResource("RTV_LBL_GENERIC_WDM_COMPATIBLE_DEVICE")
            newRow("Tag") = "Generic WDM Compatible Device"
            dataTableResult.Rows.Add(newRow)

            ' The table is bound before the map rows are added; rows added to a bound DataTable
            ' still appear in the combo through the binding.
            comboCustomDeviceMap.DataSource = dataTableResult
            comboCustomDeviceMap.DisplayMember = "Name"
            comboCustomDeviceMap.ValueMember = "Tag"
            ' Selects the generic entry, so with no map file, or an unreadable one, the analog
            ' capture builds the graph automatically.
            comboCustomDeviceMap.SelectedItem = comboCustomDeviceMap.Items(0)

            ' Read content of the custom device map
            If System.IO.File.Exists(filepathCustomDeviceMap) Then
                Dim customDeviceMapDataSet As New DataSet
                ' If ReadXml throws on a malformed file, control jumps to the empty Catch and the
                ' combo keeps only the generic entry.
                customDeviceMapDataSet.ReadXml(filepathCustomDeviceMap)
                ' Only a file whose DataSet name is FilterGraph counts as a device map; any other
                ' XML adds nothing. Example: a FilterGraph file with tables CardA and CardB yields
                ' three entries: generic, CardA and CardB.
                If customDeviceMapDataSet.DataSetName = "FilterGraph" Then
                    For Each dataTableMap As DataTable In customDeviceMapDataSet.Tables
                        Dim newRowMap As DataRow = dataTableResult.NewRow()
                        newRowMap("Name") = dataTableMap.TableName
                        newRowMap("Tag") = dataTableMap.TableName
                        dataTableResult.Rows.Add(newRowMap)
                    Next
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows which input the selected crossbar output is routed to by selecting the listXBarIn item
    ''' with the same pin index. Example: if the device reports the output routed to index 2, the
    ''' input item whose index is 2 is selected and the method returns. A negative index, or no
    ''' matching item, clears the input selection.
    ''' </summary>
    Private Sub listXBarOut_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listXBarOut.SelectedIndexChanged
        Try
            If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar) IsNot Nothing AndAlso
                listXBarOut.SelectedItem IsNot Nothing Then
                Dim map As clsFilterGraph.InfoCrossBarPin

                Dim xBar As DirectShowLib.IAMCrossbar = _
                    manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar)
                ' The mapping is queried from the manager on every change, so the selection
                ' follows the crossbar's reported state.
                map = manager.Analog_CrossBarGetMapping(xBar, listXBarOut.SelectedItem)

                If (map.index >= 0) Then

                    For Each itemSelected As clsFilterGraph.InfoCrossBarPin In listXBarIn.Items
                        If map.index = itemSelected.index Then
                            listXBarIn.SelectedItem = itemSelected
                            Exit Sub
                        End If
                    Next

                End If
                listXBarIn.SelectedIndex = -1
                listXBarIn.SelectedItem = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' On mouse-up, routes the selected output pin to the selected input pin. It then reruns the
    ''' output handler, so the input selection shows the routing the device reports afterwards,
    ''' which would reveal a route that did not take.
    ''' </summary>
    Private Sub listXBarIn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listXBarIn.MouseUp
        Try
            If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar) IsNot Nothing AndAlso
                listXBarOut.SelectedItem IsNot Nothing AndAlso
                listXBarIn.SelectedItem IsNot Nothing Then

                Dim xBar As DirectShowLib.IAMCrossbar = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar)
                Dim pinOut As clsFilterGraph.InfoCrossBarPin = listXBarOut.SelectedItem
                Dim pinIn As clsFilterGraph.InfoCrossBarPin = listXBarIn.SelectedItem
                manager.Analog_CrossBarSetMapping(xBar, pinOut, pinIn)

                ' The sender is only a label string; the output handler ignores both of its
                ' arguments.
                Me.listXBarOut_SelectedIndexChanged("listXBarIn_Click", New EventArgs())

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the chosen video standard. The selected name is parsed into an AnalogVideoStandard
    ''' and passed to Analog_ConfigureVideoStandard, and the selection moves to the name of the
    ''' standard that call returns. If that name differs, the assignment raises this handler again.
    ''' A Nothing selection makes Enum.Parse throw, which shows the runtime message.
    ''' </summary>
    Private Sub listFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listFormat.SelectedIndexChanged
        Try
            If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMAnalogVideoDecoder) IsNot Nothing Then
                Dim decoder As DirectShowLib.IAMAnalogVideoDecoder = _
                    manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMAnalogVideoDecoder)
                Dim stdValue As DirectShowLib.AnalogVideoStandard = _
                    manager.Analog_ConfigureVideoStandard(decoder, [Enum].Parse(GetType(DirectShowLib.AnalogVideoStandard), listFormat.SelectedItem))
                listFormat.SelectedItem = [Enum].GetName(GetType(DirectShowLib.AnalogVideoStandard), stdValue)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Replays a listed channel. An analog entry copies country code and channel into the text
    ''' boxes PlayAnalog reads. A DVB-T entry copies bandwidth, frequency and the three service ids
    ''' that PlayDigital reads. String and ATSC entries match neither branch and do nothing. Passing
    ''' False keeps the replayed channel from being appended again.
    ''' </summary>
    Private Sub listChannel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listChannel.DoubleClick
        Try
            Dim objectInfo As Object = listChannel.SelectedItem
            If objectInfo Is Nothing Then
                Exit Sub
            ElseIf TypeOf objectInfo Is clsFilterGraph.InfoAnalog Then
                Dim info As clsFilterGraph.InfoAnalog = objectInfo
                txtCountryCode.Text = info.countryCode
                txtChannel.Text = info.channel
                Me.labelDescription.Text = info.name
                PlayAnalog(False)

            ElseIf TypeOf objectInfo Is clsFilterGraph.InfoDVBT Then
                Dim info As clsFilterGraph.InfoDVBT = objectInfo
                ' The locator is cast to the DVB-T locator interface to reach Bandwidth and
                ' CarrierFrequency.
                txtBandWidth.Text = CType(info.locator, TunerLib.IDVBTLocator).Bandwidth
                txtFrequency.Text = CType(info.locator, TunerLib.IDVBTLocator).CarrierFrequency
                txtONID.Text = info.ONID
                txtSID.Text = info.SID
                txtTSID.Text = info.TSID
                Me.labelDescription.Text = info.name
                PlayDigital(False)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Body of scanThread. It tunes once with only the country code to learn the channel range,
    ''' then tunes each channel from info.min to info.max. It stops early when scanSwitch is cleared
    ''' or a tune returns a negative result. Found channels are buffered and added to listChannel
    ''' only after the loop, so a stopped scan keeps what it found while an exception drops them.
    ''' </summary>
    Private Sub ThreadScanAnalog()
        Dim info As clsFilterGraph.InfoAnalog
        Dim info2 As clsFilterGraph.InfoAnalog
        Try
            ' Scan stays clickable so it can act as Stop. Play, capture, and the format, crossbar
            ' and input-type controls are locked while tuning.
            Me.buttonPlayAnalog.Enabled = False
            Me.buttonCaptureAnalog.Enabled = False
            Me.buttonScanAnalog.Enabled = True
            Me.buttonScanAnalog.Visible = True
            Me.listFormat.Enabled = False
            Me.listXBarIn.Enabled = False
            Me.listXBarOut.Enabled = False
            Me.comboTVType.Enabled = False

            Dim listAnalogTemp As New ArrayList()
            Dim xBar As DirectShowLib.IAMCrossbar
            Dim tuner As DirectShowLib.IAMTVTuner
            If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar) IsNot Nothing AndAlso _
                manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner) IsNot Nothing Then

                xBar = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar)
                tuner = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner)
                ' This call passes no channel; the min and max it returns give the range the loop
                ' walks.
                info = manager.Analog_PutRequest(tuner, xBar, txtCountryCode.Text, _
                    [Enum].Parse(GetType(DirectShowLib.TunerInputType), comboTVType.SelectedItem), manager.Analog_CrossBarGetMapping(xBar))
                manager.GraphRun(True)

                ' The bar is clamped to at least a 0..1 range. Example: min 2 and max 69 give a
                ' 2..69 bar and 68 tune requests, while a reported min of -1 starts the bar at 0.
                panelProgress.Minimum = Math.Max(info.min, 0)
                panelProgress.Maximum = Math.Max(info.max, 1)
                panelProgress.Value = panelProgress.Minimum

                For page As Integer = info.min To info.max
                    ' Checked before each tune, so a Stop click takes effect after the current
                    ' channel.
                    If Not scanSwitch Then
                        Exit For
                    End If
                    ' Uses the country code returned by the first request instead of the text box,
                    ' and the loop counter as the channel.
                    info2 = manager.Analog_PutRequest(tuner, xBar, info.countryCode, page, [Enum].Parse(GetType(DirectShowLib.TunerInputType), comboTVType.SelectedItem), manager.Analog_CrossBarGetMapping(xBar))
                    If info2.result < 0 Then
                        Exit For
                    Else
                        ' The channel the device reports is shown as progress and in the text
                        ' boxes, so the UI follows what was actually tuned.
                        panelProgress.Value = info2.channel
                        txtCountryCode.Text = info2.countryCode
                        txtChannel.Text = info2.channel
                        Me.labelDescription.Text = info2.name
                        listAnalogTemp.Add(info2)
                    End If
                Next
            End If

            ' Moved into the visible list only once the loop is done.
            For Each item As Object In listAnalogTemp
                listChannel.Items.Add(item)
            Next

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally clears the flag and restores the controls and the Scan caption, whether
            ' the loop ended, was stopped or threw.
            Me.scanSwitch = False
            panelProgress.Value = panelProgress.Minimum
            Me.buttonScanAnalog.Text = L_SCAN
            Me.buttonPlayAnalog.Enabled = True
            Me.buttonCaptureAnalog.Enabled = True
            Me.buttonScanAnalog.Enabled = True
            Me.buttonScanAnalog.Visible = True
            Me.listFormat.Enabled = True
            Me.listXBarIn.Enabled = True
            Me.listXBarOut.Enabled = True
            Me.comboTVType.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the analog scan. While scanThread runs, a click only clears scanSwitch and shows
    ''' Stopping; the thread exits at its next check, and its Finally restores the Scan caption.
    ''' Otherwise, after confirmation, a new thread is created and run at lowest priority, because a
    ''' finished Thread object cannot be started again.
    ''' </summary>
    Private Sub buttonScanAnalog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonScanAnalog.Click
        Try
            If Me.scanThread IsNot Nothing Then

                If Me.scanThread.IsAlive Then
                    Me.buttonScanAnalog.Text = L_STOPPING + "..."
                    Me.scanSwitch = False

                Else
                    If DialogResult.OK = MessageBox.Show(L_ThisWillTakeSomeTime, L_MSGBOX_TITLE, _
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Information) Then

                        Me.scanSwitch = True
                        Me.scanThread = New Threading.Thread(AddressOf ThreadScanAnalog)
                        Me.scanThread.Priority = Threading.ThreadPriority.Lowest
                        Me.scanThread.Start()
                        Me.buttonScanAnalog.Text = L_STOP
                    End If

                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Tunes the analog tuner to the country code and channel in the text boxes, using the selected
    ''' input type and the current crossbar routing, then writes back the values the device reports.
    ''' The form is disabled during the call and re-enabled in Finally, also after an error. Without
    ''' both the crossbar and tuner interfaces it only shows the TV-not-started message.
    ''' </summary>
    Private Sub PlayAnalog(ByVal addToList As Boolean)
        Try
            Me.Enabled = False
            If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar) IsNot Nothing AndAlso _
                manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner) IsNot Nothing Then

                Dim xBar As DirectShowLib.IAMCrossbar = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar)
                Dim tuner As DirectShowLib.IAMTVTuner = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner)
                Dim info As clsFilterGraph.InfoAnalog = manager.Analog_PutRequest(tuner, xBar, txtCountryCode.Text, txtChannel.Text, _
                    [Enum].Parse(GetType(DirectShowLib.TunerInputType), comboTVType.SelectedItem), manager.Analog_CrossBarGetMapping(xBar))
                txtCountryCode.Text = info.countryCode
                txtChannel.Text = info.channel
                Me.labelDescription.Text = info.name
                ' With addToList set, the tuned result is also appended to listChannel.
                If addToList Then listChannel.Items.Add(info)

            Else
                MessageBox.Show(MSG_TV_NON_PLAY, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Builds the analog graph for the selected video input device. It resets the form and tears
    ''' down the previous graph, then returns if no device is selected; the Finally still re-enables
    ''' the form after that early exit. With a tuner and crossbar it fills the format and crossbar
    ''' lists, reads the current tuning and enables the analog controls. Without them, the device
    ''' name itself is listed so a capture-only device can still be exported.
    ''' </summary>
    Private Sub buttonCaptureAnalog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonCaptureAnalog.Click
        Dim IfoundAnalogTv As Boolean = True
        Try
            Me.Enabled = False

            FormInitialState()

            manager.GraphRun(False)
            manager.GraphDispose()

            If listAnalog.Items.Count = 0 OrElse listAnalog.SelectedIndex < 0 Then
                Exit Sub
            ElseIf IfoundAnalogTv Then

                ' An empty value or the generic Tag means automatic building from the device. Any
                ' other value names a table in the map file, and the manager returned by
                ' GraphLoadFromFileXML replaces the current one.
                If CStr(comboCustomDeviceMap.SelectedValue) = "" OrElse _
                    CStr(comboCustomDeviceMap.SelectedValue) = "Generic WDM Compatible Device" Then
                    ' Not selecting any custome device map
                    IfoundAnalogTv = IfoundAnalogTv And manager.FilterAdd(listAnalog.SelectedItem, clsFilterGraph.FilterCategory.VideoInputDevice)
                    ' Boolean And evaluates both sides, so each later step still runs after an
                    ' earlier one returned False; the combined flag only decides what happens
                    ' next.
                    IfoundAnalogTv = IfoundAnalogTv And manager.GraphAutoBuild(listAnalog.SelectedItem)
                Else
                    'Load Custom Device map 
                    manager = manager.GraphLoadFromFileXML(filepathCustomDeviceMap, comboCustomDeviceMap.SelectedValue)
                End If

                IfoundAnalogTv = IfoundAnalogTv And manager.GraphSetupOutputWindow(picturePanel)
                IfoundAnalogTv = IfoundAnalogTv And manager.GraphRun(True)

                ' Any False in the chain leads to the cannot-tune message instead of enabling
                ' controls.
                If IfoundAnalogTv Then
                    If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMAnalogVideoDecoder) IsNot Nothing Then
                        Dim decoder As DirectShowLib.IAMAnalogVideoDecoder = _
                            manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMAnalogVideoDecoder)
                        Me.listFormat.DataSource = manager.Analog_ListFormatStandard(decoder)
                    End If

                    If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar) IsNot Nothing AndAlso _
                        manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner) IsNot Nothing Then

                        Dim xBar As DirectShowLib.IAMCrossbar = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar)
                        Me.listXBarIn.DataSource = manager.Analog_ListCrossBar(xBar, clsFilterGraph.InfoCrossBarPin.PinDirection.In)
                        Me.listXBarOut.DataSource = manager.Analog_ListCrossBar(xBar, clsFilterGraph.InfoCrossBarPin.PinDirection.Out)

                        Dim tuner As DirectShowLib.IAMTVTuner = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner)
                        Dim info As clsFilterGraph.InfoAnalog = manager.Analog_GetRequest(tuner, xBar)
                        txtCountryCode.Text = info.countryCode
                        txtChannel.Text = info.channel
                        ' Setting the combo to the tuner's reported input type raises
                        ' comboTVType_SelectedIndexChanged, which writes that same type back to
                        ' the tuner.
                        comboTVType.SelectedItem = info.inputType.ToString

                        Me.groupAnalogTV.Enabled = True
                        Me.buttonPlayAnalog.Enabled = True
                        Me.buttonScanAnalog.Enabled = True
                        Me.buttonScanAnalog.Visible = True
                        Me.comboTVType.Enabled = True

                    Else
                        ' A plain string entry, which GetChannelItem turns into a capture-device
                        ' channel carrying the selected standard and map.
                        listChannel.Items.Add(CStr(listAnalog.SelectedItem))
                    End If

                    ' The filter list and the recorded device name are updated for both the tuner
                    ' case and the capture-only case.
                    Me.LoadFilterList()
                    strDeviceAnalog = listAnalog.SelectedItem

                Else
                    MessageBox.Show(MSG_TV_NON_TUNE, MSG_DALTERIX, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            Else
                MessageBox.Show(MSG_TV_NON_FOUND, MSG_DALTERIX, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If


        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Enabled = True
        End Try
    End Sub
#End Region

#Region "Tab Page bda dvbt;atsc"

    ''' <summary>
    ''' Runs the digital scan for the tuning space selected in listTune. It is called directly from
    ''' buttonScanDigital_Click on the UI thread. The DoEvents calls let clicks be processed, and
    ''' that is how a second click moves scanDigital out of STATE_SCANNING and ends the DVB-T loops.
    ''' DVB-S and DVB-C only show a not-supported message, and ATSC delegates to the atscDTV
    ''' control.
    ''' </summary>
    Private Sub ThreadScanDigital()
        Try
            ' for dvbt tuner
            Dim listDigitalChannelTemp As New ArrayList()

            ' For ATSC Digital tuner
            Dim listATSCTemp As List(Of DalteRixATSC.ATSCChannel)

            If CStr(Me.listTune.SelectedValue) = "DVBS" Or CStr(Me.listTune.SelectedValue) = "DVBC" Then
                System.Windows.Forms.MessageBox.Show("DVBS & DVBC is not supported in current version.", MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf CStr(Me.listTune.SelectedValue) = "DVBT" Then
                Me.buttonPlayDigital.Enabled = False
                Me.buttonCaptureDigital.Enabled = False
                Me.buttonScanDigital.Enabled = True
                Me.groupDigitalTV.Visible = True
                ' All three interfaces are needed: the scanning tuner to seek, the guide data for
                ' channel names, and the tune request info to step through programs on one
                ' carrier.
                If manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner) IsNot Nothing AndAlso _
                    manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IGuideData) IsNot Nothing AndAlso _
                    manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.ITuneRequestInfo) IsNot Nothing Then
                    Dim scanningTuner As DirectShowLib.BDA.IScanningTuner
                    scanningTuner = manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner)
                    Dim guide As DirectShowLib.BDA.IGuideData
                    guide = manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IGuideData)
                    Dim tuneInfo As DirectShowLib.BDA.ITuneRequestInfo
                    tuneInfo = manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.ITuneRequestInfo)
                    Dim info As clsFilterGraph.InfoDVBT
                    ' When this first seek returns 0, the frequency it reports becomes the
                    ' progress maximum; on a non-zero result the maximum keeps its previous value.
                    info = manager.DVBT_ChannelSeek(scanningTuner, True)

                    If 0 = info.result Then
                        panelProgress.Maximum = CType(info.locator, TunerLib.IDVBTLocator).CarrierFrequency()
                    End If

                    ' A DVBT_PutRequest without tuning values follows, and the frequency read back
                    ' after it becomes the progress minimum.
                    manager.DVBT_PutRequest(scanningTuner)
                    panelProgress.Minimum = CType(manager.DVBT_GetRequest(scanningTuner).locator, TunerLib.IDVBTLocator).CarrierFrequency()

                    panelProgress.Value = panelProgress.Minimum
                    ' The graph is stopped before the loop; the inner loop starts it for each
                    ' program and stops it again before the next step.
                    manager.GraphRun(False)

                    ' Outer loop: one iteration per carrier found by DVBT_ChannelSeek; a non-zero
                    ' result ends the scan.
                    While Me.scanDigital = ScanState.STATE_SCANNING

                        info = manager.DVBT_ChannelSeek(scanningTuner)
                        If 0 <> info.result Then Exit While

                        ' Inner loop: one iteration per program on the current carrier. An Exit
                        ' While inside it leaves only this inner loop and returns to the carrier
                        ' seek.
                        While Me.scanDigital = ScanState.STATE_SCANNING
                            manager.GraphRun(True)
                            ' Gives the running graph four seconds before the tune request and
                            ' channel name are read back. The wait blocks the UI thread, and
                            ' DoEvents afterwards lets pending input through.
                            System.Threading.Thread.Sleep(4000)
                            System.Windows.Forms.Application.DoEvents()

                            info = manager.DVBT_GetRequest(scanningTuner)
                            txtBandWidth.Text = CType(info.locator, TunerLib.IDVBTLocator).Bandwidth
                            txtFrequency.Text = CType(info.locator, TunerLib.IDVBTLocator).CarrierFrequency
                            txtONID.Text = info.ONID
                            txtSID.Text = info.SID
                            txtTSID.Text = info.TSID
                            System.Windows.Forms.Application.DoEvents()

                            ' Progress moves only for a frequency strictly between the bar's
                            ' bounds, which keeps the Value assignment in range. Example: with
                            ' bounds 474000 and 858000, a carrier at 482000 moves the bar, while
                            ' one at 474000 leaves it unchanged.
                            If CType(info.locator, TunerLib.IDVBTLocator).CarrierFrequency > panelProgress.Minimum AndAlso
                                CType(info.locator, TunerLib.IDVBTLocator).CarrierFrequency < panelProgress.Maximum Then
                                panelProgress.Value = CType(info.locator, TunerLib.IDVBTLocator).CarrierFrequency
                                System.Windows.Forms.Application.DoEvents()
                            End If

                            ' The channel name comes from the guide data and is stored in the
                            ' entry before it is buffered.
                            info.name = manager.DVBT_GetChannelName(scanningTuner, guide)
                            listDigitalChannelTemp.Add(info)

                            labelDescription.Text = info.name
                            System.Windows.Forms.Application.DoEvents()

                            ' Moves to the next program on the same carrier. A non-zero result
                            ' skips the GraphRun(False) below and returns to the outer seek.
                            info = manager.DVBT_ChannelProgramSeek(scanningTuner, tuneInfo)
                            If info.result <> 0 Then Exit While

                            manager.GraphRun(False)
                        End While
                    End While

                    ' Final stop after the loops end, including after a stop request.
                    manager.GraphRun(False)
                End If


                ' Transfer array object of DVBT tuner into listbox channel
                For Each item As Object In listDigitalChannelTemp
                    ' Buffered entries are added only after scanning, so a stopped scan still
                    ' lists what it found.
                    listChannel.Items.Add(item)
                Next

            ElseIf CStr(Me.listTune.SelectedValue) = "ATSC" Then
                '
                ' For ATSC tuner
                '
                Me.panelProgress.Minimum = 2
                ' ATSC uses a fixed 2..69 bar, which ATSCScanProgressHandler moves from the
                ' control's ScanProgress events while Scan runs. The DVB-T field group is hidden.
                Me.panelProgress.Maximum = 69
                Me.panelProgress.Value = panelProgress.Minimum
                Me.groupDigitalTV.Visible = False
                listATSCTemp = atscDTV.Scan()
                For Each item As DalteRixATSC.ATSCChannel In listATSCTemp
                    Me.listChannel.Items.Add(item)
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally returns the state to STATE_DONE, so the next Scan click asks to start
            ' again. It also restores the captions and buttons.
            Me.panelProgress.Value = Me.panelProgress.Minimum
            Me.labelDescription.Text = ""
            Me.scanDigital = ScanState.STATE_DONE
            Me.buttonScanDigital.Text = L_SCAN
            Me.buttonPlayDigital.Enabled = True
            Me.buttonCaptureDigital.Enabled = True
            Me.buttonScanDigital.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ATSC scan progress: channelCount becomes the bar value and signalName the
    ''' description. A count outside the bar's range throws and shows the runtime message.
    ''' </summary>
    Private Sub ATSCScanProgressHandler(ByVal channelCount As Integer, ByVal signalName As String) Handles atscDTV.ScanProgress
        Try
            Me.panelProgress.Value = channelCount
            Me.labelDescription.Text = signalName
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Three-state toggle for the digital scan. From DONE, after confirmation, the state becomes
    ''' SCANNING and ThreadScanDigital runs to completion before this click returns. A click during
    ''' the scan, processed through its DoEvents, sets STOPPING and raises the ATSC control's stop
    ''' flag. A click in STOPPING only repeats the stop request.
    ''' </summary>
    Private Sub buttonScanDigital_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonScanDigital.Click
        Select Case (Me.scanDigital)
            Case ScanState.STATE_DONE
                If DialogResult.OK = MessageBox.Show(L_ThisWillTakeSomeTime, L_MSGBOX_TITLE, _
                  MessageBoxButtons.OKCancel, MessageBoxIcon.Information) Then
                    Me.scanDigital = ScanState.STATE_SCANNING
                    Me.buttonScanDigital.Text = L_STOP
                    ' Synchronous call; its Finally resets the state to STATE_DONE.
                    Me.ThreadScanDigital()
                End If

            Case ScanState.STATE_SCANNING
                Me.scanDigital = ScanState.STATE_STOPPING
                Me.atscDTV.StopScanningChannels = True
                Me.buttonScanDigital.Text = L_STOPPING

            Case ScanState.STATE_STOPPING
                Me.scanDigital = ScanState.STATE_STOPPING
                Me.atscDTV.StopScanningChannels = True
                Me.buttonScanDigital.Text = L_STOPPING
        End Select
    End Sub

    ''' <summary>
    ''' Tunes DVB-T from the five text boxes in the order bandwidth, frequency, ONID, SID, TSID,
    ''' then reads back what the tuner reports plus the guide name. The graph is stopped before the
    ''' request and started after it, with a four-second wait before reading. Text that CType cannot
    ''' turn into an Integer, such as an empty box, throws and shows the runtime message. The form
    ''' is re-enabled in Finally either way.
    ''' </summary>
    Private Sub PlayDigital(ByVal addToList As Boolean)
        Try
            Me.Enabled = False
            If manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner) IsNot Nothing AndAlso _
                manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IGuideData) IsNot Nothing Then
                Dim scanningTuner As DirectShowLib.BDA.IScanningTuner
                scanningTuner = manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner)
                Dim guide As DirectShowLib.BDA.IGuideData
                guide = manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IGuideData)
                manager.GraphRun(False)

                manager.DVBT_PutRequest(scanningTuner, CType(txtBandWidth.Text, Integer), CType(txtFrequency.Text, Integer), _
                    CType(txtONID.Text, Integer), CType(txtSID.Text, Integer), CType(txtTSID.Text, Integer))
                manager.GraphRun(True)
                System.Threading.Thread.Sleep(4000)
                Dim info As clsFilterGraph.InfoDVBT
                info = manager.DVBT_GetRequest(scanningTuner)
                info.name = manager.DVBT_GetChannelName(scanningTuner, guide)
                txtBandWidth.Text = CType(info.locator, TunerLib.IDVBTLocator).Bandwidth
                txtFrequency.Text = CType(info.locator, TunerLib.IDVBTLocator).CarrierFrequency
                txtONID.Text = info.ONID
                txtSID.Text = info.SID
                txtTSID.Text = info.TSID
                labelDescription.Text = info.name
                If addToList Then listChannel.Items.Add(info)
            Else
                MessageBox.Show(MSG_TV_NON_PLAY, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds ListFilter from the filter names the manager reports as added, one row each with
    ''' image index 0. buttonConfigure_Click looks up a filter by the row's Text, so that text must
    ''' stay the exact filter name.
    ''' </summary>
    Private Sub LoadFilterList()
        Try
            Dim filterName As String
            Dim item As ListViewItem
            Me.ListFilter.BeginUpdate()
            Me.ListFilter.Items.Clear()
            Me.ListFilter.Columns.Clear()
            ' A single column sized to the control width minus 40 pixels.
            Me.ListFilter.Columns.Add(L_ExtendedFilterProperty, Me.ListFilter.Width - 40, HorizontalAlignment.Center)
            For Each filterName In manager.ListFilterAdded()
                item = Me.ListFilter.Items.Add(New ListViewItem(filterName, 0))
                ' The name is added again as a sub-item.
                item.SubItems.Add(filterName)
            Next
            Me.ListFilter.EndUpdate()
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the digital graph for the selected tuning space. For DVB-T it adds a network provider
    ''' created from the DVB-T tuning space, then the selected source and receiver filters. It then
    ''' builds and runs the graph and tunes to the text-box values, enabling scan and play only if
    ''' every step succeeded and a scanning tuner is exposed. For ATSC it hands capture to the
    ''' atscDTV control. Early Exit Sub paths still re-enable the form through Finally.
    ''' </summary>
    Private Sub buttonCaptureDigital_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonCaptureDigital.Click
        Try
            Me.Enabled = False
            If CStr(Me.listTune.SelectedValue) = "DVBS" Or CStr(Me.listTune.SelectedValue) = "DVBC" Then

                MessageBox.Show("DVBS & DVBC is not supported in current version.", MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf CStr(Me.listTune.SelectedValue) = "DVBT" Then
                Dim IfoundDigitalTv As Boolean = True

                ' FormInitialState clears listChannel and disables both groups before the old
                ' graph is torn down.
                FormInitialState()

                manager.GraphRun(False)
                manager.GraphDispose()

                If listSource.Items.Count = 0 OrElse listSource.SelectedIndex < 0 Then
                    Exit Sub
                Else

                    ' Walks the system tuning spaces for the one whose UniqueName is DVB-T and
                    ' stops at the first match. If none matches, no network provider is added and
                    ' the build continues with only the source and receiver.
                    Dim TuningSpaces As New TunerLib.SystemTuningSpaces
                    For Each tr As TunerLib.TuningSpace In TuningSpaces
                        If tr.UniqueName = "DVB-T" Then

                            Dim dt As TunerLib.DVBTuningSpace = tr

                            Dim locator As New TunerLib.DVBTLocator
                            ' A default tune request from that space, given a new, empty DVB-T
                            ' locator.
                            Dim defaultT2TuneRequest As TunerLib.IDVBTuneRequest = dt.CreateTuneRequest
                            defaultT2TuneRequest.Locator = locator

                            Dim t As Type
                            ' The network provider type comes from the tuning space's NetworkType
                            ' CLSID and is instantiated through COM.
                            t = System.Type.GetTypeFromCLSID(New System.Guid(dt.NetworkType))
                            Dim networkProvider As Object = Activator.CreateInstance(t)

                            ' Added under the fixed name Network Provider, before the device
                            ' filters.
                            IfoundDigitalTv = IfoundDigitalTv And manager.FilterAdd("Network Provider", networkProvider)


                            Dim ScanningTunerDefault As DirectShowLib.BDA.IScanningTuner
                            ' If the scanning tuner is already reachable, the default request is
                            ' put to it now; otherwise this step is skipped.
                            If manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner) IsNot Nothing Then
                                ScanningTunerDefault = manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner)
                                manager.DVBT_PutRequest(ScanningTunerDefault, defaultT2TuneRequest)
                            Else
                                ' ScanningTuner is not found
                            End If
                            Exit For
                        End If
                    Next

                    ' Boolean And again runs both additions even if the network provider failed.
                    IfoundDigitalTv = IfoundDigitalTv And manager.FilterAdd(listSource.SelectedItem, clsFilterGraph.FilterCategory.BDASourceFiltersCategory)
                    IfoundDigitalTv = IfoundDigitalTv And manager.FilterAdd(listReceiver.SelectedItem, clsFilterGraph.FilterCategory.BDAReceiverComponentsCategory)

                    If IfoundDigitalTv Then
                        ' GraphAutoBuild is called here without a device name.
                        IfoundDigitalTv = IfoundDigitalTv And manager.GraphAutoBuild()
                        IfoundDigitalTv = IfoundDigitalTv And manager.GraphSetupOutputWindow(Me.picturePanel)
                        IfoundDigitalTv = IfoundDigitalTv And manager.GraphRun(True)
                        ' The filter list is filled even when building or running failed, so the
                        ' filters added so far can be inspected and configured.
                        Me.LoadFilterList()
                        If IfoundDigitalTv AndAlso _
                            manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner) IsNot Nothing Then
                            Me.groupDigitalTV.Enabled = True
                            Dim tuner As DirectShowLib.BDA.IScanningTuner = manager.DVBT_GetInterface(clsFilterGraph.DVBT_Interface.IScanningTuner)
                            ' Tunes to whatever the DVB-T text boxes still hold, since
                            ' FormInitialState leaves them untouched. Text that CType cannot
                            ' convert throws into the Catch after the group has already been
                            ' enabled.
                            manager.DVBT_PutRequest(tuner, CType(txtBandWidth.Text, Integer), CType(txtFrequency.Text, Integer), _
                                CType(txtONID.Text, Integer), CType(txtSID.Text, Integer), CType(txtTSID.Text, Integer))
                            ' Recorded for GetChannelItem, which copies them into exported DVB-T
                            ' channels.
                            strDeviceDigitalSource = listSource.SelectedItem
                            strDeviceDigitalReceiver = listReceiver.SelectedItem
                            Me.buttonPlayDigital.Enabled = True
                            Me.buttonScanDigital.Enabled = True
                        Else
                            MessageBox.Show(MSG_TV_NON_TUNE, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                    Else
                        MessageBox.Show(MSG_TV_NON_FOUND, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                End If

            ElseIf CStr(Me.listTune.SelectedValue) = "ATSC" Then

                '
                'For ATSC Tuner
                '
                If listSource.Items.Count = 0 OrElse listSource.SelectedIndex < 0 Then
                    Exit Sub
                Else
                    ' This local res shadows the localization field within this block and holds
                    ' the capture result.
                    Dim res As Boolean = atscDTV.CaptureATSC()
                    If res = False Then
                        System.Windows.Forms.MessageBox.Show(MSG_TV_NON_FOUND, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' After a failed ATSC capture, the capture button is left enabled for
                        ' another attempt.
                        Me.buttonCaptureDigital.Enabled = True
                        Exit Sub
                    Else
                        ' Scan becomes available only after the ATSC capture succeeds.
                        Me.buttonScanDigital.Enabled = True
                    End If
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Enabled = True
        End Try
    End Sub
#End Region

#Region "Form control buttons"
    ''' <summary>
    ''' Clears the listed channels without exporting them.
    ''' </summary>
    Private Sub buttonClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonClear.Click
        listChannel.Items.Clear()
    End Sub

    ''' <summary>
    ''' Converts one listChannel entry into a Channel for export. It returns Nothing for an unknown
    ''' type or on any exception, and both export handlers skip such entries. Analog and
    ''' capture-only entries carry the selected video standard name, or an empty string when none is
    ''' selected.
    ''' </summary>
    Private Function GetChannelItem(ByVal item As Object) As MelleRa.Map.Channel
        Try
            Dim info As MelleRa.Map.Channel
            Dim val As String = ""
            ' CStr of a missing selection is Nothing, so val stays empty in that case.
            If CStr(listFormat.SelectedItem) IsNot Nothing Then val = listFormat.SelectedItem

            ' For ATSC Tuner, the channel structure is described in DalteRixATSC.ATSCChannel
            If TypeOf item Is DalteRixATSC.ATSCChannel Then
                Dim c As DalteRixATSC.ATSCChannel = CType(item, DalteRixATSC.ATSCChannel)
                ' ATSC entries use fixed device strings, 0 as the fourth argument, the carrier
                ' frequency, and the physical, major and minor channel numbers; the device type is
                ' then marked ATSC.
                info = New MelleRa.Map.Channel(c.channel.short_name, _
                                    "ATSC Tuner", _
                                    "ATSC Tuner", _
                                    0, c.channel.carrier_frequency, c.physicalChannel, c.majorChannel, c.minorChannel)
                info.DeviceType = MelleRa.Map.Channel.InputDeviceTypes.ATSCTV

                Return info
            End If

            If TypeOf item Is clsFilterGraph.InfoAnalog Then
                Dim channelObject As clsFilterGraph.InfoAnalog = item
                ' The last argument joins the selected map value and the map path with a
                ' semicolon, for example CardA;App\Custom Device Map.xml. When no custom map is
                ' chosen, the generic Tag comes first.
                info = New MelleRa.Map.Channel(channelObject.name, _
                                       strDeviceAnalog, _
                                       val, _
                                       channelObject.countryCode, _
                                       channelObject.channel, _
                                       channelObject.inputType.ToString(), _
                                       channelObject.CrossBarToString(channelObject.xBarRoute), _
                                       CStr(comboCustomDeviceMap.SelectedValue) & ";" & filepathCustomDeviceMap)
                Return info

            ElseIf TypeOf item Is clsFilterGraph.InfoDVBT Then
                Dim channelObject As clsFilterGraph.InfoDVBT = item
                ' DVB-T entries carry the source and receiver recorded at capture, the locator's
                ' bandwidth and carrier frequency, and the three service ids.
                info = New MelleRa.Map.Channel(channelObject.name, _
                                       strDeviceDigitalSource, _
                                       strDeviceDigitalReceiver, _
                                       CType(channelObject.locator, TunerLib.IDVBTLocator).Bandwidth, _
                                       CType(channelObject.locator, TunerLib.IDVBTLocator).CarrierFrequency, _
                                       channelObject.ONID, _
                                       channelObject.SID, _
                                       channelObject.TSID)
                Return info

            ElseIf TypeOf item Is String Then
                ' A string entry is the capture-only device listed by buttonCaptureAnalog_Click.
                ' It gets a localized generic name, the analog device, the standard and the map
                ' reference.
                info = New MelleRa.Map.Channel(res.LoadTextFromResource("RTV_LBL_ANALOG_VIDEO_CAPTURE_DEVICE"),
                                    strDeviceAnalog,
                                    val, _
                                    CStr(comboCustomDeviceMap.SelectedValue) & ";" & filepathCustomDeviceMap)
                Return info

            End If
        Catch ex As Exception
            Return Nothing
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Exports the selected entry as a one-element array, then removes it from the list. An entry
    ''' that GetChannelItem cannot convert stays listed, and no event is raised.
    ''' </summary>
    Private Sub buttonExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonExport.Click
        Try
            If listChannel.SelectedItem IsNot Nothing Then
                Dim obj As MelleRa.Map.Channel = GetChannelItem(listChannel.SelectedItem)
                If obj IsNot Nothing Then
                    RaiseEvent EventExportTuneTableMap(New MelleRa.Map.Channel() {obj})

                    listChannel.Items.Remove(listChannel.SelectedItem)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Exports every convertible entry in one event. The list is cleared before the event is
    ''' raised, so entries that could not be converted are dropped as well. An empty list only shows
    ''' the nothing-to-export message.
    ''' </summary>
    Private Sub buttonExportAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonExportAll.Click
        Try
            Dim channelArrayList As New ArrayList
            If listChannel.Items.Count > 0 Then
                For Each objItem As Object In listChannel.Items
                    Dim obj As MelleRa.Map.Channel = GetChannelItem(objItem)
                    If obj IsNot Nothing Then
                        channelArrayList.Add(obj)
                    End If
                Next

                listChannel.Items.Clear()
                ' ArrayList.ToArray with the element type yields a typed Channel array matching
                ' the event signature.
                RaiseEvent EventExportTuneTableMap(channelArrayList.ToArray(GetType(MelleRa.Map.Channel)))

            Else
                MessageBox.Show(MSG_NON_EXPORT, MSG_DALTERIX, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the property pages of the filter selected in ListFilter, found by its row text, with
    ''' this form as owner. A False from FilterDisplayProperty means the filter offered no pages.
    ''' With no row selected, it asks for a selection.
    ''' </summary>
    Private Sub buttonConfigure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonConfigure.Click
        Try
            If Me.ListFilter.SelectedItems.Count > 0 Then
                Dim filter As TunerLib.IBaseFilter = manager.GetFilter(Me.ListFilter.SelectedItems(0).Text)
                If filter IsNot Nothing AndAlso manager.FilterDisplayProperty(Me, filter) = False Then
                    System.Windows.Forms.MessageBox.Show(MSG_FILTER_NON_CONFIGURE, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                System.Windows.Forms.MessageBox.Show(MSG_NON_FILTER_CONFIG, MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the ATSC control, aborts the analog scan thread if it is still running, and closes
    ''' the form, which runs frmTuner_Closed on the graph.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        If Not IsNothing(atscDTV) Then
            atscDTV.Dispose()
        End If
        If Not IsNothing(scanThread) Then
            If scanThread.IsAlive() Then
                scanThread.Abort()
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the system Information icon 4 pixels in from the panel's top-left corner.
    ''' </summary>
    Private Sub pnlTip_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.DrawIcon(System.Drawing.SystemIcons.Information, 4, 4)
    End Sub

    ''' <summary>
    ''' Delete removes the selected entry without exporting it; Enter replays it through the
    ''' double-click handler.
    ''' </summary>
    Private Sub listChannel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles listChannel.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                If listChannel.SelectedItem IsNot Nothing Then
                    listChannel.Items.Remove(listChannel.SelectedItem)
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                Me.listChannel_DoubleClick(sender, New EventArgs())
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(MSG_EXCEPTION, ex.Message), MSG_DALTERIX, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Writes the selected input type to the analog tuner, with 0 as the first argument of
    ''' put_InputType. Exceptions are swallowed, so a firing during FormInitialState, or a selection
    ''' Enum.Parse rejects, shows nothing.
    ''' </summary>
    Private Sub comboTVType_SelectedIndexChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles comboTVType.SelectedIndexChanged

        Try
            If manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner) IsNot Nothing Then
                Dim tuner As DirectShowLib.IAMTVTuner = _
                    manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner)
                tuner.put_InputType(0, [Enum].Parse(GetType(DirectShowLib.TunerInputType), comboTVType.SelectedItem))
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick another device map file. Only OK on an existing file changes
    ''' filepathCustomDeviceMap and reloads the combo, and any error is ignored. The chosen path is
    ''' also what later captures load and what exported analog channels reference.
    ''' </summary>
    Private Sub buttonCustomDeviceMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCustomDeviceMap.Click
        Try
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = L_TUNING_MAP_FILE
            openFileDialog.DefaultExt = "xml"
            openFileDialog.AddExtension = True
            openFileDialog.Title = L_LOAD_CUSTOM_DEVICE_MAP
            openFileDialog.CheckFileExists = True
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                filepathCustomDeviceMap = openFileDialog.FileName
                LoadCustomDeviceMap()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stores the card type under the current-user registry key. Index 1 stores 1; index 0 or any
    ''' other index, such as -1 for no selection, stores 0. OpenSubKey does not create the key, so
    ''' nothing is written when it is missing. This also fires when FormInitialState restores the
    ''' stored index.
    ''' </summary>
    Private Sub cbTVCardType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTVCardType.SelectedIndexChanged
        Dim newCardType As Integer = 0

        Select Case cbTVCardType.SelectedIndex
            Case 0
                newCardType = 0
            Case 1
                newCardType = 1
        End Select
        Dim regPath As String = "Software\Wellefen\"
        Dim regCurrentWrite As RegistryKey = Registry.CurrentUser.OpenSubKey(regPath, True)
        If Not IsNothing(regCurrentWrite) Then
            regCurrentWrite.SetValue("TvTunerType", newCardType)
            regCurrentWrite.Close()
        End If


    End Sub

    ''' <summary>
    ''' Changing the tuning space enables Capture, disables Scan until a new capture succeeds, and
    ''' tears the current graph down; the IsNothing check covers a change before manager exists.
    ''' ATSC shows the ATSC control in place of the video panel, and every other space shows the
    ''' panel.
    ''' </summary>
    Private Sub listTune_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listTune.SelectedIndexChanged
        Me.buttonCaptureDigital.Enabled = True
        Me.buttonScanDigital.Enabled = False
        If Not IsNothing(manager) Then
            manager.GraphRun(False)
            manager.GraphDispose()
        End If

        If CStr(Me.listTune.SelectedValue) = "ATSC" Then
            Me.picturePanel.Visible = False
            atscDTV.Visible = True
        Else
            Me.picturePanel.Visible = True
            atscDTV.Visible = False
        End If
    End Sub
#End Region

End Class
