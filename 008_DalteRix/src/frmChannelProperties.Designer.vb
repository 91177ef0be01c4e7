<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChannelProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents groupAll As System.Windows.Forms.GroupBox
    Friend WithEvents labelFriendlyName As System.Windows.Forms.Label
    Friend WithEvents txtFriendlyName As System.Windows.Forms.TextBox
    Friend WithEvents groupAnalogTV As System.Windows.Forms.GroupBox
    Friend WithEvents lblAnalogueChannel As System.Windows.Forms.Label
    Friend WithEvents lblAnalogueCountryCode As System.Windows.Forms.Label
    Friend WithEvents txtChannel As System.Windows.Forms.TextBox
    Friend WithEvents txtCountryCode As System.Windows.Forms.TextBox
    Friend WithEvents labelVideoFormat As System.Windows.Forms.Label
    Friend WithEvents txtAnalogDevice As System.Windows.Forms.TextBox
    Friend WithEvents labelAnalogDevice As System.Windows.Forms.Label
    Friend WithEvents txtVideoFormat As System.Windows.Forms.TextBox
    Friend WithEvents buttonUpdate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents groupDigitalTV As System.Windows.Forms.GroupBox
    Friend WithEvents labelReceiverDevice As System.Windows.Forms.Label
    Friend WithEvents labelSourceDevice As System.Windows.Forms.Label
    Friend WithEvents txtReceiverDevice As System.Windows.Forms.TextBox
    Friend WithEvents txtSourceDevice As System.Windows.Forms.TextBox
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
    Friend WithEvents txtXBar As System.Windows.Forms.TextBox
    Friend WithEvents txtInputType As System.Windows.Forms.TextBox
    Friend WithEvents lblInputType As System.Windows.Forms.Label
    Friend WithEvents lblXBar As System.Windows.Forms.Label
    Friend WithEvents labelDeviceDriver As System.Windows.Forms.Label
    Friend WithEvents textDeviceDriver As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.groupAll = New System.Windows.Forms.GroupBox
        Me.txtFriendlyName = New System.Windows.Forms.TextBox
        Me.labelFriendlyName = New System.Windows.Forms.Label
        Me.groupDigitalTV = New System.Windows.Forms.GroupBox
        Me.labelReceiverDevice = New System.Windows.Forms.Label
        Me.labelSourceDevice = New System.Windows.Forms.Label
        Me.txtReceiverDevice = New System.Windows.Forms.TextBox
        Me.txtSourceDevice = New System.Windows.Forms.TextBox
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
        Me.groupAnalogTV = New System.Windows.Forms.GroupBox
        Me.lblXBar = New System.Windows.Forms.Label
        Me.lblInputType = New System.Windows.Forms.Label
        Me.txtXBar = New System.Windows.Forms.TextBox
        Me.txtInputType = New System.Windows.Forms.TextBox
        Me.lblAnalogueChannel = New System.Windows.Forms.Label
        Me.lblAnalogueCountryCode = New System.Windows.Forms.Label
        Me.txtChannel = New System.Windows.Forms.TextBox
        Me.txtCountryCode = New System.Windows.Forms.TextBox
        Me.labelVideoFormat = New System.Windows.Forms.Label
        Me.txtAnalogDevice = New System.Windows.Forms.TextBox
        Me.labelAnalogDevice = New System.Windows.Forms.Label
        Me.txtVideoFormat = New System.Windows.Forms.TextBox
        Me.buttonUpdate = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.labelDeviceDriver = New System.Windows.Forms.Label
        Me.textDeviceDriver = New System.Windows.Forms.TextBox
        Me.groupAll.SuspendLayout()
        Me.groupDigitalTV.SuspendLayout()
        Me.groupAnalogTV.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupAll
        '
        Me.groupAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)), System.Windows.Forms.AnchorStyles)
        Me.groupAll.Controls.Add(Me.textDeviceDriver)
        Me.groupAll.Controls.Add(Me.labelDeviceDriver)
        Me.groupAll.Controls.Add(Me.groupAnalogTV)
        Me.groupAll.Controls.Add(Me.txtFriendlyName)
        Me.groupAll.Controls.Add(Me.labelFriendlyName)
        Me.groupAll.Controls.Add(Me.groupDigitalTV)
        Me.groupAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupAll.Location = New System.Drawing.Point(12, 8)
        Me.groupAll.Name = "groupAll"
        Me.groupAll.Size = New System.Drawing.Size(288, 298)
        Me.groupAll.TabIndex = 24
        Me.groupAll.TabStop = False
        Me.groupAll.Text = "RTV_GBX_CHANNEL_DETAIL"
        '
        'txtFriendlyName
        '
        Me.txtFriendlyName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFriendlyName.Location = New System.Drawing.Point(160, 24)
        Me.txtFriendlyName.Name = "txtFriendlyName"
        Me.txtFriendlyName.Size = New System.Drawing.Size(112, 21)
        Me.txtFriendlyName.TabIndex = 24
        Me.txtFriendlyName.Text = "None"
        '
        'labelFriendlyName
        '
        Me.labelFriendlyName.AutoSize = True
        Me.labelFriendlyName.Location = New System.Drawing.Point(8, 24)
        Me.labelFriendlyName.Name = "labelFriendlyName"
        Me.labelFriendlyName.Size = New System.Drawing.Size(141, 17)
        Me.labelFriendlyName.TabIndex = 25
        Me.labelFriendlyName.Text = "RTV_LBL_FRIENDLY_NAME"
        '
        'groupDigitalTV
        '
        Me.groupDigitalTV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.groupDigitalTV.Controls.Add(Me.labelReceiverDevice)
        Me.groupDigitalTV.Controls.Add(Me.labelSourceDevice)
        Me.groupDigitalTV.Controls.Add(Me.txtReceiverDevice)
        Me.groupDigitalTV.Controls.Add(Me.txtSourceDevice)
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
        Me.groupDigitalTV.Location = New System.Drawing.Point(8, 80)
        Me.groupDigitalTV.Name = "groupDigitalTV"
        Me.groupDigitalTV.Size = New System.Drawing.Size(272, 216)
        Me.groupDigitalTV.TabIndex = 44
        Me.groupDigitalTV.TabStop = False
        Me.groupDigitalTV.Text = "RTV_GBX_DIGITAL_TV"
        '
        'labelReceiverDevice
        '
        Me.labelReceiverDevice.Location = New System.Drawing.Point(8, 56)
        Me.labelReceiverDevice.Name = "labelReceiverDevice"
        Me.labelReceiverDevice.Size = New System.Drawing.Size(88, 16)
        Me.labelReceiverDevice.TabIndex = 36
        Me.labelReceiverDevice.Text = "RTV_LBL_RECEIVER_DEVICE"
        '
        'labelSourceDevice
        '
        Me.labelSourceDevice.Location = New System.Drawing.Point(8, 32)
        Me.labelSourceDevice.Name = "labelSourceDevice"
        Me.labelSourceDevice.Size = New System.Drawing.Size(80, 16)
        Me.labelSourceDevice.TabIndex = 35
        Me.labelSourceDevice.Text = "RTV_LBL_SOURCE_DEVICE"
        '
        'txtReceiverDevice
        '
        Me.txtReceiverDevice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReceiverDevice.Location = New System.Drawing.Point(144, 55)
        Me.txtReceiverDevice.Name = "txtReceiverDevice"
        Me.txtReceiverDevice.Size = New System.Drawing.Size(112, 21)
        Me.txtReceiverDevice.TabIndex = 34
        Me.txtReceiverDevice.Text = "None"
        '
        'txtSourceDevice
        '
        Me.txtSourceDevice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSourceDevice.Location = New System.Drawing.Point(144, 31)
        Me.txtSourceDevice.Name = "txtSourceDevice"
        Me.txtSourceDevice.Size = New System.Drawing.Size(112, 21)
        Me.txtSourceDevice.TabIndex = 33
        Me.txtSourceDevice.Text = "None"
        '
        'labelTSID
        '
        Me.labelTSID.Location = New System.Drawing.Point(8, 176)
        Me.labelTSID.Name = "labelTSID"
        Me.labelTSID.Size = New System.Drawing.Size(80, 16)
        Me.labelTSID.TabIndex = 32
        Me.labelTSID.Text = "TSID"
        '
        'labelSID
        '
        Me.labelSID.Location = New System.Drawing.Point(8, 152)
        Me.labelSID.Name = "labelSID"
        Me.labelSID.Size = New System.Drawing.Size(80, 16)
        Me.labelSID.TabIndex = 31
        Me.labelSID.Text = "SID"
        '
        'labelONID
        '
        Me.labelONID.Location = New System.Drawing.Point(8, 128)
        Me.labelONID.Name = "labelONID"
        Me.labelONID.Size = New System.Drawing.Size(80, 16)
        Me.labelONID.TabIndex = 30
        Me.labelONID.Text = "ONID"
        '
        'txtTSID
        '
        Me.txtTSID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTSID.Location = New System.Drawing.Point(144, 181)
        Me.txtTSID.Name = "txtTSID"
        Me.txtTSID.Size = New System.Drawing.Size(112, 21)
        Me.txtTSID.TabIndex = 29
        Me.txtTSID.Text = "-1"
        '
        'txtSID
        '
        Me.txtSID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSID.Location = New System.Drawing.Point(144, 156)
        Me.txtSID.Name = "txtSID"
        Me.txtSID.Size = New System.Drawing.Size(112, 21)
        Me.txtSID.TabIndex = 28
        Me.txtSID.Text = "-1"
        '
        'txtONID
        '
        Me.txtONID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtONID.Location = New System.Drawing.Point(144, 131)
        Me.txtONID.Name = "txtONID"
        Me.txtONID.Size = New System.Drawing.Size(112, 21)
        Me.txtONID.TabIndex = 27
        Me.txtONID.Text = "-1"
        '
        'labelFrequency
        '
        Me.labelFrequency.Location = New System.Drawing.Point(8, 104)
        Me.labelFrequency.Name = "labelFrequency"
        Me.labelFrequency.Size = New System.Drawing.Size(80, 16)
        Me.labelFrequency.TabIndex = 26
        Me.labelFrequency.Text = "RTV_LBL_FREQUENCY"
        '
        'labelBandWidth
        '
        Me.labelBandWidth.Location = New System.Drawing.Point(8, 80)
        Me.labelBandWidth.Name = "labelBandWidth"
        Me.labelBandWidth.Size = New System.Drawing.Size(80, 16)
        Me.labelBandWidth.TabIndex = 25
        Me.labelBandWidth.Text = "RTV_LBL_BANDWIDTH"
        '
        'txtFrequency
        '
        Me.txtFrequency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrequency.Location = New System.Drawing.Point(144, 106)
        Me.txtFrequency.Name = "txtFrequency"
        Me.txtFrequency.Size = New System.Drawing.Size(112, 21)
        Me.txtFrequency.TabIndex = 24
        Me.txtFrequency.Text = "226500"
        '
        'txtBandWidth
        '
        Me.txtBandWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBandWidth.Location = New System.Drawing.Point(144, 81)
        Me.txtBandWidth.Name = "txtBandWidth"
        Me.txtBandWidth.Size = New System.Drawing.Size(112, 21)
        Me.txtBandWidth.TabIndex = 23
        Me.txtBandWidth.Text = "7"
        '
        'groupAnalogTV
        '
        Me.groupAnalogTV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)), System.Windows.Forms.AnchorStyles)
        Me.groupAnalogTV.Controls.Add(Me.lblXBar)
        Me.groupAnalogTV.Controls.Add(Me.lblInputType)
        Me.groupAnalogTV.Controls.Add(Me.txtXBar)
        Me.groupAnalogTV.Controls.Add(Me.txtInputType)
        Me.groupAnalogTV.Controls.Add(Me.lblAnalogueChannel)
        Me.groupAnalogTV.Controls.Add(Me.lblAnalogueCountryCode)
        Me.groupAnalogTV.Controls.Add(Me.txtChannel)
        Me.groupAnalogTV.Controls.Add(Me.txtCountryCode)
        Me.groupAnalogTV.Controls.Add(Me.labelVideoFormat)
        Me.groupAnalogTV.Controls.Add(Me.txtAnalogDevice)
        Me.groupAnalogTV.Controls.Add(Me.labelAnalogDevice)
        Me.groupAnalogTV.Controls.Add(Me.txtVideoFormat)
        Me.groupAnalogTV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.groupAnalogTV.Location = New System.Drawing.Point(8, 96)
        Me.groupAnalogTV.Name = "groupAnalogTV"
        Me.groupAnalogTV.Size = New System.Drawing.Size(272, 192)
        Me.groupAnalogTV.TabIndex = 22
        Me.groupAnalogTV.TabStop = False
        Me.groupAnalogTV.Text = "RTV_GBX_ANALOG_TELEVISION"
        '
        'lblXBar
        '
        Me.lblXBar.AutoSize = True
        Me.lblXBar.Location = New System.Drawing.Point(8, 160)
        Me.lblXBar.Name = "lblXBar"
        Me.lblXBar.Size = New System.Drawing.Size(162, 17)
        Me.lblXBar.TabIndex = 25
        Me.lblXBar.Text = "RTV_LBL_CROSS_BAR_CONFIG"
        '
        'lblInputType
        '
        Me.lblInputType.AutoSize = True
        Me.lblInputType.Location = New System.Drawing.Point(8, 136)
        Me.lblInputType.Name = "lblInputType"
        Me.lblInputType.Size = New System.Drawing.Size(119, 17)
        Me.lblInputType.TabIndex = 24
        Me.lblInputType.Text = "RTV_LBL_INPUT_TYPE"
        '
        'txtXBar
        '
        Me.txtXBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtXBar.Location = New System.Drawing.Point(176, 165)
        Me.txtXBar.Name = "txtXBar"
        Me.txtXBar.Size = New System.Drawing.Size(80, 21)
        Me.txtXBar.TabIndex = 23
        Me.txtXBar.Text = "None"
        '
        'txtInputType
        '
        Me.txtInputType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInputType.Location = New System.Drawing.Point(176, 141)
        Me.txtInputType.Name = "txtInputType"
        Me.txtInputType.Size = New System.Drawing.Size(80, 21)
        Me.txtInputType.TabIndex = 22
        Me.txtInputType.Text = "None"
        '
        'lblAnalogueChannel
        '
        Me.lblAnalogueChannel.AutoSize = True
        Me.lblAnalogueChannel.Location = New System.Drawing.Point(8, 112)
        Me.lblAnalogueChannel.Name = "lblAnalogueChannel"
        Me.lblAnalogueChannel.Size = New System.Drawing.Size(103, 17)
        Me.lblAnalogueChannel.TabIndex = 21
        Me.lblAnalogueChannel.Text = "RTV_LBL_CHANNEL"
        '
        'lblAnalogueCountryCode
        '
        Me.lblAnalogueCountryCode.AutoSize = True
        Me.lblAnalogueCountryCode.Location = New System.Drawing.Point(8, 88)
        Me.lblAnalogueCountryCode.Name = "lblAnalogueCountryCode"
        Me.lblAnalogueCountryCode.Size = New System.Drawing.Size(127, 17)
        Me.lblAnalogueCountryCode.TabIndex = 20
        Me.lblAnalogueCountryCode.Text = "R_LBL_COUNTRY_CODE"
        '
        'txtChannel
        '
        Me.txtChannel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtChannel.Location = New System.Drawing.Point(176, 117)
        Me.txtChannel.Name = "txtChannel"
        Me.txtChannel.Size = New System.Drawing.Size(80, 21)
        Me.txtChannel.TabIndex = 19
        Me.txtChannel.Text = "10"
        '
        'txtCountryCode
        '
        Me.txtCountryCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCountryCode.Location = New System.Drawing.Point(176, 93)
        Me.txtCountryCode.Name = "txtCountryCode"
        Me.txtCountryCode.Size = New System.Drawing.Size(80, 21)
        Me.txtCountryCode.TabIndex = 18
        Me.txtCountryCode.Text = "61"
        '
        'labelVideoFormat
        '
        Me.labelVideoFormat.AutoSize = True
        Me.labelVideoFormat.Location = New System.Drawing.Point(8, 64)
        Me.labelVideoFormat.Name = "labelVideoFormat"
        Me.labelVideoFormat.Size = New System.Drawing.Size(124, 17)
        Me.labelVideoFormat.TabIndex = 19
        Me.labelVideoFormat.Text = "R_LBL_VIDEO_FORMAT"
        '
        'txtAnalogDevice
        '
        Me.txtAnalogDevice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnalogDevice.Location = New System.Drawing.Point(176, 45)
        Me.txtAnalogDevice.Name = "txtAnalogDevice"
        Me.txtAnalogDevice.Size = New System.Drawing.Size(80, 21)
        Me.txtAnalogDevice.TabIndex = 20
        Me.txtAnalogDevice.Text = "None"
        '
        'labelAnalogDevice
        '
        Me.labelAnalogDevice.AutoSize = True
        Me.labelAnalogDevice.Location = New System.Drawing.Point(8, 40)
        Me.labelAnalogDevice.Name = "labelAnalogDevice"
        Me.labelAnalogDevice.Size = New System.Drawing.Size(99, 17)
        Me.labelAnalogDevice.TabIndex = 21
        Me.labelAnalogDevice.Text = "R_LBL_TV_DEVICE"
        '
        'txtVideoFormat
        '
        Me.txtVideoFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVideoFormat.Location = New System.Drawing.Point(176, 69)
        Me.txtVideoFormat.Name = "txtVideoFormat"
        Me.txtVideoFormat.Size = New System.Drawing.Size(80, 21)
        Me.txtVideoFormat.TabIndex = 18
        Me.txtVideoFormat.Text = "None"
        '
        'buttonUpdate
        '
        Me.buttonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonUpdate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonUpdate.Location = New System.Drawing.Point(9, 312)
        Me.buttonUpdate.Name = "buttonUpdate"
        Me.buttonUpdate.Size = New System.Drawing.Size(104, 23)
        Me.buttonUpdate.TabIndex = 25
        Me.buttonUpdate.Text = "R_BTN_OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(145, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 23)
        Me.btnCancel.TabIndex = 26
        Me.btnCancel.Text = "R_BTN_CANCEL"
        '
        'labelDeviceDriver
        '
        Me.labelDeviceDriver.AutoSize = True
        Me.labelDeviceDriver.Location = New System.Drawing.Point(8, 48)
        Me.labelDeviceDriver.Name = "labelDeviceDriver"
        Me.labelDeviceDriver.Size = New System.Drawing.Size(138, 17)
        Me.labelDeviceDriver.TabIndex = 45
        Me.labelDeviceDriver.Text = "RTV_LBL_DEVICE_DRIVER"
        '
        'textDeviceDriver
        '
        Me.textDeviceDriver.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textDeviceDriver.Location = New System.Drawing.Point(160, 48)
        Me.textDeviceDriver.Name = "textDeviceDriver"
        Me.textDeviceDriver.Size = New System.Drawing.Size(112, 21)
        Me.textDeviceDriver.TabIndex = 46
        Me.textDeviceDriver.Text = ""
        '
        'frmChannelProperties
        '
        Me.AcceptButton = Me.buttonUpdate
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(314, 344)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.groupAll)
        Me.Controls.Add(Me.buttonUpdate)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(50, 50)
        Me.Name = "frmChannelProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "RTV_LBL_FORM_CHANNEL_POPERTY"
        Me.TopMost = True
        Me.groupAll.ResumeLayout(False)
        Me.groupDigitalTV.ResumeLayout(False)
        Me.groupAnalogTV.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
