Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm))
        Me.MainTabs = New System.Windows.Forms.TabControl
        Me.FirstTab = New System.Windows.Forms.TabPage
        Me.NetworkGroup = New System.Windows.Forms.GroupBox
        Me.ExcludeList = New System.Windows.Forms.ListBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.ModeGroup = New System.Windows.Forms.GroupBox
        Me.OptionFour = New System.Windows.Forms.CheckBox
        Me.LoggingCheck = New System.Windows.Forms.CheckBox
        Me.SecondNumeric = New System.Windows.Forms.NumericUpDown
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.MaxSizeInput = New System.Windows.Forms.NumericUpDown
        Me.ModeLabel = New System.Windows.Forms.Label
        Me.MinSizeInput = New System.Windows.Forms.NumericUpDown
        Me.PathLabel = New System.Windows.Forms.Label
        Me.ModeCombo = New System.Windows.Forms.ComboBox
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.IconPicture = New System.Windows.Forms.PictureBox
        Me.PrimaryCombo = New System.Windows.Forms.ComboBox
        Me.FirstNumeric = New System.Windows.Forms.NumericUpDown
        Me.ChangeBackgroundLabel = New System.Windows.Forms.Label
        Me.ChangeBackgroundCheck = New System.Windows.Forms.CheckBox
        Me.SecondTab = New System.Windows.Forms.TabPage
        Me.HelpButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.ItemList = New System.Windows.Forms.ListView
        Me.NameColumn = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ValueColumn = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ResetButton = New System.Windows.Forms.Button
        Me.GalleryRenameButton = New System.Windows.Forms.Button
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.SecondCombo = New System.Windows.Forms.ComboBox
        Me.AdvancedTab = New System.Windows.Forms.TabPage
        Me.BackgroundPicture = New System.Windows.Forms.PictureBox
        Me.InnerTabs = New System.Windows.Forms.TabControl
        Me.GeneralTab = New System.Windows.Forms.TabPage
        Me.BorderImageBrowseButton = New System.Windows.Forms.Button
        Me.ItemsList = New System.Windows.Forms.ListBox
        Me.StorageGroup = New System.Windows.Forms.GroupBox
        Me.RemoteRadio = New System.Windows.Forms.RadioButton
        Me.LocalRadio = New System.Windows.Forms.RadioButton
        Me.BorderImageRadio = New System.Windows.Forms.RadioButton
        Me.SlotStatusLabel = New System.Windows.Forms.Label
        Me.SecondCaptionLabel = New System.Windows.Forms.Label
        Me.BorderColorRadio = New System.Windows.Forms.RadioButton
        Me.HistoryList = New System.Windows.Forms.ListBox
        Me.InnerBackgroundTab = New System.Windows.Forms.TabPage
        Me.InnerImageBrowseButton = New System.Windows.Forms.Button
        Me.InnerImageList = New System.Windows.Forms.ListBox
        Me.BackgroundSameAsBorderCheck = New System.Windows.Forms.CheckBox
        Me.BackgroundTileStretchGroup = New System.Windows.Forms.GroupBox
        Me.InnerImageStretchRadio = New System.Windows.Forms.RadioButton
        Me.InnerImageTileRadio = New System.Windows.Forms.RadioButton
        Me.InnerImageRadio = New System.Windows.Forms.RadioButton
        Me.CopyInnerColorLabel = New System.Windows.Forms.Label
        Me.FirstCaptionLabel = New System.Windows.Forms.Label
        Me.InnerColorRadio = New System.Windows.Forms.RadioButton
        Me.PreviewPicture = New System.Windows.Forms.PictureBox
        Me.FifthTab = New System.Windows.Forms.TabPage
        Me.DetailsGroup = New System.Windows.Forms.GroupBox
        Me.VerboseCheck = New System.Windows.Forms.CheckBox
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.WarningLabel = New System.Windows.Forms.Label
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.ErrorLabel = New System.Windows.Forms.Label
        Me.UnitLabel = New System.Windows.Forms.Label
        Me.FourthNumeric = New System.Windows.Forms.NumericUpDown
        Me.ValueLabel = New System.Windows.Forms.Label
        Me.OptionSix = New System.Windows.Forms.CheckBox
        Me.OptionsGroup = New System.Windows.Forms.GroupBox
        Me.HintValueLabel = New System.Windows.Forms.Label
        Me.FourthCaptionLabel = New System.Windows.Forms.Label
        Me.FifthCaptionLabel = New System.Windows.Forms.Label
        Me.ThirdCaptionLabel = New System.Windows.Forms.Label
        Me.HintLabel = New System.Windows.Forms.Label
        Me.ThirdNumeric = New System.Windows.Forms.NumericUpDown
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.OptionFive = New System.Windows.Forms.CheckBox
        Me.GeneralGroup = New System.Windows.Forms.GroupBox
        Me.TimeoutLabel = New System.Windows.Forms.Label
        Me.TimeoutInput = New System.Windows.Forms.NumericUpDown
        Me.RetryCountLabel = New System.Windows.Forms.Label
        Me.RetryCountInput = New System.Windows.Forms.NumericUpDown
        Me.ToggleButton = New System.Windows.Forms.Button
        Me.ThreadCountInput = New System.Windows.Forms.NumericUpDown
        Me.ThreadCountLabel = New System.Windows.Forms.Label
        Me.PortInput = New System.Windows.Forms.NumericUpDown
        Me.PortLabel = New System.Windows.Forms.Label
        Me.BannerPicture = New System.Windows.Forms.PictureBox
        Me.ThirdTab = New System.Windows.Forms.TabPage
        Me.OpenOptionsFolderButton = New System.Windows.Forms.Button
        Me.AutoRefreshCheck = New System.Windows.Forms.CheckBox
        Me.LogApplyButton = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.OptionsPanel = New System.Windows.Forms.Panel
        Me.ScatterImagesPercentLabel = New System.Windows.Forms.Label
        Me.ScatterPercentAndLabel = New System.Windows.Forms.Label
        Me.ScatterPercentLabel = New System.Windows.Forms.Label
        Me.ScatterMaxPercentCombo = New System.Windows.Forms.ComboBox
        Me.ScatterMinPercentCombo = New System.Windows.Forms.ComboBox
        Me.EnableCacheCheck = New System.Windows.Forms.CheckBox
        Me.DoubleClickCheck = New System.Windows.Forms.CheckBox
        Me.OptionOne = New System.Windows.Forms.CheckBox
        Me.OptionEight = New System.Windows.Forms.CheckBox
        Me.ShowLogCheck = New System.Windows.Forms.CheckBox
        Me.UseProxyCheck = New System.Windows.Forms.CheckBox
        Me.ConfirmCheck = New System.Windows.Forms.CheckBox
        Me.EnableLogCheck = New System.Windows.Forms.CheckBox
        Me.CacheSizeLabel = New System.Windows.Forms.Label
        Me.CacheSizeText = New System.Windows.Forms.TextBox
        Me.ShowHiddenCheck = New System.Windows.Forms.CheckBox
        Me.OptionTwo = New System.Windows.Forms.CheckBox
        Me.CompressCheck = New System.Windows.Forms.CheckBox
        Me.LimitInput = New System.Windows.Forms.NumericUpDown
        Me.PasswordLabel = New System.Windows.Forms.Label
        Me.EncryptCheck = New System.Windows.Forms.CheckBox
        Me.OptionSeven = New System.Windows.Forms.CheckBox
        Me.OptionThree = New System.Windows.Forms.CheckBox
        Me.FourthTab = New System.Windows.Forms.TabPage
        Me.InputText = New System.Windows.Forms.TextBox
        Me.SixthTab = New System.Windows.Forms.TabPage
        Me.BackgroundBotChangeCountLabel = New System.Windows.Forms.Label
        Me.BackgroundBotTrialLink = New System.Windows.Forms.LinkLabel
        Me.CopyrightLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.BackgroundBotHelpLink = New System.Windows.Forms.LinkLabel
        Me.BackgroundBotLabel = New System.Windows.Forms.Label
        Me.BackgroundBotPicture = New System.Windows.Forms.PictureBox
        Me.UserLabel = New System.Windows.Forms.Label
        Me.NetworkLabel = New System.Windows.Forms.Label
        Me.WhatsNewButton = New System.Windows.Forms.Button
        Me.ActionButton = New System.Windows.Forms.Button
        Me.ColorPicker = New System.Windows.Forms.ColorDialog
        Me.HelpTips = New System.Windows.Forms.ToolTip(Me._components)
        Me.MainTabs.SuspendLayout()
        Me.FirstTab.SuspendLayout()
        Me.NetworkGroup.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ModeGroup.SuspendLayout()
        CType(Me.SecondNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxSizeInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinSizeInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FirstNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecondTab.SuspendLayout()
        Me.AdvancedTab.SuspendLayout()
        CType(Me.BackgroundPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InnerTabs.SuspendLayout()
        Me.GeneralTab.SuspendLayout()
        Me.StorageGroup.SuspendLayout()
        Me.InnerBackgroundTab.SuspendLayout()
        Me.BackgroundTileStretchGroup.SuspendLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FifthTab.SuspendLayout()
        Me.DetailsGroup.SuspendLayout()
        CType(Me.FourthNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup.SuspendLayout()
        CType(Me.ThirdNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GeneralGroup.SuspendLayout()
        CType(Me.TimeoutInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RetryCountInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThreadCountInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PortInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BannerPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ThirdTab.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        CType(Me.LimitInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FourthTab.SuspendLayout()
        Me.SixthTab.SuspendLayout()
        CType(Me.BackgroundBotPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainTabs.Controls.Add(Me.FirstTab)
        Me.MainTabs.Controls.Add(Me.SecondTab)
        Me.MainTabs.Controls.Add(Me.AdvancedTab)
        Me.MainTabs.Controls.Add(Me.FifthTab)
        Me.MainTabs.Controls.Add(Me.ThirdTab)
        Me.MainTabs.Controls.Add(Me.FourthTab)
        Me.MainTabs.Controls.Add(Me.SixthTab)
        Me.MainTabs.Location = New System.Drawing.Point(0, 0)
        Me.MainTabs.Name = "TabControl2"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(564, 207)
        Me.MainTabs.TabIndex = 0
        '
        'FirstTab
        '
        Me.FirstTab.BackColor = System.Drawing.SystemColors.Control
        Me.FirstTab.Controls.Add(Me.NetworkGroup)
        Me.FirstTab.Controls.Add(Me.ModeGroup)
        Me.FirstTab.Controls.Add(Me.PrimaryCombo)
        Me.FirstTab.Controls.Add(Me.FirstNumeric)
        Me.FirstTab.Controls.Add(Me.ChangeBackgroundLabel)
        Me.FirstTab.Controls.Add(Me.ChangeBackgroundCheck)
        Me.FirstTab.Location = New System.Drawing.Point(4, 22)
        Me.FirstTab.Name = "TabPage4"
        Me.FirstTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FirstTab.Size = New System.Drawing.Size(556, 181)
        Me.FirstTab.TabIndex = 0
        Me.FirstTab.Text = "MDI / BG"
        '
        'NetworkGroup
        '
        Me.NetworkGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NetworkGroup.Controls.Add(Me.ExcludeList)
        Me.NetworkGroup.Controls.Add(Me.PictureBox3)
        Me.NetworkGroup.Location = New System.Drawing.Point(373, 36)
        Me.NetworkGroup.Name = "gbAliases"
        Me.NetworkGroup.Size = New System.Drawing.Size(175, 137)
        Me.NetworkGroup.TabIndex = 5
        Me.NetworkGroup.TabStop = False
        Me.NetworkGroup.Text = "Aliases"
        '
        'ExcludeList
        '
        Me.ExcludeList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExcludeList.FormattingEnabled = True
        Me.ExcludeList.Location = New System.Drawing.Point(15, 22)
        Me.ExcludeList.Name = "lbAliases"
        Me.ExcludeList.Size = New System.Drawing.Size(145, 95)
        Me.ExcludeList.TabIndex = 0
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.App.Backgrounds.Resources2.GetBitmapOctonary()
        Me.PictureBox3.Location = New System.Drawing.Point(6, 0)
        Me.PictureBox3.Name = "PictureBox1"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.TabIndex = 15
        Me.PictureBox3.TabStop = False
        '
        'ModeGroup
        '
        Me.ModeGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ModeGroup.Controls.Add(Me.OptionFour)
        Me.ModeGroup.Controls.Add(Me.LoggingCheck)
        Me.ModeGroup.Controls.Add(Me.SecondNumeric)
        Me.ModeGroup.Controls.Add(Me.TitleLabel)
        Me.ModeGroup.Controls.Add(Me.MaxSizeInput)
        Me.ModeGroup.Controls.Add(Me.ModeLabel)
        Me.ModeGroup.Controls.Add(Me.MinSizeInput)
        Me.ModeGroup.Controls.Add(Me.PathLabel)
        Me.ModeGroup.Controls.Add(Me.ModeCombo)
        Me.ModeGroup.Controls.Add(Me.FooterLabel)
        Me.ModeGroup.Controls.Add(Me.IconPicture)
        Me.ModeGroup.Location = New System.Drawing.Point(8, 36)
        Me.ModeGroup.Name = "GroupBox3"
        Me.ModeGroup.Size = New System.Drawing.Size(359, 137)
        Me.ModeGroup.TabIndex = 4
        Me.ModeGroup.TabStop = False
        Me.ModeGroup.Text = "MDIBA"
        '
        'OptionFour
        '
        Me.OptionFour.AutoSize = True
        Me.OptionFour.Checked = True
        Me.OptionFour.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionFour.Location = New System.Drawing.Point(247, 44)
        Me.OptionFour.Name = "cbDisableRight"
        Me.OptionFour.Size = New System.Drawing.Size(57, 17)
        Me.OptionFour.TabIndex = 12
        Me.OptionFour.Text = "Simple"
        Me.OptionFour.UseVisualStyleBackColor = True
        '
        'LoggingCheck
        '
        Me.LoggingCheck.AutoSize = True
        Me.LoggingCheck.Location = New System.Drawing.Point(247, 21)
        Me.LoggingCheck.Name = "cbRemembermyPWD"
        Me.LoggingCheck.Size = New System.Drawing.Size(97, 17)
        Me.LoggingCheck.TabIndex = 11
        Me.LoggingCheck.Text = "Remember PWD"
        Me.LoggingCheck.UseVisualStyleBackColor = True
        '
        'SecondNumeric
        '
        Me.SecondNumeric.Location = New System.Drawing.Point(152, 99)
        Me.SecondNumeric.Name = "nudDisableAfter"
        Me.SecondNumeric.Size = New System.Drawing.Size(44, 20)
        Me.SecondNumeric.TabIndex = 7
        Me.SecondNumeric.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(59, 101)
        Me.TitleLabel.Name = "Label15"
        Me.TitleLabel.Size = New System.Drawing.Size(87, 20)
        Me.TitleLabel.TabIndex = 6
        Me.TitleLabel.Text = "Disable after"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MaxSizeInput
        '
        Me.MaxSizeInput.Location = New System.Drawing.Point(152, 72)
        Me.MaxSizeInput.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MaxSizeInput.Name = "nudMaxShown"
        Me.MaxSizeInput.Size = New System.Drawing.Size(44, 20)
        Me.MaxSizeInput.TabIndex = 5
        Me.MaxSizeInput.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'ModeLabel
        '
        Me.ModeLabel.Location = New System.Drawing.Point(59, 73)
        Me.ModeLabel.Name = "Label14"
        Me.ModeLabel.Size = New System.Drawing.Size(87, 19)
        Me.ModeLabel.TabIndex = 4
        Me.ModeLabel.Text = "Max shown"
        Me.ModeLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'MinSizeInput
        '
        Me.MinSizeInput.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinSizeInput.Location = New System.Drawing.Point(152, 46)
        Me.MinSizeInput.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MinSizeInput.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinSizeInput.Name = "nudMaxRows"
        Me.MinSizeInput.Size = New System.Drawing.Size(44, 20)
        Me.MinSizeInput.TabIndex = 3
        Me.MinSizeInput.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'PathLabel
        '
        Me.PathLabel.Location = New System.Drawing.Point(59, 49)
        Me.PathLabel.Name = "Label3"
        Me.PathLabel.Size = New System.Drawing.Size(87, 17)
        Me.PathLabel.TabIndex = 2
        Me.PathLabel.Text = "Max rows"
        Me.PathLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ModeCombo
        '
        Me.ModeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModeCombo.FormattingEnabled = True
        Me.ModeCombo.Items.AddRange(New Object() {"Top Left", "Top Right", "Bottom Left", "Bottom Right", "Top", "Bottom", "Left", "Right", "Center", "Tile", "Stretch", "Random"})
        Me.ModeCombo.Location = New System.Drawing.Point(152, 19)
        Me.ModeCombo.Name = "cbMDIBALocation"
        Me.ModeCombo.Size = New System.Drawing.Size(64, 21)
        Me.ModeCombo.TabIndex = 1
        Me.ModeCombo.TabStop = False
        '
        'FooterLabel
        '
        Me.FooterLabel.Location = New System.Drawing.Point(59, 23)
        Me.FooterLabel.Name = "Label17"
        Me.FooterLabel.Size = New System.Drawing.Size(87, 17)
        Me.FooterLabel.TabIndex = 0
        Me.FooterLabel.Text = "Location"
        Me.FooterLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'IconPicture
        '
        Me.IconPicture.Image = Global.App.Backgrounds.Resources2.GetBitmapOctonary()
        Me.IconPicture.Location = New System.Drawing.Point(6, 0)
        Me.IconPicture.Name = "PictureBox2"
        Me.IconPicture.Size = New System.Drawing.Size(16, 16)
        Me.IconPicture.TabIndex = 14
        Me.IconPicture.TabStop = False
        '
        'PrimaryCombo
        '
        Me.PrimaryCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrimaryCombo.FormattingEnabled = True
        Me.PrimaryCombo.Items.AddRange(New Object() {AppResources.Strings2.IntervalUnit1, AppResources.Strings2.IntervalUnit2, AppResources.Strings2.IntervalUnit3})
        Me.PrimaryCombo.Location = New System.Drawing.Point(230, 10)
        Me.PrimaryCombo.Name = "cbPetWnds"
        Me.PrimaryCombo.Size = New System.Drawing.Size(75, 21)
        Me.PrimaryCombo.TabIndex = 3
        '
        'FirstNumeric
        '
        Me.FirstNumeric.Location = New System.Drawing.Point(160, 10)
        Me.FirstNumeric.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.FirstNumeric.Name = "nudMaxPets"
        Me.FirstNumeric.Size = New System.Drawing.Size(64, 20)
        Me.FirstNumeric.TabIndex = 2
        '
        'ChangeBackgroundLabel
        '
        Me.ChangeBackgroundLabel.AutoSize = True
        Me.ChangeBackgroundLabel.Location = New System.Drawing.Point(24, 12)
        Me.ChangeBackgroundLabel.Name = "Label13"
        Me.ChangeBackgroundLabel.Size = New System.Drawing.Size(135, 13)
        Me.ChangeBackgroundLabel.TabIndex = 1
        Me.ChangeBackgroundLabel.Text = "Max pets & Shown Alignement"
        '
        'ChangeBackgroundCheck
        '
        Me.ChangeBackgroundCheck.AutoSize = True
        Me.ChangeBackgroundCheck.Checked = True
        Me.ChangeBackgroundCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChangeBackgroundCheck.Location = New System.Drawing.Point(8, 11)
        Me.ChangeBackgroundCheck.Name = "cbShowPetWindows"
        Me.ChangeBackgroundCheck.Size = New System.Drawing.Size(15, 14)
        Me.ChangeBackgroundCheck.TabIndex = 0
        Me.ChangeBackgroundCheck.UseVisualStyleBackColor = True
        '
        'SecondTab
        '
        Me.SecondTab.BackColor = System.Drawing.SystemColors.Control
        Me.SecondTab.Controls.Add(Me.HelpButton)
        Me.SecondTab.Controls.Add(Me.CloseButton)
        Me.SecondTab.Controls.Add(Me.ApplyButton)
        Me.SecondTab.Controls.Add(Me.CancelButton)
        Me.SecondTab.Controls.Add(Me.ItemList)
        Me.SecondTab.Controls.Add(Me.ResetButton)
        Me.SecondTab.Controls.Add(Me.GalleryRenameButton)
        Me.SecondTab.Controls.Add(Me.BrowseButton)
        Me.SecondTab.Controls.Add(Me.SecondCombo)
        Me.SecondTab.Location = New System.Drawing.Point(4, 22)
        Me.SecondTab.Name = "TabPage1"
        Me.SecondTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SecondTab.Size = New System.Drawing.Size(556, 181)
        Me.SecondTab.TabIndex = 1
        Me.SecondTab.Text = "Profiles"
        '
        'HelpButton
        '
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.Location = New System.Drawing.Point(441, 154)
        Me.HelpButton.Name = "btnApply"
        Me.HelpButton.Size = New System.Drawing.Size(112, 24)
        Me.HelpButton.TabIndex = 8
        Me.HelpButton.Text = "Apply profile"
        Me.HelpButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.HelpButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.HelpButton, "Apply the selected profile")
        Me.HelpButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Enabled = False
        Me.CloseButton.Image = Global.App.Backgrounds.Resources2.GetBitmapPrimary()
        Me.CloseButton.Location = New System.Drawing.Point(441, 112)
        Me.CloseButton.Name = "btnPrtl"
        Me.CloseButton.Size = New System.Drawing.Size(112, 24)
        Me.CloseButton.TabIndex = 7
        Me.CloseButton.Text = "Play"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.CloseButton, "Copy selected profile to started profile")
        Me.CloseButton.UseVisualStyleBackColor = True
        Me.CloseButton.Visible = False
        '
        'ApplyButton
        '
        Me.ApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ApplyButton.Image = Global.App.Backgrounds.Resources2.GetBitmapSenary()
        Me.ApplyButton.Location = New System.Drawing.Point(441, 65)
        Me.ApplyButton.Name = "Button1"
        Me.ApplyButton.Size = New System.Drawing.Size(112, 24)
        Me.ApplyButton.TabIndex = 6
        Me.ApplyButton.Text = "Add"
        Me.ApplyButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ApplyButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.ApplyButton, "Add a new profile")
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Image = Global.App.Backgrounds.Resources2.GetBitmapSecondary()
        Me.CancelButton.Location = New System.Drawing.Point(441, 35)
        Me.CancelButton.Name = "btnDel"
        Me.CancelButton.Size = New System.Drawing.Size(112, 24)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = "Delete"
        Me.CancelButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CancelButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.HelpTips.SetToolTip(Me.CancelButton, "Delete selected profile")
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ItemList
        '
        Me.ItemList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumn, Me.ValueColumn})
        Me.ItemList.FullRowSelect = True
        Me.ItemList.HideSelection = False
        Me.ItemList.Location = New System.Drawing.Point(3, 35)
        Me.ItemList.MultiSelect = False
        Me.ItemList.Name = "ListView1"
        Me.ItemList.Size = New System.Drawing.Size(432, 143)
        Me.ItemList.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ItemList.TabIndex = 4
        Me.ItemList.UseCompatibleStateImageBehavior = False
        Me.ItemList.View = System.Windows.Forms.View.Details
        '
        'NameColumn
        '
        Me.NameColumn.Text = "Name"
        Me.NameColumn.Width = 305
        '
        'ValueColumn
        '
        Me.ValueColumn.Text = "Server"
        Me.ValueColumn.Width = 103
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.Image = Global.App.Backgrounds.Resources2.GetBitmapDenary()
        Me.ResetButton.Location = New System.Drawing.Point(515, 5)
        Me.ResetButton.Name = "Button5"
        Me.ResetButton.Size = New System.Drawing.Size(38, 24)
        Me.ResetButton.TabIndex = 3
        Me.HelpTips.SetToolTip(Me.ResetButton, "Refresh the server list")
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'GalleryRenameButton
        '
        Me.GalleryRenameButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GalleryRenameButton.Image = Global.App.Backgrounds.Resources2.GetBitmapDuodenary()
        Me.GalleryRenameButton.Location = New System.Drawing.Point(478, 5)
        Me.GalleryRenameButton.Name = "btnEdit"
        Me.GalleryRenameButton.Size = New System.Drawing.Size(38, 24)
        Me.GalleryRenameButton.TabIndex = 2
        Me.HelpTips.SetToolTip(Me.GalleryRenameButton, "Rename selected profile")
        Me.GalleryRenameButton.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Image = Global.App.Backgrounds.Resources2.GetBitmapTertiary()
        Me.BrowseButton.Location = New System.Drawing.Point(441, 5)
        Me.BrowseButton.Name = "btnAdd"
        Me.BrowseButton.Size = New System.Drawing.Size(38, 24)
        Me.BrowseButton.TabIndex = 1
        Me.HelpTips.SetToolTip(Me.BrowseButton, "Save the current profile in this slot")
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'SecondCombo
        '
        Me.SecondCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecondCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecondCombo.ItemHeight = 13
        Me.SecondCombo.Location = New System.Drawing.Point(3, 8)
        Me.SecondCombo.Name = "cbServer"
        Me.SecondCombo.Size = New System.Drawing.Size(432, 21)
        Me.SecondCombo.TabIndex = 0
        '
        'AdvancedTab
        '
        Me.AdvancedTab.BackColor = System.Drawing.SystemColors.Control
        Me.AdvancedTab.Controls.Add(Me.BackgroundPicture)
        Me.AdvancedTab.Controls.Add(Me.InnerTabs)
        Me.AdvancedTab.Controls.Add(Me.PreviewPicture)
        Me.AdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.AdvancedTab.Name = "TabPage2"
        Me.AdvancedTab.Size = New System.Drawing.Size(556, 181)
        Me.AdvancedTab.TabIndex = 6
        Me.AdvancedTab.Text = "Skin"
        '
        'BackgroundPicture
        '
        Me.BackgroundPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.BackgroundPicture.Location = New System.Drawing.Point(334, 30)
        Me.BackgroundPicture.Name = "pbSIcon"
        Me.BackgroundPicture.Size = New System.Drawing.Size(188, 118)
        Me.BackgroundPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BackgroundPicture.TabIndex = 36
        Me.BackgroundPicture.TabStop = False
        Me.BackgroundPicture.Visible = False
        '
        'InnerTabs
        '
        Me.InnerTabs.Controls.Add(Me.GeneralTab)
        Me.InnerTabs.Controls.Add(Me.InnerBackgroundTab)
        Me.InnerTabs.Location = New System.Drawing.Point(8, 8)
        Me.InnerTabs.Name = "TabControl1"
        Me.InnerTabs.SelectedIndex = 0
        Me.InnerTabs.Size = New System.Drawing.Size(294, 165)
        Me.InnerTabs.TabIndex = 0
        '
        'GeneralTab
        '
        Me.GeneralTab.Controls.Add(Me.BorderImageBrowseButton)
        Me.GeneralTab.Controls.Add(Me.ItemsList)
        Me.GeneralTab.Controls.Add(Me.StorageGroup)
        Me.GeneralTab.Controls.Add(Me.BorderImageRadio)
        Me.GeneralTab.Controls.Add(Me.SlotStatusLabel)
        Me.GeneralTab.Controls.Add(Me.SecondCaptionLabel)
        Me.GeneralTab.Controls.Add(Me.BorderColorRadio)
        Me.GeneralTab.Controls.Add(Me.HistoryList)
        Me.GeneralTab.Location = New System.Drawing.Point(4, 22)
        Me.GeneralTab.Name = "TabPage3"
        Me.GeneralTab.Padding = New System.Windows.Forms.Padding(3)
        Me.GeneralTab.Size = New System.Drawing.Size(286, 139)
        Me.GeneralTab.TabIndex = 0
        Me.GeneralTab.Text = "Advanced"
        Me.GeneralTab.UseVisualStyleBackColor = True
        '
        'BorderImageBrowseButton
        '
        Me.BorderImageBrowseButton.Location = New System.Drawing.Point(253, 6)
        Me.BorderImageBrowseButton.Name = "btnAddInv"
        Me.BorderImageBrowseButton.Size = New System.Drawing.Size(30, 23)
        Me.BorderImageBrowseButton.TabIndex = 6
        Me.BorderImageBrowseButton.Text = "+"
        Me.BorderImageBrowseButton.UseVisualStyleBackColor = True
        '
        'ItemsList
        '
        Me.ItemsList.FormattingEnabled = True
        Me.ItemsList.Location = New System.Drawing.Point(111, 6)
        Me.ItemsList.Name = "lvDispInv"
        Me.ItemsList.Size = New System.Drawing.Size(139, 121)
        Me.ItemsList.TabIndex = 5
        '
        'StorageGroup
        '
        Me.StorageGroup.Controls.Add(Me.RemoteRadio)
        Me.StorageGroup.Controls.Add(Me.LocalRadio)
        Me.StorageGroup.Location = New System.Drawing.Point(11, 48)
        Me.StorageGroup.Name = "GroupBox2"
        Me.StorageGroup.Size = New System.Drawing.Size(89, 54)
        Me.StorageGroup.TabIndex = 4
        Me.StorageGroup.TabStop = False
        '
        'RemoteRadio
        '
        Me.RemoteRadio.AutoSize = True
        Me.RemoteRadio.Checked = True
        Me.RemoteRadio.Location = New System.Drawing.Point(19, 30)
        Me.RemoteRadio.Name = "rbInvTypeNone"
        Me.RemoteRadio.Size = New System.Drawing.Size(59, 17)
        Me.RemoteRadio.TabIndex = 1
        Me.RemoteRadio.TabStop = True
        Me.RemoteRadio.Text = "By List"
        Me.RemoteRadio.UseVisualStyleBackColor = True
        '
        'LocalRadio
        '
        Me.LocalRadio.AutoSize = True
        Me.LocalRadio.Location = New System.Drawing.Point(19, 12)
        Me.LocalRadio.Name = "rbInvTypeRange"
        Me.LocalRadio.Size = New System.Drawing.Size(42, 17)
        Me.LocalRadio.TabIndex = 0
        Me.LocalRadio.Text = "Can"
        Me.LocalRadio.UseVisualStyleBackColor = True
        '
        'BorderImageRadio
        '
        Me.BorderImageRadio.AutoSize = True
        Me.BorderImageRadio.Location = New System.Drawing.Point(11, 32)
        Me.BorderImageRadio.Name = "rbInvTypeRaremod"
        Me.BorderImageRadio.Size = New System.Drawing.Size(54, 17)
        Me.BorderImageRadio.TabIndex = 3
        Me.BorderImageRadio.Text = "Helm"
        Me.BorderImageRadio.UseVisualStyleBackColor = True
        '
        'SlotStatusLabel
        '
        Me.SlotStatusLabel.AutoSize = True
        Me.SlotStatusLabel.Location = New System.Drawing.Point(83, 11)
        Me.SlotStatusLabel.Name = "Label28"
        Me.SlotStatusLabel.Size = New System.Drawing.Size(13, 13)
        Me.SlotStatusLabel.TabIndex = 2
        Me.SlotStatusLabel.Text = "0"
        Me.HelpTips.SetToolTip(Me.SlotStatusLabel, "Slot type")
        '
        'SecondCaptionLabel
        '
        Me.SecondCaptionLabel.BackColor = System.Drawing.Color.Black
        Me.SecondCaptionLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SecondCaptionLabel.Location = New System.Drawing.Point(60, 7)
        Me.SecondCaptionLabel.Name = "Label27"
        Me.SecondCaptionLabel.Size = New System.Drawing.Size(21, 22)
        Me.SecondCaptionLabel.TabIndex = 1
        Me.HelpTips.SetToolTip(Me.SecondCaptionLabel, "Slot color")
        '
        'BorderColorRadio
        '
        Me.BorderColorRadio.AutoSize = True
        Me.BorderColorRadio.Checked = True
        Me.BorderColorRadio.Location = New System.Drawing.Point(11, 12)
        Me.BorderColorRadio.Name = "rbInvTypeList"
        Me.BorderColorRadio.Size = New System.Drawing.Size(49, 17)
        Me.BorderColorRadio.TabIndex = 0
        Me.BorderColorRadio.TabStop = True
        Me.BorderColorRadio.Text = "Stuff"
        Me.BorderColorRadio.UseVisualStyleBackColor = True
        '
        'HistoryList
        '
        Me.HistoryList.FormattingEnabled = True
        Me.HistoryList.Location = New System.Drawing.Point(-11, -388)
        Me.HistoryList.Name = "cbRemInvId"
        Me.HistoryList.Size = New System.Drawing.Size(166, 95)
        Me.HistoryList.TabIndex = 23
        '
        'InnerBackgroundTab
        '
        Me.InnerBackgroundTab.Controls.Add(Me.InnerImageBrowseButton)
        Me.InnerBackgroundTab.Controls.Add(Me.InnerImageList)
        Me.InnerBackgroundTab.Controls.Add(Me.BackgroundSameAsBorderCheck)
        Me.InnerBackgroundTab.Controls.Add(Me.BackgroundTileStretchGroup)
        Me.InnerBackgroundTab.Controls.Add(Me.InnerImageRadio)
        Me.InnerBackgroundTab.Controls.Add(Me.CopyInnerColorLabel)
        Me.InnerBackgroundTab.Controls.Add(Me.FirstCaptionLabel)
        Me.InnerBackgroundTab.Controls.Add(Me.InnerColorRadio)
        Me.InnerBackgroundTab.Location = New System.Drawing.Point(4, 22)
        Me.InnerBackgroundTab.Name = "TabPage6"
        Me.InnerBackgroundTab.Padding = New System.Windows.Forms.Padding(3)
        Me.InnerBackgroundTab.Size = New System.Drawing.Size(286, 139)
        Me.InnerBackgroundTab.TabIndex = 1
        Me.InnerBackgroundTab.Text = "Inv"
        Me.InnerBackgroundTab.UseVisualStyleBackColor = True
        '
        'InnerImageBrowseButton
        '
        Me.InnerImageBrowseButton.Location = New System.Drawing.Point(253, 6)
        Me.InnerImageBrowseButton.Name = "Button7"
        Me.InnerImageBrowseButton.Size = New System.Drawing.Size(30, 23)
        Me.InnerImageBrowseButton.TabIndex = 7
        Me.InnerImageBrowseButton.Text = "+"
        Me.InnerImageBrowseButton.UseVisualStyleBackColor = True
        Me.InnerImageBrowseButton.Visible = False
        '
        'InnerImageList
        '
        Me.InnerImageList.FormattingEnabled = True
        Me.InnerImageList.Location = New System.Drawing.Point(111, 6)
        Me.InnerImageList.Name = "lvPSL"
        Me.InnerImageList.Size = New System.Drawing.Size(139, 121)
        Me.InnerImageList.TabIndex = 6
        Me.InnerImageList.Visible = False
        '
        'BackgroundSameAsBorderCheck
        '
        Me.BackgroundSameAsBorderCheck.AutoSize = True
        Me.BackgroundSameAsBorderCheck.Checked = True
        Me.BackgroundSameAsBorderCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BackgroundSameAsBorderCheck.Location = New System.Drawing.Point(6, 110)
        Me.BackgroundSameAsBorderCheck.Name = "cbInvOW"
        Me.BackgroundSameAsBorderCheck.Size = New System.Drawing.Size(101, 17)
        Me.BackgroundSameAsBorderCheck.TabIndex = 5
        Me.BackgroundSameAsBorderCheck.Text = "Open when he"
        Me.BackgroundSameAsBorderCheck.UseVisualStyleBackColor = True
        '
        'BackgroundTileStretchGroup
        '
        Me.BackgroundTileStretchGroup.Controls.Add(Me.InnerImageStretchRadio)
        Me.BackgroundTileStretchGroup.Controls.Add(Me.InnerImageTileRadio)
        Me.BackgroundTileStretchGroup.Location = New System.Drawing.Point(11, 48)
        Me.BackgroundTileStretchGroup.Name = "GroupBox1"
        Me.BackgroundTileStretchGroup.Size = New System.Drawing.Size(89, 54)
        Me.BackgroundTileStretchGroup.TabIndex = 4
        Me.BackgroundTileStretchGroup.TabStop = False
        Me.BackgroundTileStretchGroup.Visible = False
        '
        'InnerImageStretchRadio
        '
        Me.InnerImageStretchRadio.AutoSize = True
        Me.InnerImageStretchRadio.Checked = True
        Me.InnerImageStretchRadio.Location = New System.Drawing.Point(19, 30)
        Me.InnerImageStretchRadio.Name = "rbOwnOnly"
        Me.InnerImageStretchRadio.Size = New System.Drawing.Size(59, 17)
        Me.InnerImageStretchRadio.TabIndex = 1
        Me.InnerImageStretchRadio.TabStop = True
        Me.InnerImageStretchRadio.Text = "By List"
        Me.InnerImageStretchRadio.UseVisualStyleBackColor = True
        '
        'InnerImageTileRadio
        '
        Me.InnerImageTileRadio.AutoSize = True
        Me.InnerImageTileRadio.Location = New System.Drawing.Point(19, 12)
        Me.InnerImageTileRadio.Name = "rbSelfcraft"
        Me.InnerImageTileRadio.Size = New System.Drawing.Size(42, 17)
        Me.InnerImageTileRadio.TabIndex = 0
        Me.InnerImageTileRadio.Text = "Can"
        Me.InnerImageTileRadio.UseVisualStyleBackColor = True
        '
        'InnerImageRadio
        '
        Me.InnerImageRadio.AutoSize = True
        Me.InnerImageRadio.Location = New System.Drawing.Point(11, 32)
        Me.InnerImageRadio.Name = "rbDisabled"
        Me.InnerImageRadio.Size = New System.Drawing.Size(54, 17)
        Me.InnerImageRadio.TabIndex = 3
        Me.InnerImageRadio.Text = "Helm"
        Me.InnerImageRadio.UseVisualStyleBackColor = True
        Me.InnerImageRadio.Visible = False
        '
        'CopyInnerColorLabel
        '
        Me.CopyInnerColorLabel.AutoSize = True
        Me.CopyInnerColorLabel.Location = New System.Drawing.Point(83, 11)
        Me.CopyInnerColorLabel.Name = "Label23"
        Me.CopyInnerColorLabel.Size = New System.Drawing.Size(13, 13)
        Me.CopyInnerColorLabel.TabIndex = 2
        Me.CopyInnerColorLabel.Text = "0"
        Me.HelpTips.SetToolTip(Me.CopyInnerColorLabel, "Slot type")
        Me.CopyInnerColorLabel.Visible = False
        '
        'FirstCaptionLabel
        '
        Me.FirstCaptionLabel.BackColor = System.Drawing.Color.Black
        Me.FirstCaptionLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FirstCaptionLabel.Location = New System.Drawing.Point(60, 7)
        Me.FirstCaptionLabel.Name = "Label19"
        Me.FirstCaptionLabel.Size = New System.Drawing.Size(21, 22)
        Me.FirstCaptionLabel.TabIndex = 1
        Me.HelpTips.SetToolTip(Me.FirstCaptionLabel, "Slot color")
        Me.FirstCaptionLabel.Visible = False
        '
        'InnerColorRadio
        '
        Me.InnerColorRadio.AutoSize = True
        Me.InnerColorRadio.Checked = True
        Me.InnerColorRadio.Location = New System.Drawing.Point(11, 12)
        Me.InnerColorRadio.Name = "rbEnabled"
        Me.InnerColorRadio.Size = New System.Drawing.Size(49, 17)
        Me.InnerColorRadio.TabIndex = 0
        Me.InnerColorRadio.TabStop = True
        Me.InnerColorRadio.Text = "Stuff"
        Me.InnerColorRadio.UseVisualStyleBackColor = True
        Me.InnerColorRadio.Visible = False
        '
        'PreviewPicture
        '
        Me.PreviewPicture.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PreviewPicture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PreviewPicture.Location = New System.Drawing.Point(308, 8)
        Me.PreviewPicture.Name = "PictureBox14"
        Me.PreviewPicture.Size = New System.Drawing.Size(240, 165)
        Me.PreviewPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PreviewPicture.TabIndex = 24
        Me.PreviewPicture.TabStop = False
        '
        'FifthTab
        '
        Me.FifthTab.BackColor = System.Drawing.SystemColors.Control
        Me.FifthTab.Controls.Add(Me.DetailsGroup)
        Me.FifthTab.Controls.Add(Me.OptionsGroup)
        Me.FifthTab.Controls.Add(Me.GeneralGroup)
        Me.FifthTab.Location = New System.Drawing.Point(4, 22)
        Me.FifthTab.Name = "TabPage5"
        Me.FifthTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FifthTab.Size = New System.Drawing.Size(556, 181)
        Me.FifthTab.TabIndex = 4
        Me.FifthTab.Text = "Game"
        '
        'DetailsGroup
        '
        Me.DetailsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DetailsGroup.Controls.Add(Me.VerboseCheck)
        Me.DetailsGroup.Controls.Add(Me.DescriptionLabel)
        Me.DetailsGroup.Controls.Add(Me.WarningLabel)
        Me.DetailsGroup.Controls.Add(Me.NoteLabel)
        Me.DetailsGroup.Controls.Add(Me.ErrorLabel)
        Me.DetailsGroup.Controls.Add(Me.UnitLabel)
        Me.DetailsGroup.Controls.Add(Me.FourthNumeric)
        Me.DetailsGroup.Controls.Add(Me.ValueLabel)
        Me.DetailsGroup.Controls.Add(Me.OptionSix)
        Me.DetailsGroup.Location = New System.Drawing.Point(423, 11)
        Me.DetailsGroup.Name = "gbMHI"
        Me.DetailsGroup.Size = New System.Drawing.Size(125, 169)
        Me.DetailsGroup.TabIndex = 19
        Me.DetailsGroup.TabStop = False
        Me.DetailsGroup.Text = "Smooth Hide"
        '
        'VerboseCheck
        '
        Me.VerboseCheck.AutoSize = True
        Me.VerboseCheck.Location = New System.Drawing.Point(10, 115)
        Me.VerboseCheck.Name = "cbHideTN"
        Me.VerboseCheck.Size = New System.Drawing.Size(86, 17)
        Me.VerboseCheck.TabIndex = 28
        Me.VerboseCheck.Text = "Hide names"
        Me.VerboseCheck.UseVisualStyleBackColor = True
        Me.VerboseCheck.Visible = False
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(90, 82)
        Me.DescriptionLabel.Name = "nudP2XMPN"
        Me.DescriptionLabel.Size = New System.Drawing.Size(10, 13)
        Me.DescriptionLabel.TabIndex = 25
        Me.DescriptionLabel.Text = "9"
        Me.HelpTips.SetToolTip(Me.DescriptionLabel, "Pets to Merge X pets")
        '
        'WarningLabel
        '
        Me.WarningLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.WarningLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WarningLabel.Location = New System.Drawing.Point(69, 90)
        Me.WarningLabel.Name = "Label26"
        Me.WarningLabel.Size = New System.Drawing.Size(21, 22)
        Me.WarningLabel.TabIndex = 27
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(10, 95)
        Me.NoteLabel.Name = "Label25"
        Me.NoteLabel.Size = New System.Drawing.Size(58, 13)
        Me.NoteLabel.TabIndex = 26
        Me.NoteLabel.Text = "Text color:"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ErrorLabel
        '
        Me.ErrorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ErrorLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ErrorLabel.Location = New System.Drawing.Point(69, 68)
        Me.ErrorLabel.Name = "Label22"
        Me.ErrorLabel.Size = New System.Drawing.Size(21, 22)
        Me.ErrorLabel.TabIndex = 24
        '
        'UnitLabel
        '
        Me.UnitLabel.Location = New System.Drawing.Point(10, 73)
        Me.UnitLabel.Name = "Label21"
        Me.UnitLabel.Size = New System.Drawing.Size(58, 13)
        Me.UnitLabel.TabIndex = 23
        Me.UnitLabel.Text = "Background color:"
        Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FourthNumeric
        '
        Me.FourthNumeric.Location = New System.Drawing.Point(69, 41)
        Me.FourthNumeric.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.FourthNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FourthNumeric.Name = "nudHIHT"
        Me.FourthNumeric.Size = New System.Drawing.Size(45, 20)
        Me.FourthNumeric.TabIndex = 22
        Me.FourthNumeric.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ValueLabel
        '
        Me.ValueLabel.Location = New System.Drawing.Point(7, 43)
        Me.ValueLabel.Name = "Label20"
        Me.ValueLabel.Size = New System.Drawing.Size(61, 13)
        Me.ValueLabel.TabIndex = 21
        Me.ValueLabel.Text = "Idle time:"
        Me.ValueLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OptionSix
        '
        Me.OptionSix.AutoSize = True
        Me.OptionSix.Checked = True
        Me.OptionSix.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionSix.Location = New System.Drawing.Point(10, 19)
        Me.OptionSix.Name = "cbHideInv"
        Me.OptionSix.Size = New System.Drawing.Size(53, 17)
        Me.OptionSix.TabIndex = 20
        Me.OptionSix.Text = "Enable"
        Me.OptionSix.UseVisualStyleBackColor = True
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.Controls.Add(Me.HintValueLabel)
        Me.OptionsGroup.Controls.Add(Me.FourthCaptionLabel)
        Me.OptionsGroup.Controls.Add(Me.FifthCaptionLabel)
        Me.OptionsGroup.Controls.Add(Me.ThirdCaptionLabel)
        Me.OptionsGroup.Controls.Add(Me.HintLabel)
        Me.OptionsGroup.Controls.Add(Me.ThirdNumeric)
        Me.OptionsGroup.Controls.Add(Me.StatusLabel)
        Me.OptionsGroup.Controls.Add(Me.OptionFive)
        Me.OptionsGroup.Location = New System.Drawing.Point(292, 11)
        Me.OptionsGroup.Name = "GroupBox5"
        Me.OptionsGroup.Size = New System.Drawing.Size(125, 169)
        Me.OptionsGroup.TabIndex = 10
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "Auto Hide"
        '
        'HintValueLabel
        '
        Me.HintValueLabel.AutoSize = True
        Me.HintValueLabel.Location = New System.Drawing.Point(92, 82)
        Me.HintValueLabel.Name = "Label31"
        Me.HintValueLabel.Size = New System.Drawing.Size(10, 13)
        Me.HintValueLabel.TabIndex = 16
        Me.HintValueLabel.Text = "9"
        Me.HelpTips.SetToolTip(Me.HintValueLabel, "Pets to Merge X pets")
        '
        'FourthCaptionLabel
        '
        Me.FourthCaptionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FourthCaptionLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FourthCaptionLabel.Location = New System.Drawing.Point(70, 90)
        Me.FourthCaptionLabel.Name = "Label32"
        Me.FourthCaptionLabel.Size = New System.Drawing.Size(21, 22)
        Me.FourthCaptionLabel.TabIndex = 18
        '
        'FifthCaptionLabel
        '
        Me.FifthCaptionLabel.Location = New System.Drawing.Point(10, 95)
        Me.FifthCaptionLabel.Name = "Label33"
        Me.FifthCaptionLabel.Size = New System.Drawing.Size(58, 13)
        Me.FifthCaptionLabel.TabIndex = 17
        Me.FifthCaptionLabel.Text = "Text color:"
        Me.FifthCaptionLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ThirdCaptionLabel
        '
        Me.ThirdCaptionLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ThirdCaptionLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ThirdCaptionLabel.Location = New System.Drawing.Point(70, 68)
        Me.ThirdCaptionLabel.Name = "Label34"
        Me.ThirdCaptionLabel.Size = New System.Drawing.Size(21, 22)
        Me.ThirdCaptionLabel.TabIndex = 15
        '
        'HintLabel
        '
        Me.HintLabel.Location = New System.Drawing.Point(10, 73)
        Me.HintLabel.Name = "Label35"
        Me.HintLabel.Size = New System.Drawing.Size(58, 13)
        Me.HintLabel.TabIndex = 14
        Me.HintLabel.Text = "Background color:"
        Me.HintLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ThirdNumeric
        '
        Me.ThirdNumeric.Location = New System.Drawing.Point(70, 41)
        Me.ThirdNumeric.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.ThirdNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ThirdNumeric.Name = "nudHIHT2"
        Me.ThirdNumeric.Size = New System.Drawing.Size(45, 20)
        Me.ThirdNumeric.TabIndex = 13
        Me.ThirdNumeric.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'StatusLabel
        '
        Me.StatusLabel.Location = New System.Drawing.Point(7, 43)
        Me.StatusLabel.Name = "Label36"
        Me.StatusLabel.Size = New System.Drawing.Size(61, 13)
        Me.StatusLabel.TabIndex = 12
        Me.StatusLabel.Text = "Idle time:"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OptionFive
        '
        Me.OptionFive.AutoSize = True
        Me.OptionFive.Location = New System.Drawing.Point(6, 19)
        Me.OptionFive.Name = "cbHideInv2"
        Me.OptionFive.Size = New System.Drawing.Size(53, 17)
        Me.OptionFive.TabIndex = 11
        Me.OptionFive.Text = "Enable"
        Me.OptionFive.UseVisualStyleBackColor = True
        '
        'GeneralGroup
        '
        Me.GeneralGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GeneralGroup.Controls.Add(Me.TimeoutLabel)
        Me.GeneralGroup.Controls.Add(Me.TimeoutInput)
        Me.GeneralGroup.Controls.Add(Me.RetryCountLabel)
        Me.GeneralGroup.Controls.Add(Me.RetryCountInput)
        Me.GeneralGroup.Controls.Add(Me.ToggleButton)
        Me.GeneralGroup.Controls.Add(Me.ThreadCountInput)
        Me.GeneralGroup.Controls.Add(Me.ThreadCountLabel)
        Me.GeneralGroup.Controls.Add(Me.PortInput)
        Me.GeneralGroup.Controls.Add(Me.PortLabel)
        Me.GeneralGroup.Controls.Add(Me.BannerPicture)
        Me.GeneralGroup.Location = New System.Drawing.Point(6, 11)
        Me.GeneralGroup.Name = "gbMinimap"
        Me.GeneralGroup.Size = New System.Drawing.Size(280, 169)
        Me.GeneralGroup.TabIndex = 0
        Me.GeneralGroup.TabStop = False
        Me.GeneralGroup.Text = "Minimap"
        '
        'TimeoutLabel
        '
        Me.TimeoutLabel.Location = New System.Drawing.Point(109, 112)
        Me.TimeoutLabel.Name = "Label6"
        Me.TimeoutLabel.Size = New System.Drawing.Size(47, 20)
        Me.TimeoutLabel.TabIndex = 7
        Me.TimeoutLabel.Text = "Label6"
        '
        'TimeoutInput
        '
        Me.TimeoutInput.Location = New System.Drawing.Point(112, 89)
        Me.TimeoutInput.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.TimeoutInput.Name = "Label5"
        Me.TimeoutInput.Size = New System.Drawing.Size(50, 20)
        Me.TimeoutInput.TabIndex = 8
        Me.TimeoutInput.Value = New Decimal(New Integer() {70, 0, 0, 0})
        '
        'RetryCountLabel
        '
        Me.RetryCountLabel.Location = New System.Drawing.Point(214, 69)
        Me.RetryCountLabel.Name = "Label4"
        Me.RetryCountLabel.Size = New System.Drawing.Size(47, 20)
        Me.RetryCountLabel.TabIndex = 5
        Me.RetryCountLabel.Text = "Height"
        Me.RetryCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RetryCountInput
        '
        Me.RetryCountInput.Location = New System.Drawing.Point(162, 69)
        Me.RetryCountInput.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.RetryCountInput.Name = "Label30"
        Me.RetryCountInput.Size = New System.Drawing.Size(50, 20)
        Me.RetryCountInput.TabIndex = 6
        Me.RetryCountInput.Value = New Decimal(New Integer() {250, 0, 0, 0})
        '
        'ToggleButton
        '
        Me.ToggleButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToggleButton.Location = New System.Drawing.Point(112, 69)
        Me.ToggleButton.Name = "Label2"
        Me.ToggleButton.Size = New System.Drawing.Size(50, 20)
        Me.ToggleButton.TabIndex = 9
        Me.ToggleButton.Text = "0"
        Me.HelpTips.SetToolTip(Me.ToggleButton, "Left click to toggle on/off")
        Me.ToggleButton.UseVisualStyleBackColor = True
        '
        'ThreadCountInput
        '
        Me.ThreadCountInput.Location = New System.Drawing.Point(62, 70)
        Me.ThreadCountInput.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.ThreadCountInput.Name = "nudMMTT"
        Me.ThreadCountInput.Size = New System.Drawing.Size(50, 20)
        Me.ThreadCountInput.TabIndex = 2
        Me.ThreadCountInput.Value = New Decimal(New Integer() {250, 0, 0, 0})
        '
        'ThreadCountLabel
        '
        Me.ThreadCountLabel.Location = New System.Drawing.Point(13, 70)
        Me.ThreadCountLabel.Name = "Label1"
        Me.ThreadCountLabel.Size = New System.Drawing.Size(47, 20)
        Me.ThreadCountLabel.TabIndex = 1
        Me.ThreadCountLabel.Text = "Tooltip"
        Me.ThreadCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PortInput
        '
        Me.PortInput.Location = New System.Drawing.Point(112, 49)
        Me.PortInput.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.PortInput.Name = "cbEnableMM"
        Me.PortInput.Size = New System.Drawing.Size(50, 20)
        Me.PortInput.TabIndex = 4
        '
        'PortLabel
        '
        Me.PortLabel.Location = New System.Drawing.Point(109, 26)
        Me.PortLabel.Name = "Label9"
        Me.PortLabel.Size = New System.Drawing.Size(44, 20)
        Me.PortLabel.TabIndex = 3
        Me.PortLabel.Text = "Width"
        Me.PortLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'BannerPicture
        '
        Me.BannerPicture.Image = Global.App.Backgrounds.Resources2.GetBitmapOctonary()
        Me.BannerPicture.Location = New System.Drawing.Point(6, 0)
        Me.BannerPicture.Name = "PictureBox12"
        Me.BannerPicture.Size = New System.Drawing.Size(16, 16)
        Me.BannerPicture.TabIndex = 16
        Me.BannerPicture.TabStop = False
        '
        'ThirdTab
        '
        Me.ThirdTab.BackColor = System.Drawing.SystemColors.Control
        Me.ThirdTab.Controls.Add(Me.OpenOptionsFolderButton)
        Me.ThirdTab.Controls.Add(Me.AutoRefreshCheck)
        Me.ThirdTab.Controls.Add(Me.LogApplyButton)
        Me.ThirdTab.Controls.Add(Me.SaveButton)
        Me.ThirdTab.Controls.Add(Me.OptionsPanel)
        Me.ThirdTab.Location = New System.Drawing.Point(4, 22)
        Me.ThirdTab.Name = "TabPage8"
        Me.ThirdTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ThirdTab.Size = New System.Drawing.Size(556, 181)
        Me.ThirdTab.TabIndex = 2
        Me.ThirdTab.Text = "Logs"
        '
        'OpenOptionsFolderButton
        '
        Me.OpenOptionsFolderButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OpenOptionsFolderButton.Location = New System.Drawing.Point(406, 147)
        Me.OpenOptionsFolderButton.Name = "Button20"
        Me.OpenOptionsFolderButton.Size = New System.Drawing.Size(144, 26)
        Me.OpenOptionsFolderButton.TabIndex = 4
        Me.OpenOptionsFolderButton.Text = "Log Manager"
        Me.HelpTips.SetToolTip(Me.OpenOptionsFolderButton, "Edit the files ""Show only"" and ""Hide"" used by the logs")
        Me.OpenOptionsFolderButton.UseVisualStyleBackColor = True
        '
        'AutoRefreshCheck
        '
        Me.AutoRefreshCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AutoRefreshCheck.AutoSize = True
        Me.AutoRefreshCheck.Checked = True
        Me.AutoRefreshCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoRefreshCheck.Location = New System.Drawing.Point(413, 69)
        Me.AutoRefreshCheck.Name = "cbExplMode"
        Me.AutoRefreshCheck.Size = New System.Drawing.Size(136, 17)
        Me.AutoRefreshCheck.TabIndex = 3
        Me.AutoRefreshCheck.Text = "Static channel Logs off"
        Me.AutoRefreshCheck.UseVisualStyleBackColor = True
        '
        'LogApplyButton
        '
        Me.LogApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogApplyButton.Location = New System.Drawing.Point(406, 37)
        Me.LogApplyButton.Name = "Button2"
        Me.LogApplyButton.Size = New System.Drawing.Size(144, 26)
        Me.LogApplyButton.TabIndex = 2
        Me.LogApplyButton.Text = "Rsed static channel Log"
        Me.HelpTips.SetToolTip(Me.LogApplyButton, "Resed the static channel log")
        Me.LogApplyButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(406, 6)
        Me.SaveButton.Name = "Button3"
        Me.SaveButton.Size = New System.Drawing.Size(144, 26)
        Me.SaveButton.TabIndex = 1
        Me.SaveButton.Text = "Open log folder"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'OptionsPanel
        '
        Me.OptionsPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsPanel.AutoScroll = True
        Me.OptionsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OptionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OptionsPanel.Controls.Add(Me.ScatterImagesPercentLabel)
        Me.OptionsPanel.Controls.Add(Me.ScatterPercentAndLabel)
        Me.OptionsPanel.Controls.Add(Me.ScatterPercentLabel)
        Me.OptionsPanel.Controls.Add(Me.ScatterMaxPercentCombo)
        Me.OptionsPanel.Controls.Add(Me.ScatterMinPercentCombo)
        Me.OptionsPanel.Controls.Add(Me.EnableCacheCheck)
        Me.OptionsPanel.Controls.Add(Me.DoubleClickCheck)
        Me.OptionsPanel.Controls.Add(Me.OptionOne)
        Me.OptionsPanel.Controls.Add(Me.OptionEight)
        Me.OptionsPanel.Controls.Add(Me.ShowLogCheck)
        Me.OptionsPanel.Controls.Add(Me.UseProxyCheck)
        Me.OptionsPanel.Controls.Add(Me.ConfirmCheck)
        Me.OptionsPanel.Controls.Add(Me.EnableLogCheck)
        Me.OptionsPanel.Controls.Add(Me.CacheSizeLabel)
        Me.OptionsPanel.Controls.Add(Me.CacheSizeText)
        Me.OptionsPanel.Controls.Add(Me.ShowHiddenCheck)
        Me.OptionsPanel.Controls.Add(Me.OptionTwo)
        Me.OptionsPanel.Controls.Add(Me.CompressCheck)
        Me.OptionsPanel.Controls.Add(Me.LimitInput)
        Me.OptionsPanel.Controls.Add(Me.PasswordLabel)
        Me.OptionsPanel.Controls.Add(Me.EncryptCheck)
        Me.OptionsPanel.Controls.Add(Me.OptionSeven)
        Me.OptionsPanel.Controls.Add(Me.OptionThree)
        Me.OptionsPanel.Location = New System.Drawing.Point(8, 6)
        Me.OptionsPanel.Name = "Panel2"
        Me.OptionsPanel.Size = New System.Drawing.Size(390, 167)
        Me.OptionsPanel.TabIndex = 0
        '
        'ScatterImagesPercentLabel
        '
        Me.ScatterImagesPercentLabel.AutoSize = True
        Me.ScatterImagesPercentLabel.Location = New System.Drawing.Point(275, 175)
        Me.ScatterImagesPercentLabel.Name = "Label67"
        Me.ScatterImagesPercentLabel.Size = New System.Drawing.Size(15, 13)
        Me.ScatterImagesPercentLabel.TabIndex = 22
        Me.ScatterImagesPercentLabel.Text = "?"
        '
        'ScatterPercentAndLabel
        '
        Me.ScatterPercentAndLabel.AutoSize = True
        Me.ScatterPercentAndLabel.Location = New System.Drawing.Point(199, 175)
        Me.ScatterPercentAndLabel.Name = "Label66"
        Me.ScatterPercentAndLabel.Size = New System.Drawing.Size(36, 13)
        Me.ScatterPercentAndLabel.TabIndex = 15
        Me.ScatterPercentAndLabel.Text = "Crash"
        '
        'ScatterPercentLabel
        '
        Me.ScatterPercentLabel.AutoSize = True
        Me.ScatterPercentLabel.Location = New System.Drawing.Point(8, 175)
        Me.ScatterPercentLabel.Name = "Label65"
        Me.ScatterPercentLabel.Size = New System.Drawing.Size(146, 13)
        Me.ScatterPercentLabel.TabIndex = 13
        Me.ScatterPercentLabel.Text = "Enable auto bank maintenance"
        '
        'ScatterMaxPercentCombo
        '
        Me.ScatterMaxPercentCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScatterMaxPercentCombo.FormattingEnabled = True
        Me.ScatterMaxPercentCombo.Items.AddRange(New Object() {"20", "25", "30", "35", "40"})
        Me.ScatterMaxPercentCombo.Location = New System.Drawing.Point(236, 172)
        Me.ScatterMaxPercentCombo.MaxDropDownItems = 13
        Me.ScatterMaxPercentCombo.Name = "cbiFL"
        Me.ScatterMaxPercentCombo.Size = New System.Drawing.Size(36, 21)
        Me.ScatterMaxPercentCombo.TabIndex = 16
        '
        'ScatterMinPercentCombo
        '
        Me.ScatterMinPercentCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScatterMinPercentCombo.FormattingEnabled = True
        Me.ScatterMinPercentCombo.Items.AddRange(New Object() {"20", "25", "30", "35", "40"})
        Me.ScatterMinPercentCombo.Location = New System.Drawing.Point(160, 172)
        Me.ScatterMinPercentCombo.MaxDropDownItems = 13
        Me.ScatterMinPercentCombo.Name = "cboFL"
        Me.ScatterMinPercentCombo.Size = New System.Drawing.Size(36, 21)
        Me.ScatterMinPercentCombo.TabIndex = 14
        '
        'EnableCacheCheck
        '
        Me.EnableCacheCheck.AutoSize = True
        Me.EnableCacheCheck.Location = New System.Drawing.Point(243, 241)
        Me.EnableCacheCheck.Name = "cbBankMaintenance"
        Me.EnableCacheCheck.Size = New System.Drawing.Size(123, 17)
        Me.EnableCacheCheck.TabIndex = 21
        Me.EnableCacheCheck.Text = "Enable Bank Manager"
        Me.HelpTips.SetToolTip(Me.EnableCacheCheck, "Enable bank management system")
        Me.EnableCacheCheck.UseVisualStyleBackColor = True
        Me.EnableCacheCheck.Visible = False
        '
        'DoubleClickCheck
        '
        Me.DoubleClickCheck.AutoSize = True
        Me.DoubleClickCheck.Location = New System.Drawing.Point(11, 264)
        Me.DoubleClickCheck.Name = "cbDb"
        Me.DoubleClickCheck.Size = New System.Drawing.Size(223, 17)
        Me.DoubleClickCheck.TabIndex = 20
        Me.DoubleClickCheck.Text = "Disable summon first if needed enabled"
        Me.HelpTips.SetToolTip(Me.DoubleClickCheck, "Red etoile won't be summoned on vamps if the game bot is disabled")
        Me.DoubleClickCheck.UseVisualStyleBackColor = True
        '
        'OptionOne
        '
        Me.OptionOne.AutoSize = True
        Me.OptionOne.Location = New System.Drawing.Point(11, 241)
        Me.OptionOne.Name = "cbShowAIBSBox"
        Me.OptionOne.Size = New System.Drawing.Size(94, 17)
        Me.OptionOne.TabIndex = 19
        Me.OptionOne.Text = "Show AIBS box"
        Me.HelpTips.SetToolTip(Me.OptionOne, "Show AIBS box")
        Me.OptionOne.UseVisualStyleBackColor = True
        '
        'OptionEight
        '
        Me.OptionEight.AutoSize = True
        Me.OptionEight.Location = New System.Drawing.Point(30, 218)
        Me.OptionEight.Name = "cbShowBeltBox"
        Me.OptionEight.Size = New System.Drawing.Size(99, 17)
        Me.OptionEight.TabIndex = 18
        Me.OptionEight.Text = "Show belt box"
        Me.HelpTips.SetToolTip(Me.OptionEight, "Show belt box")
        Me.OptionEight.UseVisualStyleBackColor = True
        '
        'ShowLogCheck
        '
        Me.ShowLogCheck.AutoSize = True
        Me.ShowLogCheck.Location = New System.Drawing.Point(11, 196)
        Me.ShowLogCheck.Name = "cbUnlockAdvBI"
        Me.ShowLogCheck.Size = New System.Drawing.Size(96, 17)
        Me.ShowLogCheck.TabIndex = 17
        Me.ShowLogCheck.Text = "Advanced BIs"
        Me.ShowLogCheck.UseVisualStyleBackColor = True
        '
        'UseProxyCheck
        '
        Me.UseProxyCheck.AutoSize = True
        Me.UseProxyCheck.Checked = True
        Me.UseProxyCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UseProxyCheck.Location = New System.Drawing.Point(11, 149)
        Me.UseProxyCheck.Name = "cbUseAdvancedShards"
        Me.UseProxyCheck.Size = New System.Drawing.Size(204, 17)
        Me.UseProxyCheck.TabIndex = 12
        Me.UseProxyCheck.Text = "Advanced auto Chardonnay shards"
        Me.UseProxyCheck.UseVisualStyleBackColor = True
        '
        'ConfirmCheck
        '
        Me.ConfirmCheck.AutoSize = True
        Me.ConfirmCheck.Location = New System.Drawing.Point(11, 126)
        Me.ConfirmCheck.Name = "cbShowBolts"
        Me.ConfirmCheck.Size = New System.Drawing.Size(130, 17)
        Me.ConfirmCheck.TabIndex = 11
        Me.ConfirmCheck.Text = "Show lighting effects"
        Me.ConfirmCheck.UseVisualStyleBackColor = True
        '
        'EnableLogCheck
        '
        Me.EnableLogCheck.AutoSize = True
        Me.EnableLogCheck.Checked = True
        Me.EnableLogCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnableLogCheck.Location = New System.Drawing.Point(11, 103)
        Me.EnableLogCheck.Name = "cbAdvCraftBoxes"
        Me.EnableLogCheck.Size = New System.Drawing.Size(125, 17)
        Me.EnableLogCheck.TabIndex = 10
        Me.EnableLogCheck.Text = "Advanced craft boxes"
        Me.EnableLogCheck.UseVisualStyleBackColor = True
        '
        'CacheSizeLabel
        '
        Me.CacheSizeLabel.AutoSize = True
        Me.CacheSizeLabel.Location = New System.Drawing.Point(176, 80)
        Me.CacheSizeLabel.Name = "Label8"
        Me.CacheSizeLabel.Size = New System.Drawing.Size(37, 13)
        Me.CacheSizeLabel.TabIndex = 9
        Me.CacheSizeLabel.Text = "Hotkey"
        '
        'CacheSizeText
        '
        Me.CacheSizeText.Location = New System.Drawing.Point(140, 77)
        Me.CacheSizeText.Name = "tbFormHotkey"
        Me.CacheSizeText.Size = New System.Drawing.Size(33, 20)
        Me.CacheSizeText.TabIndex = 8
        Me.CacheSizeText.Text = "P"
        '
        'ShowHiddenCheck
        '
        Me.ShowHiddenCheck.AutoSize = True
        Me.ShowHiddenCheck.Location = New System.Drawing.Point(11, 79)
        Me.ShowHiddenCheck.Name = "cbFacts"
        Me.ShowHiddenCheck.Size = New System.Drawing.Size(127, 17)
        Me.ShowHiddenCheck.TabIndex = 7
        Me.ShowHiddenCheck.Text = "Facts about items"
        Me.HelpTips.SetToolTip(Me.ShowHiddenCheck, "Show facts about items (town)")
        Me.ShowHiddenCheck.UseVisualStyleBackColor = True
        '
        'OptionTwo
        '
        Me.OptionTwo.AutoSize = True
        Me.OptionTwo.Location = New System.Drawing.Point(197, 126)
        Me.OptionTwo.Name = "cbShowCraftBoxes"
        Me.OptionTwo.Size = New System.Drawing.Size(160, 17)
        Me.OptionTwo.TabIndex = 6
        Me.OptionTwo.Text = "Show craft boxes by default"
        Me.OptionTwo.UseVisualStyleBackColor = True
        Me.OptionTwo.Visible = False
        '
        'CompressCheck
        '
        Me.CompressCheck.AutoSize = True
        Me.CompressCheck.Location = New System.Drawing.Point(11, 56)
        Me.CompressCheck.Name = "cbOMBCBM"
        Me.CompressCheck.Size = New System.Drawing.Size(179, 17)
        Me.CompressCheck.TabIndex = 5
        Me.CompressCheck.Text = "Open money boxes if cbMM enabled"
        Me.HelpTips.SetToolTip(Me.CompressCheck, "Open all money boxes with AutoAct enabled on connection (if pwd buyer enabled)")
        Me.CompressCheck.UseVisualStyleBackColor = True
        '
        'LimitInput
        '
        Me.LimitInput.Location = New System.Drawing.Point(262, 31)
        Me.LimitInput.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.LimitInput.Name = "nudDebugMode"
        Me.LimitInput.Size = New System.Drawing.Size(47, 20)
        Me.LimitInput.TabIndex = 4
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(177, 34)
        Me.PasswordLabel.Name = "Label7"
        Me.PasswordLabel.Size = New System.Drawing.Size(83, 13)
        Me.PasswordLabel.TabIndex = 3
        Me.PasswordLabel.Text = "Debug mode (s)"
        '
        'EncryptCheck
        '
        Me.EncryptCheck.AutoSize = True
        Me.EncryptCheck.Location = New System.Drawing.Point(11, 33)
        Me.EncryptCheck.Name = "cbINVShow"
        Me.EncryptCheck.Size = New System.Drawing.Size(170, 17)
        Me.EncryptCheck.TabIndex = 2
        Me.EncryptCheck.Text = "1 inventory slot open at a time"
        Me.HelpTips.SetToolTip(Me.EncryptCheck, "Restrict the result of Inventory slots to show")
        Me.EncryptCheck.UseVisualStyleBackColor = True
        '
        'OptionSeven
        '
        Me.OptionSeven.AutoSize = True
        Me.OptionSeven.Location = New System.Drawing.Point(130, 10)
        Me.OptionSeven.Name = "cbAutoFlashGames"
        Me.OptionSeven.Size = New System.Drawing.Size(174, 17)
        Me.OptionSeven.TabIndex = 1
        Me.OptionSeven.Text = "Always display full-size games"
        Me.HelpTips.SetToolTip(Me.OptionSeven, "Always display flash games in full size")
        Me.OptionSeven.UseVisualStyleBackColor = True
        '
        'OptionThree
        '
        Me.OptionThree.AutoSize = True
        Me.OptionThree.Location = New System.Drawing.Point(11, 10)
        Me.OptionThree.Name = "cbStartup"
        Me.OptionThree.Size = New System.Drawing.Size(117, 17)
        Me.OptionThree.TabIndex = 0
        Me.OptionThree.Text = "Run at startup"
        Me.OptionThree.UseVisualStyleBackColor = True
        '
        'FourthTab
        '
        Me.FourthTab.BackColor = System.Drawing.SystemColors.Control
        Me.FourthTab.Controls.Add(Me.InputText)
        Me.FourthTab.Location = New System.Drawing.Point(4, 22)
        Me.FourthTab.Name = "TabPage9"
        Me.FourthTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FourthTab.Size = New System.Drawing.Size(556, 181)
        Me.FourthTab.TabIndex = 3
        Me.FourthTab.Text = "Notes"
        '
        'InputText
        '
        Me.InputText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InputText.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InputText.Location = New System.Drawing.Point(3, 3)
        Me.InputText.Multiline = True
        Me.InputText.Name = "TextBox1"
        Me.InputText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.InputText.Size = New System.Drawing.Size(550, 182)
        Me.InputText.TabIndex = 1
        Me.InputText.WordWrap = False
        '
        'SixthTab
        '
        Me.SixthTab.BackColor = System.Drawing.SystemColors.Control
        Me.SixthTab.Controls.Add(Me.BackgroundBotChangeCountLabel)
        Me.SixthTab.Controls.Add(Me.BackgroundBotTrialLink)
        Me.SixthTab.Controls.Add(Me.CopyrightLabel)
        Me.SixthTab.Controls.Add(Me.VersionLabel)
        Me.SixthTab.Controls.Add(Me.BackgroundBotHelpLink)
        Me.SixthTab.Controls.Add(Me.BackgroundBotLabel)
        Me.SixthTab.Controls.Add(Me.BackgroundBotPicture)
        Me.SixthTab.Location = New System.Drawing.Point(4, 22)
        Me.SixthTab.Name = "TabPage7"
        Me.SixthTab.Size = New System.Drawing.Size(556, 181)
        Me.SixthTab.TabIndex = 5
        Me.SixthTab.Text = "About"
        '
        'BackgroundBotChangeCountLabel
        '
        Me.BackgroundBotChangeCountLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BackgroundBotChangeCountLabel.AutoSize = True
        Me.BackgroundBotChangeCountLabel.Location = New System.Drawing.Point(11, 157)
        Me.BackgroundBotChangeCountLabel.Name = "LinkLabel1"
        Me.BackgroundBotChangeCountLabel.Size = New System.Drawing.Size(337, 13)
        Me.BackgroundBotChangeCountLabel.TabIndex = 6
        Me.BackgroundBotChangeCountLabel.Text = "http://home.example/index.php"
        '
        'BackgroundBotTrialLink
        '
        Me.BackgroundBotTrialLink.AutoSize = True
        Me.BackgroundBotTrialLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackgroundBotTrialLink.Location = New System.Drawing.Point(11, 105)
        Me.BackgroundBotTrialLink.Name = "Label53"
        Me.BackgroundBotTrialLink.Size = New System.Drawing.Size(496, 18)
        Me.BackgroundBotTrialLink.TabIndex = 5
        Me.BackgroundBotTrialLink.TabStop = True
        Me.BackgroundBotTrialLink.Text = "Don't post comments on the game forum! Use my page, or a private message."
        Me.BackgroundBotTrialLink.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'CopyrightLabel
        '
        Me.CopyrightLabel.AutoSize = True
        Me.CopyrightLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CopyrightLabel.Location = New System.Drawing.Point(11, 67)
        Me.CopyrightLabel.Name = "lnkVisH"
        Me.CopyrightLabel.Size = New System.Drawing.Size(283, 17)
        Me.CopyrightLabel.TabIndex = 1
        Me.CopyrightLabel.Text = "Visit my home page for more info and the source:"
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.Location = New System.Drawing.Point(11, 50)
        Me.VersionLabel.Name = "Label56"
        Me.VersionLabel.Size = New System.Drawing.Size(80, 17)
        Me.VersionLabel.TabIndex = 3
        Me.VersionLabel.Text = "Sam Sample"
        '
        'BackgroundBotHelpLink
        '
        Me.BackgroundBotHelpLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackgroundBotHelpLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackgroundBotHelpLink.Location = New System.Drawing.Point(455, 25)
        Me.BackgroundBotHelpLink.Name = "LinkLabel4"
        Me.BackgroundBotHelpLink.Size = New System.Drawing.Size(93, 18)
        Me.BackgroundBotHelpLink.TabIndex = 4
        Me.BackgroundBotHelpLink.TabStop = True
        Me.BackgroundBotHelpLink.Text = "About"
        Me.BackgroundBotHelpLink.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.BackgroundBotHelpLink.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'BackgroundBotLabel
        '
        Me.BackgroundBotLabel.AutoSize = True
        Me.BackgroundBotLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BackgroundBotLabel.Location = New System.Drawing.Point(46, 20)
        Me.BackgroundBotLabel.Name = "Label58"
        Me.BackgroundBotLabel.Size = New System.Drawing.Size(172, 25)
        Me.BackgroundBotLabel.TabIndex = 0
        Me.BackgroundBotLabel.Text = "BackgroundBot"
        '
        'BackgroundBotPicture
        '
        Me.BackgroundBotPicture.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BackgroundBotPicture.Image = Global.App.Backgrounds.Resources2.GetBitmapQuinary()
        Me.BackgroundBotPicture.Location = New System.Drawing.Point(12, 11)
        Me.BackgroundBotPicture.Name = "PictureBox9"
        Me.BackgroundBotPicture.Size = New System.Drawing.Size(36, 36)
        Me.BackgroundBotPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.BackgroundBotPicture.TabIndex = 7
        Me.BackgroundBotPicture.TabStop = False
        '
        'UserLabel
        '
        Me.UserLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserLabel.Location = New System.Drawing.Point(7, 226)
        Me.UserLabel.Name = "Label46"
        Me.UserLabel.Size = New System.Drawing.Size(364, 16)
        Me.UserLabel.TabIndex = 3
        '
        'NetworkLabel
        '
        Me.NetworkLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NetworkLabel.Location = New System.Drawing.Point(7, 210)
        Me.NetworkLabel.Name = "Label62"
        Me.NetworkLabel.Size = New System.Drawing.Size(364, 16)
        Me.NetworkLabel.TabIndex = 2
        '
        'WhatsNewButton
        '
        Me.WhatsNewButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WhatsNewButton.Location = New System.Drawing.Point(377, 213)
        Me.WhatsNewButton.Name = "btnShowWhatsNew"
        Me.WhatsNewButton.Size = New System.Drawing.Size(27, 26)
        Me.WhatsNewButton.TabIndex = 0
        Me.WhatsNewButton.Text = "?"
        Me.HelpTips.SetToolTip(Me.WhatsNewButton, "Show whats new (beta phase) ")
        Me.WhatsNewButton.UseVisualStyleBackColor = True
        Me.WhatsNewButton.Visible = False
        '
        'ActionButton
        '
        Me.ActionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ActionButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ActionButton.Location = New System.Drawing.Point(410, 213)
        Me.ActionButton.Name = "btnShowInfo"
        Me.ActionButton.Size = New System.Drawing.Size(144, 26)
        Me.ActionButton.TabIndex = 1
        Me.ActionButton.Text = "Default Values"
        Me.ActionButton.UseVisualStyleBackColor = True
        '
        'OptionsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(564, 246)
        Me.Controls.Add(Me.ActionButton)
        Me.Controls.Add(Me.WhatsNewButton)
        Me.Controls.Add(Me.UserLabel)
        Me.Controls.Add(Me.NetworkLabel)
        Me.Controls.Add(Me.MainTabs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(580, 284)
        Me.Name = "OptionsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "MainForm"
        Me.Text = "BackgroundBot"
        Me.HelpTips.SetToolTip(Me, "BackgroundBot")
        Me.MainTabs.ResumeLayout(False)
        Me.FirstTab.ResumeLayout(False)
        Me.FirstTab.PerformLayout()
        Me.NetworkGroup.ResumeLayout(False)
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ModeGroup.ResumeLayout(False)
        Me.ModeGroup.PerformLayout()
        CType(Me.SecondNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxSizeInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinSizeInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IconPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FirstNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecondTab.ResumeLayout(False)
        Me.AdvancedTab.ResumeLayout(False)
        CType(Me.BackgroundPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InnerTabs.ResumeLayout(False)
        Me.GeneralTab.ResumeLayout(False)
        Me.GeneralTab.PerformLayout()
        Me.StorageGroup.ResumeLayout(False)
        Me.StorageGroup.PerformLayout()
        Me.InnerBackgroundTab.ResumeLayout(False)
        Me.InnerBackgroundTab.PerformLayout()
        Me.BackgroundTileStretchGroup.ResumeLayout(False)
        Me.BackgroundTileStretchGroup.PerformLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FifthTab.ResumeLayout(False)
        Me.DetailsGroup.ResumeLayout(False)
        Me.DetailsGroup.PerformLayout()
        CType(Me.FourthNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        CType(Me.ThirdNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GeneralGroup.ResumeLayout(False)
        CType(Me.TimeoutInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RetryCountInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThreadCountInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PortInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BannerPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ThirdTab.ResumeLayout(False)
        Me.ThirdTab.PerformLayout()
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        CType(Me.LimitInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FourthTab.ResumeLayout(False)
        Me.FourthTab.PerformLayout()
        Me.SixthTab.ResumeLayout(False)
        Me.SixthTab.PerformLayout()
        CType(Me.BackgroundBotPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
