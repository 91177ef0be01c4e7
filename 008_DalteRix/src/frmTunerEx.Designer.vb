Partial Class frmTuner
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents labelDescription As System.Windows.Forms.Label
    Friend WithEvents tabSelector As System.Windows.Forms.TabControl
    Friend WithEvents tabAnalog As System.Windows.Forms.TabPage
    Friend WithEvents listFormat As System.Windows.Forms.ListBox
    Friend WithEvents groupAnalogTV As System.Windows.Forms.GroupBox
    Friend WithEvents buttonPlayAnalog As System.Windows.Forms.Button
    Friend WithEvents buttonScanAnalog As System.Windows.Forms.Button
    Friend WithEvents labelChannel As System.Windows.Forms.Label
    Friend WithEvents labelCountryCode As System.Windows.Forms.Label
    Friend WithEvents txtChannel As System.Windows.Forms.TextBox
    Friend WithEvents buttonCaptureAnalog As System.Windows.Forms.Button
    Friend WithEvents tabDigital As System.Windows.Forms.TabPage
    Friend WithEvents listReceiver As System.Windows.Forms.ListBox
    Friend WithEvents groupDigitalTV As System.Windows.Forms.GroupBox
    Friend WithEvents buttonPlayDigital As System.Windows.Forms.Button
    Friend WithEvents buttonScanDigital As System.Windows.Forms.Button
    Friend WithEvents labelTSID As System.Windows.Forms.Label
    Friend WithEvents labelSID As System.Windows.Forms.Label
    Friend WithEvents labelONID As System.Windows.Forms.Label
    Friend WithEvents txtTSID As System.Windows.Forms.TextBox
    Friend WithEvents txtSID As System.Windows.Forms.TextBox
    Friend WithEvents txtONID As System.Windows.Forms.TextBox
    Friend WithEvents labelFrequency As System.Windows.Forms.Label
    Friend WithEvents labelBandWidth As System.Windows.Forms.Label
    Friend WithEvents txtFrequency As System.Windows.Forms.TextBox
    Friend WithEvents txtBandWidth As System.Windows.Forms.TextBox
    Friend WithEvents buttonCaptureDigital As System.Windows.Forms.Button
    Friend WithEvents tabConfig As System.Windows.Forms.TabPage
    Friend WithEvents buttonConfigure As System.Windows.Forms.Button
    Friend WithEvents listChannel As System.Windows.Forms.ListBox
    Friend WithEvents picturePanel As System.Windows.Forms.PictureBox
    Friend WithEvents panelProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents buttonClear As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ListFilter As System.Windows.Forms.ListView
    Friend WithEvents ilListview As System.Windows.Forms.ImageList
    Friend WithEvents lblAvailableChannels As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents listXBarIn As System.Windows.Forms.ListBox
    Friend WithEvents listXBarOut As System.Windows.Forms.ListBox
    Friend WithEvents comboTVType As System.Windows.Forms.ComboBox
    Friend WithEvents buttonExportAll As System.Windows.Forms.Button
    Friend WithEvents buttonExport As System.Windows.Forms.Button
    Friend WithEvents listAnalog As System.Windows.Forms.ListBox
    Friend WithEvents listSource As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents comboCustomDeviceMap As System.Windows.Forms.ComboBox
    Friend WithEvents buttonCustomDeviceMap As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTuner))
		Me.buttonExportAll = New System.Windows.Forms.Button
		Me.labelDescription = New System.Windows.Forms.Label
		Me.tabSelector = New System.Windows.Forms.TabControl
		Me.tabAnalog = New System.Windows.Forms.TabPage
		Me.Label3 = New System.Windows.Forms.Label
		Me.buttonCustomDeviceMap = New System.Windows.Forms.Button
		Me.comboCustomDeviceMap = New System.Windows.Forms.ComboBox
		Me.listAnalog = New System.Windows.Forms.ListBox
		Me.comboTVType = New System.Windows.Forms.ComboBox
		Me.listXBarIn = New System.Windows.Forms.ListBox
		Me.listXBarOut = New System.Windows.Forms.ListBox
		Me.listFormat = New System.Windows.Forms.ListBox
		Me.groupAnalogTV = New System.Windows.Forms.GroupBox
		Me.cbTVCardType = New System.Windows.Forms.ComboBox
		Me.buttonPlayAnalog = New System.Windows.Forms.Button
		Me.labelChannel = New System.Windows.Forms.Label
		Me.labelCountryCode = New System.Windows.Forms.Label
		Me.txtChannel = New System.Windows.Forms.TextBox
		Me.buttonCaptureAnalog = New System.Windows.Forms.Button
		Me.buttonScanAnalog = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.tabDigital = New System.Windows.Forms.TabPage
		Me.listTune = New System.Windows.Forms.ComboBox
		Me.listSource = New System.Windows.Forms.ListBox
		Me.listReceiver = New System.Windows.Forms.ListBox
		Me.groupDigitalTV = New System.Windows.Forms.GroupBox
		Me.buttonPlayDigital = New System.Windows.Forms.Button
		Me.labelTSID = New System.Windows.Forms.Label
		Me.labelSID = New System.Windows.Forms.Label
		Me.labelONID = New System.Windows.Forms.Label
		Me.txtTSID = New System.Windows.Forms.TextBox
		Me.txtSID = New System.Windows.Forms.TextBox
		Me.txtONID = New System.Windows.Forms.TextBox
		Me.labelFrequency = New System.Windows.Forms.Label
		Me.labelBandWidth = New System.Windows.Forms.Label
		Me.txtFrequency = New System.Windows.Forms.TextBox
		Me.txtBandWidth = New System.Windows.Forms.TextBox
		Me.buttonCaptureDigital = New System.Windows.Forms.Button
		Me.buttonScanDigital = New System.Windows.Forms.Button
		Me.tabConfig = New System.Windows.Forms.TabPage
		Me.ListFilter = New System.Windows.Forms.ListView
		Me.ilListview = New System.Windows.Forms.ImageList(Me.components)
		Me.buttonConfigure = New System.Windows.Forms.Button
		Me.listChannel = New System.Windows.Forms.ListBox
		Me.picturePanel = New System.Windows.Forms.PictureBox
		Me.panelProgress = New System.Windows.Forms.ProgressBar
		Me.buttonClear = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.lblAvailableChannels = New System.Windows.Forms.Label
		Me.buttonExport = New System.Windows.Forms.Button
		Me.txtCountryCode = New System.Windows.Forms.Label
		Me.atscDTV = New DalteRixATSC.AtscTv
		Me.tabSelector.SuspendLayout()
		Me.tabAnalog.SuspendLayout()
		Me.groupAnalogTV.SuspendLayout()
		Me.tabDigital.SuspendLayout()
		Me.groupDigitalTV.SuspendLayout()
		Me.tabConfig.SuspendLayout()
		CType(Me.picturePanel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'buttonExportAll
		'
		Me.buttonExportAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonExportAll.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonExportAll.Location = New System.Drawing.Point(668, 352)
		Me.buttonExportAll.Name = "buttonExportAll"
		Me.buttonExportAll.Size = New System.Drawing.Size(92, 23)
		Me.buttonExportAll.TabIndex = 58
		Me.buttonExportAll.Text = "RTV_BTN_EXPORT_CHANNEL_ALL"
		'
		'labelDescription
		'
		Me.labelDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.labelDescription.BackColor = System.Drawing.SystemColors.ControlDark
		Me.labelDescription.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.labelDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.labelDescription.ForeColor = System.Drawing.SystemColors.ControlLightLight
		Me.labelDescription.Location = New System.Drawing.Point(8, 384)
		Me.labelDescription.Name = "labelDescription"
		Me.labelDescription.Size = New System.Drawing.Size(752, 16)
		Me.labelDescription.TabIndex = 56
		Me.labelDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'tabSelector
		'
		Me.tabSelector.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.tabSelector.Controls.Add(Me.tabAnalog)
		Me.tabSelector.Controls.Add(Me.tabDigital)
		Me.tabSelector.Controls.Add(Me.tabConfig)
		Me.tabSelector.Location = New System.Drawing.Point(8, 16)
		Me.tabSelector.Name = "tabSelector"
		Me.tabSelector.SelectedIndex = 0
		Me.tabSelector.Size = New System.Drawing.Size(448, 360)
		Me.tabSelector.TabIndex = 55
		'
		'tabAnalog
		'
		Me.tabAnalog.Controls.Add(Me.Label3)
		Me.tabAnalog.Controls.Add(Me.buttonCustomDeviceMap)
		Me.tabAnalog.Controls.Add(Me.comboCustomDeviceMap)
		Me.tabAnalog.Controls.Add(Me.listAnalog)
		Me.tabAnalog.Controls.Add(Me.comboTVType)
		Me.tabAnalog.Controls.Add(Me.listXBarIn)
		Me.tabAnalog.Controls.Add(Me.listXBarOut)
		Me.tabAnalog.Controls.Add(Me.listFormat)
		Me.tabAnalog.Controls.Add(Me.groupAnalogTV)
		Me.tabAnalog.Controls.Add(Me.buttonCaptureAnalog)
		Me.tabAnalog.Controls.Add(Me.buttonScanAnalog)
		Me.tabAnalog.Controls.Add(Me.Label2)
		Me.tabAnalog.Controls.Add(Me.Label1)
		Me.tabAnalog.Location = New System.Drawing.Point(4, 22)
		Me.tabAnalog.Name = "tabAnalog"
		Me.tabAnalog.Size = New System.Drawing.Size(440, 334)
		Me.tabAnalog.TabIndex = 0
		Me.tabAnalog.Text = "RTV_LBL_ANALOG_TV_TAB"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 8)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(392, 16)
		Me.Label3.TabIndex = 70
		Me.Label3.Text = "RTV_LBL_CUSTOM_DEVICE_MAP"
		'
		'buttonCustomDeviceMap
		'
		Me.buttonCustomDeviceMap.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonCustomDeviceMap.Location = New System.Drawing.Point(408, 32)
		Me.buttonCustomDeviceMap.Name = "buttonCustomDeviceMap"
		Me.buttonCustomDeviceMap.Size = New System.Drawing.Size(24, 23)
		Me.buttonCustomDeviceMap.TabIndex = 69
		Me.buttonCustomDeviceMap.Text = "..."
		'
		'comboCustomDeviceMap
		'
		Me.comboCustomDeviceMap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.comboCustomDeviceMap.Location = New System.Drawing.Point(8, 32)
		Me.comboCustomDeviceMap.Name = "comboCustomDeviceMap"
		Me.comboCustomDeviceMap.Size = New System.Drawing.Size(392, 21)
		Me.comboCustomDeviceMap.TabIndex = 68
		'
		'listAnalog
		'
		Me.listAnalog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.listAnalog.Location = New System.Drawing.Point(8, 96)
		Me.listAnalog.Name = "listAnalog"
		Me.listAnalog.Size = New System.Drawing.Size(216, 121)
		Me.listAnalog.TabIndex = 67
		'
		'comboTVType
		'
		Me.comboTVType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.comboTVType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.comboTVType.Items.AddRange(New Object() {"Antenna", "Cable"})
		Me.comboTVType.Location = New System.Drawing.Point(232, 224)
		Me.comboTVType.Name = "comboTVType"
		Me.comboTVType.Size = New System.Drawing.Size(192, 21)
		Me.comboTVType.TabIndex = 66
		'
		'listXBarIn
		'
		Me.listXBarIn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.listXBarIn.Location = New System.Drawing.Point(328, 136)
		Me.listXBarIn.Name = "listXBarIn"
		Me.listXBarIn.Size = New System.Drawing.Size(96, 82)
		Me.listXBarIn.TabIndex = 65
		'
		'listXBarOut
		'
		Me.listXBarOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.listXBarOut.Location = New System.Drawing.Point(232, 136)
		Me.listXBarOut.Name = "listXBarOut"
		Me.listXBarOut.Size = New System.Drawing.Size(88, 82)
		Me.listXBarOut.TabIndex = 64
		'
		'listFormat
		'
		Me.listFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.listFormat.IntegralHeight = False
		Me.listFormat.Location = New System.Drawing.Point(232, 96)
		Me.listFormat.Name = "listFormat"
		Me.listFormat.Size = New System.Drawing.Size(192, 32)
		Me.listFormat.TabIndex = 8
		'
		'groupAnalogTV
		'
		Me.groupAnalogTV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.groupAnalogTV.Controls.Add(Me.txtCountryCode)
		Me.groupAnalogTV.Controls.Add(Me.cbTVCardType)
		Me.groupAnalogTV.Controls.Add(Me.buttonPlayAnalog)
		Me.groupAnalogTV.Controls.Add(Me.labelChannel)
		Me.groupAnalogTV.Controls.Add(Me.labelCountryCode)
		Me.groupAnalogTV.Controls.Add(Me.txtChannel)
		Me.groupAnalogTV.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.groupAnalogTV.Location = New System.Drawing.Point(8, 256)
		Me.groupAnalogTV.Name = "groupAnalogTV"
		Me.groupAnalogTV.Size = New System.Drawing.Size(424, 72)
		Me.groupAnalogTV.TabIndex = 36
		Me.groupAnalogTV.TabStop = False
		'
		'cbTVCardType
		'
		Me.cbTVCardType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbTVCardType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbTVCardType.Items.AddRange(New Object() {"PCI", "USB/Mini PCI"})
		Me.cbTVCardType.Location = New System.Drawing.Point(224, 10)
		Me.cbTVCardType.Name = "cbTVCardType"
		Me.cbTVCardType.Size = New System.Drawing.Size(192, 21)
		Me.cbTVCardType.TabIndex = 71
		'
		'buttonPlayAnalog
		'
		Me.buttonPlayAnalog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonPlayAnalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonPlayAnalog.Location = New System.Drawing.Point(224, 43)
		Me.buttonPlayAnalog.Name = "buttonPlayAnalog"
		Me.buttonPlayAnalog.Size = New System.Drawing.Size(136, 23)
		Me.buttonPlayAnalog.TabIndex = 37
		Me.buttonPlayAnalog.Text = "RTV_BTN_PLAY"
		Me.buttonPlayAnalog.Visible = False
		'
		'labelChannel
		'
		Me.labelChannel.AutoSize = True
		Me.labelChannel.Location = New System.Drawing.Point(16, 47)
		Me.labelChannel.Name = "labelChannel"
		Me.labelChannel.Size = New System.Drawing.Size(100, 13)
		Me.labelChannel.TabIndex = 17
		Me.labelChannel.Text = "RTV_LBL_CHANNEL"
		'
		'labelCountryCode
		'
		Me.labelCountryCode.AutoSize = True
		Me.labelCountryCode.Location = New System.Drawing.Point(16, 18)
		Me.labelCountryCode.Name = "labelCountryCode"
		Me.labelCountryCode.Size = New System.Drawing.Size(124, 13)
		Me.labelCountryCode.TabIndex = 16
		Me.labelCountryCode.Text = "R_LBL_COUNTRY_CODE"
		'
		'txtChannel
		'
		Me.txtChannel.Location = New System.Drawing.Point(147, 39)
		Me.txtChannel.Name = "txtChannel"
		Me.txtChannel.Size = New System.Drawing.Size(40, 21)
		Me.txtChannel.TabIndex = 15
		Me.txtChannel.Text = "10"
		'
		'buttonCaptureAnalog
		'
		Me.buttonCaptureAnalog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.buttonCaptureAnalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonCaptureAnalog.Location = New System.Drawing.Point(8, 224)
		Me.buttonCaptureAnalog.Name = "buttonCaptureAnalog"
		Me.buttonCaptureAnalog.Size = New System.Drawing.Size(104, 23)
		Me.buttonCaptureAnalog.TabIndex = 2
		Me.buttonCaptureAnalog.Text = "RTV_BTN_CAPTURE"
		'
		'buttonScanAnalog
		'
		Me.buttonScanAnalog.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.buttonScanAnalog.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonScanAnalog.Location = New System.Drawing.Point(120, 224)
		Me.buttonScanAnalog.Name = "buttonScanAnalog"
		Me.buttonScanAnalog.Size = New System.Drawing.Size(104, 23)
		Me.buttonScanAnalog.TabIndex = 36
		Me.buttonScanAnalog.Text = "RTV_BTN_SCAN"
		Me.buttonScanAnalog.Visible = False
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(232, 72)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(117, 13)
		Me.Label2.TabIndex = 63
		Me.Label2.Text = "RTV_LBL_TV_OPTIONS"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 56)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(216, 32)
		Me.Label1.TabIndex = 62
		Me.Label1.Text = "RTV_LBL_AVAILABLE_HARDWARE_SOURCES"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
		'
		'tabDigital
		'
		Me.tabDigital.Controls.Add(Me.listTune)
		Me.tabDigital.Controls.Add(Me.listSource)
		Me.tabDigital.Controls.Add(Me.listReceiver)
		Me.tabDigital.Controls.Add(Me.groupDigitalTV)
		Me.tabDigital.Controls.Add(Me.buttonCaptureDigital)
		Me.tabDigital.Controls.Add(Me.buttonScanDigital)
		Me.tabDigital.Location = New System.Drawing.Point(4, 22)
		Me.tabDigital.Name = "tabDigital"
		Me.tabDigital.Size = New System.Drawing.Size(440, 334)
		Me.tabDigital.TabIndex = 1
		Me.tabDigital.Text = "RTV_LBL_DIGITAL_TV_TAB"
		Me.tabDigital.Visible = False
		'
		'listTune
		'
		Me.listTune.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.listTune.FormattingEnabled = True
		Me.listTune.Location = New System.Drawing.Point(8, 93)
		Me.listTune.Name = "listTune"
		Me.listTune.Size = New System.Drawing.Size(114, 21)
		Me.listTune.TabIndex = 45
		'
		'listSource
		'
		Me.listSource.Location = New System.Drawing.Point(8, 8)
		Me.listSource.Name = "listSource"
		Me.listSource.Size = New System.Drawing.Size(208, 69)
		Me.listSource.TabIndex = 44
		'
		'listReceiver
		'
		Me.listReceiver.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.listReceiver.IntegralHeight = False
		Me.listReceiver.Location = New System.Drawing.Point(216, 8)
		Me.listReceiver.Name = "listReceiver"
		Me.listReceiver.Size = New System.Drawing.Size(220, 69)
		Me.listReceiver.TabIndex = 42
		'
		'groupDigitalTV
		'
		Me.groupDigitalTV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.groupDigitalTV.Controls.Add(Me.buttonPlayDigital)
		Me.groupDigitalTV.Controls.Add(Me.labelTSID)
		Me.groupDigitalTV.Controls.Add(Me.labelSID)
		Me.groupDigitalTV.Controls.Add(Me.labelONID)
		Me.groupDigitalTV.Controls.Add(Me.txtTSID)
		Me.groupDigitalTV.Controls.Add(Me.txtSID)
		Me.groupDigitalTV.Controls.Add(Me.txtONID)
		Me.groupDigitalTV.Controls.Add(Me.labelFrequency)
		Me.groupDigitalTV.Controls.Add(Me.labelBandWidth)
		Me.groupDigitalTV.Controls.Add(Me.txtFrequency)
		Me.groupDigitalTV.Controls.Add(Me.txtBandWidth)
		Me.groupDigitalTV.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.groupDigitalTV.Location = New System.Drawing.Point(8, 138)
		Me.groupDigitalTV.Name = "groupDigitalTV"
		Me.groupDigitalTV.Size = New System.Drawing.Size(428, 182)
		Me.groupDigitalTV.TabIndex = 41
		Me.groupDigitalTV.TabStop = False
		'
		'buttonPlayDigital
		'
		Me.buttonPlayDigital.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonPlayDigital.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonPlayDigital.Location = New System.Drawing.Point(11, 153)
		Me.buttonPlayDigital.Name = "buttonPlayDigital"
		Me.buttonPlayDigital.Size = New System.Drawing.Size(75, 23)
		Me.buttonPlayDigital.TabIndex = 39
		Me.buttonPlayDigital.Text = "RTV_BTN_PLAY"
		Me.buttonPlayDigital.Visible = False
		'
		'labelTSID
		'
		Me.labelTSID.Location = New System.Drawing.Point(8, 112)
		Me.labelTSID.Name = "labelTSID"
		Me.labelTSID.Size = New System.Drawing.Size(80, 16)
		Me.labelTSID.TabIndex = 32
		Me.labelTSID.Text = "TSID"
		'
		'labelSID
		'
		Me.labelSID.Location = New System.Drawing.Point(8, 88)
		Me.labelSID.Name = "labelSID"
		Me.labelSID.Size = New System.Drawing.Size(80, 16)
		Me.labelSID.TabIndex = 31
		Me.labelSID.Text = "SID"
		'
		'labelONID
		'
		Me.labelONID.Location = New System.Drawing.Point(8, 64)
		Me.labelONID.Name = "labelONID"
		Me.labelONID.Size = New System.Drawing.Size(80, 16)
		Me.labelONID.TabIndex = 30
		Me.labelONID.Text = "ONID"
		'
		'txtTSID
		'
		Me.txtTSID.Location = New System.Drawing.Point(96, 112)
		Me.txtTSID.Name = "txtTSID"
		Me.txtTSID.Size = New System.Drawing.Size(136, 21)
		Me.txtTSID.TabIndex = 29
		Me.txtTSID.Text = "-1"
		'
		'txtSID
		'
		Me.txtSID.Location = New System.Drawing.Point(96, 88)
		Me.txtSID.Name = "txtSID"
		Me.txtSID.Size = New System.Drawing.Size(136, 21)
		Me.txtSID.TabIndex = 28
		Me.txtSID.Text = "-1"
		'
		'txtONID
		'
		Me.txtONID.Location = New System.Drawing.Point(96, 64)
		Me.txtONID.Name = "txtONID"
		Me.txtONID.Size = New System.Drawing.Size(136, 21)
		Me.txtONID.TabIndex = 27
		Me.txtONID.Text = "-1"
		'
		'labelFrequency
		'
		Me.labelFrequency.Location = New System.Drawing.Point(8, 40)
		Me.labelFrequency.Name = "labelFrequency"
		Me.labelFrequency.Size = New System.Drawing.Size(80, 16)
		Me.labelFrequency.TabIndex = 26
		Me.labelFrequency.Text = "RTV_LBL_FREQUENCY"
		'
		'labelBandWidth
		'
		Me.labelBandWidth.Location = New System.Drawing.Point(8, 16)
		Me.labelBandWidth.Name = "labelBandWidth"
		Me.labelBandWidth.Size = New System.Drawing.Size(80, 16)
		Me.labelBandWidth.TabIndex = 25
		Me.labelBandWidth.Text = "RTV_LBL_BANDWIDTH"
		'
		'txtFrequency
		'
		Me.txtFrequency.Location = New System.Drawing.Point(96, 40)
		Me.txtFrequency.Name = "txtFrequency"
		Me.txtFrequency.Size = New System.Drawing.Size(136, 21)
		Me.txtFrequency.TabIndex = 24
		Me.txtFrequency.Text = "226500"
		'
		'txtBandWidth
		'
		Me.txtBandWidth.Location = New System.Drawing.Point(96, 16)
		Me.txtBandWidth.Name = "txtBandWidth"
		Me.txtBandWidth.Size = New System.Drawing.Size(136, 21)
		Me.txtBandWidth.TabIndex = 23
		Me.txtBandWidth.Text = "7"
		'
		'buttonCaptureDigital
		'
		Me.buttonCaptureDigital.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.buttonCaptureDigital.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonCaptureDigital.Location = New System.Drawing.Point(157, 93)
		Me.buttonCaptureDigital.Name = "buttonCaptureDigital"
		Me.buttonCaptureDigital.Size = New System.Drawing.Size(112, 24)
		Me.buttonCaptureDigital.TabIndex = 38
		Me.buttonCaptureDigital.Text = "RTV_BTN_CAPTURE"
		'
		'buttonScanDigital
		'
		Me.buttonScanDigital.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.buttonScanDigital.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonScanDigital.Location = New System.Drawing.Point(324, 93)
		Me.buttonScanDigital.Name = "buttonScanDigital"
		Me.buttonScanDigital.Size = New System.Drawing.Size(112, 24)
		Me.buttonScanDigital.TabIndex = 38
		Me.buttonScanDigital.Text = "RTV_BTN_SCAN"
		'
		'tabConfig
		'
		Me.tabConfig.Controls.Add(Me.ListFilter)
		Me.tabConfig.Controls.Add(Me.buttonConfigure)
		Me.tabConfig.Location = New System.Drawing.Point(4, 22)
		Me.tabConfig.Name = "tabConfig"
		Me.tabConfig.Size = New System.Drawing.Size(440, 334)
		Me.tabConfig.TabIndex = 2
		Me.tabConfig.Text = "RTV_LBL_ADV_CONFIGURATION_TAB"
		Me.tabConfig.Visible = False
		'
		'ListFilter
		'
		Me.ListFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ListFilter.FullRowSelect = True
		Me.ListFilter.Location = New System.Drawing.Point(0, 0)
		Me.ListFilter.MultiSelect = False
		Me.ListFilter.Name = "ListFilter"
		Me.ListFilter.Size = New System.Drawing.Size(440, 296)
		Me.ListFilter.SmallImageList = Me.ilListview
		Me.ListFilter.TabIndex = 44
		Me.ListFilter.UseCompatibleStateImageBehavior = False
		Me.ListFilter.View = System.Windows.Forms.View.Details
		'
		'ilListview
		'
		Me.ilListview.ImageStream = CType(resources.GetObject("ilListview.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ilListview.TransparentColor = System.Drawing.Color.Transparent
		Me.ilListview.Images.SetKeyName(0, "")
		Me.ilListview.Images.SetKeyName(1, "")
		'
		'buttonConfigure
		'
		Me.buttonConfigure.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonConfigure.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonConfigure.Location = New System.Drawing.Point(352, 304)
		Me.buttonConfigure.Name = "buttonConfigure"
		Me.buttonConfigure.Size = New System.Drawing.Size(80, 23)
		Me.buttonConfigure.TabIndex = 43
		Me.buttonConfigure.Text = "RTV_LBL_&PROPERTIES"
		'
		'listChannel
		'
		Me.listChannel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.listChannel.IntegralHeight = False
		Me.listChannel.Location = New System.Drawing.Point(464, 176)
		Me.listChannel.Name = "listChannel"
		Me.listChannel.Size = New System.Drawing.Size(296, 168)
		Me.listChannel.TabIndex = 54
		'
		'picturePanel
		'
		Me.picturePanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.picturePanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picturePanel.Location = New System.Drawing.Point(464, 16)
		Me.picturePanel.Name = "picturePanel"
		Me.picturePanel.Size = New System.Drawing.Size(296, 136)
		Me.picturePanel.TabIndex = 53
		Me.picturePanel.TabStop = False
		'
		'panelProgress
		'
		Me.panelProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.panelProgress.Location = New System.Drawing.Point(8, 408)
		Me.panelProgress.Name = "panelProgress"
		Me.panelProgress.Size = New System.Drawing.Size(752, 23)
		Me.panelProgress.TabIndex = 57
		'
		'buttonClear
		'
		Me.buttonClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonClear.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonClear.Location = New System.Drawing.Point(464, 352)
		Me.buttonClear.Name = "buttonClear"
		Me.buttonClear.Size = New System.Drawing.Size(92, 23)
		Me.buttonClear.TabIndex = 59
		Me.buttonClear.Text = "R_MSG_CLEAR"
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnCancel.Location = New System.Drawing.Point(656, 440)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(104, 23)
		Me.btnCancel.TabIndex = 60
		Me.btnCancel.Text = "R_BTN_DONE"
		'
		'lblAvailableChannels
		'
		Me.lblAvailableChannels.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblAvailableChannels.AutoSize = True
		Me.lblAvailableChannels.Location = New System.Drawing.Point(464, 160)
		Me.lblAvailableChannels.Name = "lblAvailableChannels"
		Me.lblAvailableChannels.Size = New System.Drawing.Size(168, 13)
		Me.lblAvailableChannels.TabIndex = 61
		Me.lblAvailableChannels.Text = "RTV_BTN_AVAILABLE_CHANNELS"
		'
		'buttonExport
		'
		Me.buttonExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.buttonExport.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.buttonExport.Location = New System.Drawing.Point(566, 352)
		Me.buttonExport.Name = "buttonExport"
		Me.buttonExport.Size = New System.Drawing.Size(92, 23)
		Me.buttonExport.TabIndex = 62
		Me.buttonExport.Text = "RTV_BTN_EXPORT_CHANNEL"
		'
		'txtCountryCode
		'
		Me.txtCountryCode.AutoSize = True
		Me.txtCountryCode.Location = New System.Drawing.Point(147, 17)
		Me.txtCountryCode.Name = "txtCountryCode"
		Me.txtCountryCode.Size = New System.Drawing.Size(19, 13)
		Me.txtCountryCode.TabIndex = 72
		Me.txtCountryCode.Text = "61"
		'
		'atscDTV
		'
		Me.atscDTV.Location = New System.Drawing.Point(464, 16)
		Me.atscDTV.Name = "atscDTV"
		Me.atscDTV.Size = New System.Drawing.Size(296, 136)
		Me.atscDTV.StopScanningChannels = False
		Me.atscDTV.TabIndex = 63
		'
		'frmTuner
		'
		Me.AcceptButton = Me.buttonExportAll
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(772, 476)
		Me.Controls.Add(Me.buttonExport)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.buttonClear)
		Me.Controls.Add(Me.buttonExportAll)
		Me.Controls.Add(Me.labelDescription)
		Me.Controls.Add(Me.tabSelector)
		Me.Controls.Add(Me.listChannel)
		Me.Controls.Add(Me.panelProgress)
		Me.Controls.Add(Me.lblAvailableChannels)
		Me.Controls.Add(Me.picturePanel)
		Me.Controls.Add(Me.atscDTV)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
		Me.MaximumSize = New System.Drawing.Size(780, 500)
		Me.MinimumSize = New System.Drawing.Size(780, 500)
		Me.Name = "frmTuner"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "RTV_LBL_VIDEO_CAPTURE_TELEVISION_CARD_TUNING"
		Me.tabSelector.ResumeLayout(False)
		Me.tabAnalog.ResumeLayout(False)
		Me.tabAnalog.PerformLayout()
		Me.groupAnalogTV.ResumeLayout(False)
		Me.groupAnalogTV.PerformLayout()
		Me.tabDigital.ResumeLayout(False)
		Me.groupDigitalTV.ResumeLayout(False)
		Me.groupDigitalTV.PerformLayout()
		Me.tabConfig.ResumeLayout(False)
		CType(Me.picturePanel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents cbTVCardType As System.Windows.Forms.ComboBox
    Friend WithEvents listTune As System.Windows.Forms.ComboBox
    Friend WithEvents atscDTV As DalteRixATSC.AtscTv
    Friend WithEvents txtCountryCode As System.Windows.Forms.Label
#End Region

End Class
