Partial Class DalteRix
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents atscDTV As DalteRixATSC.AtscTv
    Friend WithEvents buttonTune As System.Windows.Forms.Button
    Friend WithEvents il As System.Windows.Forms.ImageList
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents ilSource As System.Windows.Forms.ImageList
    Friend WithEvents ctlBannerRaw As ValriNo.ctlValriNo
    Friend WithEvents CtlValriNo1 As ValriNo.ctlValriNo
    Friend WithEvents gbChannelDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblChannelNameLabel As System.Windows.Forms.Label
    Friend WithEvents lblFilterNamelabel As System.Windows.Forms.Label
    Friend WithEvents lblFriendlyNameLabel As System.Windows.Forms.Label
    Friend WithEvents btnEditProperties As System.Windows.Forms.Button
    Friend WithEvents lblFilterName As System.Windows.Forms.Label
    Friend WithEvents lblFriendlyName As System.Windows.Forms.Label
    Friend WithEvents lblChannelName As System.Windows.Forms.Label
    Friend WithEvents lvRawMap As System.Windows.Forms.ListView
    Friend WithEvents lvPersistedMap As System.Windows.Forms.ListView
    Friend WithEvents buttonSaveOther As System.Windows.Forms.Button
    Friend WithEvents buttonLoadOther As System.Windows.Forms.Button
    Friend WithEvents dialogSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dialogOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TVCore As DalteRixCore.DalteRixCore
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DalteRix))
        Me.buttonTune = New System.Windows.Forms.Button
        Me.lvRawMap = New System.Windows.Forms.ListView
        Me.ilSource = New System.Windows.Forms.ImageList(Me.components)
        Me.lvPersistedMap = New System.Windows.Forms.ListView
        Me.il = New System.Windows.Forms.ImageList(Me.components)
        Me.gbChannelDetails = New System.Windows.Forms.GroupBox
        Me.lblChannelName = New System.Windows.Forms.Label
        Me.lblFriendlyName = New System.Windows.Forms.Label
        Me.lblFilterName = New System.Windows.Forms.Label
        Me.btnEditProperties = New System.Windows.Forms.Button
        Me.lblFriendlyNameLabel = New System.Windows.Forms.Label
        Me.lblFilterNamelabel = New System.Windows.Forms.Label
        Me.lblChannelNameLabel = New System.Windows.Forms.Label
        Me.buttonSaveOther = New System.Windows.Forms.Button
        Me.buttonLoadOther = New System.Windows.Forms.Button
        Me.dialogSave = New System.Windows.Forms.SaveFileDialog
        Me.dialogOpen = New System.Windows.Forms.OpenFileDialog
        Me.TVCore = New DalteRixCore.DalteRixCore
        Me.CtlValriNo1 = New ValriNo.ctlValriNo
        Me.ctlBannerRaw = New ValriNo.ctlValriNo
        Me.atscDTV = New DalteRixATSC.AtscTv
        Me.gbChannelDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'buttonTune
        '
        Me.buttonTune.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonTune.Font = New System.Drawing.Font("Webdings", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.buttonTune.Location = New System.Drawing.Point(8, 8)
        Me.buttonTune.Name = "buttonTune"
        Me.buttonTune.Size = New System.Drawing.Size(40, 32)
        Me.buttonTune.TabIndex = 3
        Me.buttonTune.Text = "¾"
        '
        'lvRawMap
        '
        Me.lvRawMap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lvRawMap.HideSelection = False
        Me.lvRawMap.LargeImageList = Me.ilSource
        Me.lvRawMap.Location = New System.Drawing.Point(8, 208)
        Me.lvRawMap.MultiSelect = False
        Me.lvRawMap.Name = "lvRawMap"
        Me.lvRawMap.Size = New System.Drawing.Size(312, 232)
        Me.lvRawMap.TabIndex = 27
        Me.lvRawMap.UseCompatibleStateImageBehavior = False
        '
        'ilSource
        '
        Me.ilSource.ImageStream = CType(resources.GetObject("ilSource.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilSource.TransparentColor = System.Drawing.Color.Transparent
        Me.ilSource.Images.SetKeyName(0, "")
        '
        'lvPersistedMap
        '
        Me.lvPersistedMap.AllowDrop = True
        Me.lvPersistedMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPersistedMap.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvPersistedMap.HideSelection = False
        Me.lvPersistedMap.LargeImageList = Me.il
        Me.lvPersistedMap.Location = New System.Drawing.Point(328, 208)
        Me.lvPersistedMap.MultiSelect = False
        Me.lvPersistedMap.Name = "lvPersistedMap"
        Me.lvPersistedMap.Size = New System.Drawing.Size(320, 232)
        Me.lvPersistedMap.SmallImageList = Me.il
        Me.lvPersistedMap.TabIndex = 28
        Me.lvPersistedMap.UseCompatibleStateImageBehavior = False
        Me.lvPersistedMap.View = System.Windows.Forms.View.Details
        '
        'il
        '
        Me.il.ImageStream = CType(resources.GetObject("il.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.il.TransparentColor = System.Drawing.Color.Transparent
        Me.il.Images.SetKeyName(0, "")
        Me.il.Images.SetKeyName(1, "")
        '
        'gbChannelDetails
        '
        Me.gbChannelDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbChannelDetails.Controls.Add(Me.lblChannelName)
        Me.gbChannelDetails.Controls.Add(Me.lblFriendlyName)
        Me.gbChannelDetails.Controls.Add(Me.lblFilterName)
        Me.gbChannelDetails.Controls.Add(Me.btnEditProperties)
        Me.gbChannelDetails.Controls.Add(Me.lblFriendlyNameLabel)
        Me.gbChannelDetails.Controls.Add(Me.lblFilterNamelabel)
        Me.gbChannelDetails.Controls.Add(Me.lblChannelNameLabel)
        Me.gbChannelDetails.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbChannelDetails.Location = New System.Drawing.Point(328, 8)
        Me.gbChannelDetails.Name = "gbChannelDetails"
        Me.gbChannelDetails.Size = New System.Drawing.Size(320, 152)
        Me.gbChannelDetails.TabIndex = 34
        Me.gbChannelDetails.TabStop = False
        Me.gbChannelDetails.Text = "gbChannelDetails"
        '
        'lblChannelName
        '
        Me.lblChannelName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChannelName.Location = New System.Drawing.Point(128, 24)
        Me.lblChannelName.Name = "lblChannelName"
        Me.lblChannelName.Size = New System.Drawing.Size(176, 16)
        Me.lblChannelName.TabIndex = 8
        Me.lblChannelName.Text = "lblChannelName"
        '
        'lblFriendlyName
        '
        Me.lblFriendlyName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFriendlyName.Location = New System.Drawing.Point(128, 48)
        Me.lblFriendlyName.Name = "lblFriendlyName"
        Me.lblFriendlyName.Size = New System.Drawing.Size(176, 16)
        Me.lblFriendlyName.TabIndex = 7
        Me.lblFriendlyName.Text = "lblFriendlyName"
        '
        'lblFilterName
        '
        Me.lblFilterName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilterName.Location = New System.Drawing.Point(128, 72)
        Me.lblFilterName.Name = "lblFilterName"
        Me.lblFilterName.Size = New System.Drawing.Size(176, 16)
        Me.lblFilterName.TabIndex = 5
        Me.lblFilterName.Text = "lblFilterName"
        '
        'btnEditProperties
        '
        Me.btnEditProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEditProperties.Location = New System.Drawing.Point(288, 120)
        Me.btnEditProperties.Name = "btnEditProperties"
        Me.btnEditProperties.Size = New System.Drawing.Size(24, 23)
        Me.btnEditProperties.TabIndex = 4
        Me.btnEditProperties.Text = "..."
        '
        'lblFriendlyNameLabel
        '
        Me.lblFriendlyNameLabel.AutoSize = True
        Me.lblFriendlyNameLabel.Location = New System.Drawing.Point(8, 48)
        Me.lblFriendlyNameLabel.Name = "lblFriendlyNameLabel"
        Me.lblFriendlyNameLabel.Size = New System.Drawing.Size(107, 13)
        Me.lblFriendlyNameLabel.TabIndex = 3
        Me.lblFriendlyNameLabel.Text = "lblFriendlyNameLabel"
        Me.lblFriendlyNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFilterNamelabel
        '
        Me.lblFilterNamelabel.AutoSize = True
        Me.lblFilterNamelabel.Location = New System.Drawing.Point(8, 72)
        Me.lblFilterNamelabel.Name = "lblFilterNamelabel"
        Me.lblFilterNamelabel.Size = New System.Drawing.Size(90, 13)
        Me.lblFilterNamelabel.TabIndex = 2
        Me.lblFilterNamelabel.Text = "lblFilterNamelabel"
        '
        'lblChannelNameLabel
        '
        Me.lblChannelNameLabel.AutoSize = True
        Me.lblChannelNameLabel.Location = New System.Drawing.Point(8, 24)
        Me.lblChannelNameLabel.Name = "lblChannelNameLabel"
        Me.lblChannelNameLabel.Size = New System.Drawing.Size(83, 13)
        Me.lblChannelNameLabel.TabIndex = 0
        Me.lblChannelNameLabel.Text = "lblChannelName"
        '
        'buttonSaveOther
        '
        Me.buttonSaveOther.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonSaveOther.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.buttonSaveOther.Location = New System.Drawing.Point(8, 48)
        Me.buttonSaveOther.Name = "buttonSaveOther"
        Me.buttonSaveOther.Size = New System.Drawing.Size(40, 32)
        Me.buttonSaveOther.TabIndex = 35
        Me.buttonSaveOther.Text = "<"
        '
        'buttonLoadOther
        '
        Me.buttonLoadOther.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.buttonLoadOther.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.buttonLoadOther.Location = New System.Drawing.Point(8, 88)
        Me.buttonLoadOther.Name = "buttonLoadOther"
        Me.buttonLoadOther.Size = New System.Drawing.Size(40, 32)
        Me.buttonLoadOther.TabIndex = 36
        Me.buttonLoadOther.Text = "4"
        '
        'TVCore
        '
        Me.TVCore.Location = New System.Drawing.Point(56, 8)
        Me.TVCore.Name = "TVCore"
        Me.TVCore.Size = New System.Drawing.Size(264, 152)
        Me.TVCore.TabIndex = 37
        '
        'CtlValriNo1
        '
        Me.CtlValriNo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtlValriNo1.BannerIcon = Nothing
        Me.CtlValriNo1.BlendAngle = 90
        Me.CtlValriNo1.DropShadow = True
        Me.CtlValriNo1.EdgeBuffer = 2
        Me.CtlValriNo1.GradientColourOne = System.Drawing.SystemColors.InactiveCaption
        Me.CtlValriNo1.GradientColourTwo = System.Drawing.SystemColors.InactiveCaptionText
        Me.CtlValriNo1.IconBuffer = 3
        Me.CtlValriNo1.Image = Nothing
        Me.CtlValriNo1.ImageHorizontalAlign = ValriNo.ctlValriNo.CtlImageHorizontalAlignment.ImageAlignRight
        Me.CtlValriNo1.ImageVerticalAlign = ValriNo.ctlValriNo.CtlImageVerticalAlignment.ImageAlignCentre
        Me.CtlValriNo1.Location = New System.Drawing.Point(328, 168)
        Me.CtlValriNo1.MainFont = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlValriNo1.MainText = "RTV_LBL_MAPPED_CHANNELS"
        Me.CtlValriNo1.MainTextHorizontalAlign = ValriNo.ctlValriNo.CtlMainTextHorizontalAlignment.TextAlignLeft
        Me.CtlValriNo1.MainTextVerticalAlign = ValriNo.ctlValriNo.CtlMainTextVerticalAlignment.MainTextAlignTopAlign
        Me.CtlValriNo1.Name = "CtlValriNo1"
        Me.CtlValriNo1.SecondaryFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CtlValriNo1.SecondaryText = "RTV_LBL_MAPPED_CHANNELS_DESCRIPTION"
        Me.CtlValriNo1.SecondaryTextHorizontalAlign = ValriNo.ctlValriNo.CtlSecondaryTextHorizontalAlignement.SecondaryTextAlignLeft
        Me.CtlValriNo1.SecondaryTextVerticalAlign = ValriNo.ctlValriNo.CtlSecondaryTextVerticalAlignment.SecondaryTextAlignBottom
        Me.CtlValriNo1.Size = New System.Drawing.Size(320, 40)
        Me.CtlValriNo1.TabIndex = 33
        Me.CtlValriNo1.TextColour = System.Drawing.SystemColors.ControlLightLight
        Me.CtlValriNo1.TextRenderStyle = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'ctlBannerRaw
        '
        Me.ctlBannerRaw.BannerIcon = Nothing
        Me.ctlBannerRaw.BlendAngle = 90
        Me.ctlBannerRaw.DropShadow = True
        Me.ctlBannerRaw.EdgeBuffer = 2
        Me.ctlBannerRaw.GradientColourOne = System.Drawing.SystemColors.InactiveCaption
        Me.ctlBannerRaw.GradientColourTwo = System.Drawing.SystemColors.InactiveCaptionText
        Me.ctlBannerRaw.IconBuffer = 3
        Me.ctlBannerRaw.Image = Nothing
        Me.ctlBannerRaw.ImageHorizontalAlign = ValriNo.ctlValriNo.CtlImageHorizontalAlignment.ImageAlignRight
        Me.ctlBannerRaw.ImageVerticalAlign = ValriNo.ctlValriNo.CtlImageVerticalAlignment.ImageAlignCentre
        Me.ctlBannerRaw.Location = New System.Drawing.Point(8, 168)
        Me.ctlBannerRaw.MainFont = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlBannerRaw.MainText = "RTV_BTN_AVAILABLE_CHANNELS"
        Me.ctlBannerRaw.MainTextHorizontalAlign = ValriNo.ctlValriNo.CtlMainTextHorizontalAlignment.TextAlignLeft
        Me.ctlBannerRaw.MainTextVerticalAlign = ValriNo.ctlValriNo.CtlMainTextVerticalAlignment.MainTextAlignTopAlign
        Me.ctlBannerRaw.Name = "ctlBannerRaw"
        Me.ctlBannerRaw.SecondaryFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlBannerRaw.SecondaryText = "RTV_LBL_AVAILABLE_CHANNELS_DESCRIPTION"
        Me.ctlBannerRaw.SecondaryTextHorizontalAlign = ValriNo.ctlValriNo.CtlSecondaryTextHorizontalAlignement.SecondaryTextAlignLeft
        Me.ctlBannerRaw.SecondaryTextVerticalAlign = ValriNo.ctlValriNo.CtlSecondaryTextVerticalAlignment.SecondaryTextAlignBottom
        Me.ctlBannerRaw.Size = New System.Drawing.Size(312, 40)
        Me.ctlBannerRaw.TabIndex = 32
        Me.ctlBannerRaw.TextColour = System.Drawing.SystemColors.ControlLightLight
        Me.ctlBannerRaw.TextRenderStyle = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        '
        'atscDTV
        '
        Me.atscDTV.Location = New System.Drawing.Point(56, 8)
        Me.atscDTV.Name = "atscDTV"
        Me.atscDTV.Size = New System.Drawing.Size(264, 152)
        Me.atscDTV.TabIndex = 38
        '
        'DalteRix
        '
        Me.Controls.Add(Me.atscDTV)
        Me.Controls.Add(Me.TVCore)
        Me.Controls.Add(Me.buttonLoadOther)
        Me.Controls.Add(Me.buttonSaveOther)
        Me.Controls.Add(Me.gbChannelDetails)
        Me.Controls.Add(Me.CtlValriNo1)
        Me.Controls.Add(Me.ctlBannerRaw)
        Me.Controls.Add(Me.lvPersistedMap)
        Me.Controls.Add(Me.lvRawMap)
        Me.Controls.Add(Me.buttonTune)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "DalteRix"
        Me.Size = New System.Drawing.Size(656, 448)
        Me.gbChannelDetails.ResumeLayout(False)
        Me.gbChannelDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
