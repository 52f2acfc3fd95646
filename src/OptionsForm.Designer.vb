<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

    Private _isInitialized As Boolean
    Private _isDirty As Boolean
    Private _isResizing As Boolean
    Private _isCapturing As Boolean
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabView As System.Windows.Forms.TabPage
    Friend WithEvents tabGallery As System.Windows.Forms.TabPage
    Friend WithEvents tabOptions As System.Windows.Forms.TabPage
    Friend WithEvents lvwFolders As System.Windows.Forms.ListView
    Friend WithEvents btnChangeBackground As System.Windows.Forms.Button
    Friend WithEvents numIntervalValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboInterval As System.Windows.Forms.ComboBox
    Friend WithEvents numImageSpacing As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblImageSpacing As System.Windows.Forms.Label
    Friend WithEvents tabLog As System.Windows.Forms.TabPage
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents lblInnerColor As System.Windows.Forms.Label
    Friend WithEvents lblBorderColor As System.Windows.Forms.Label
    Friend WithEvents colorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents toolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkHideOnClose As System.Windows.Forms.CheckBox
    Friend WithEvents chkRestoreWallpaperOnClose As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartWithWindows As System.Windows.Forms.CheckBox
    Friend WithEvents btnFolderRemove As System.Windows.Forms.Button
    Friend WithEvents btnFolderAdd As System.Windows.Forms.Button
    Friend WithEvents colFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIncludeSubFolders As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkSorted As System.Windows.Forms.CheckBox
    Friend WithEvents btnGalleryRemove As System.Windows.Forms.Button
    Friend WithEvents btnGalleryAdd As System.Windows.Forms.Button
    Friend WithEvents cboGallery As System.Windows.Forms.ComboBox
    Friend WithEvents tabBorder As System.Windows.Forms.TabPage
    Friend WithEvents tabHelp As System.Windows.Forms.TabPage
    Friend WithEvents grpBorderEdgeLines As System.Windows.Forms.GroupBox
    Friend WithEvents lblBorderEdgeLinesColor1 As System.Windows.Forms.Label
    Friend WithEvents lblOuterColor1 As System.Windows.Forms.Label
    Friend WithEvents lblOuterColor2 As System.Windows.Forms.Label
    Friend WithEvents lblBorderEdgeLinesColor2 As System.Windows.Forms.Label
    Friend WithEvents grpImageEdgeLines As System.Windows.Forms.GroupBox
    Friend WithEvents numOuterBorderLineWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBorderEdgeLinesLineWidth As System.Windows.Forms.Label
    Friend WithEvents numImageBorderLineWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblImageEdgeLinesLineWidth As System.Windows.Forms.Label
    Friend WithEvents lblImageEdgeLinesColor1 As System.Windows.Forms.Label
    Friend WithEvents lblInnerColor1 As System.Windows.Forms.Label
    Friend WithEvents lblInnerColor2 As System.Windows.Forms.Label
    Friend WithEvents lblImageEdgeLinesColor2 As System.Windows.Forms.Label
    Friend WithEvents chkOuterBorderEdge As System.Windows.Forms.CheckBox
    Friend WithEvents chkImageBorderEdge As System.Windows.Forms.CheckBox
    Friend WithEvents btnResetToDefaultOptions As System.Windows.Forms.Button
    Friend WithEvents btnFileAdd As System.Windows.Forms.Button
    Friend WithEvents btnIncludeExclude As System.Windows.Forms.Button
    Friend WithEvents chkChangeBackgroundAndClose As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogFileNames As System.Windows.Forms.CheckBox
    Friend WithEvents chkDoNotGrowImages As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseTaskScheduler As System.Windows.Forms.CheckBox
    Friend WithEvents lblSkipSmallImagesPixels As System.Windows.Forms.Label
    Friend WithEvents txtSkipSmallImagesSize As System.Windows.Forms.TextBox
    Friend WithEvents chkSkipSmallImages As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveOptionsOnClose As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveOptionsNow As System.Windows.Forms.Button
    Friend WithEvents lblCopyBorderColor As System.Windows.Forms.Label
    Friend WithEvents lblBorderEdgeLinesSwapColors As System.Windows.Forms.Label
    Friend WithEvents lblImageEdgeLinesSwapColors As System.Windows.Forms.Label
    Friend WithEvents chkRememberLastImage As System.Windows.Forms.CheckBox
    Friend WithEvents btnTransparency As System.Windows.Forms.Button
    Friend WithEvents grpBorderWidth As System.Windows.Forms.GroupBox
    Friend WithEvents numBorderBottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBorderBottom As System.Windows.Forms.Label
    Friend WithEvents numBorderRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBorderRight As System.Windows.Forms.Label
    Friend WithEvents numBorderTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBorderTop As System.Windows.Forms.Label
    Friend WithEvents numBorderLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBorderLeft As System.Windows.Forms.Label
    Friend WithEvents tabBackground As System.Windows.Forms.TabPage
    Friend WithEvents btnBestFit As System.Windows.Forms.Button
    Friend WithEvents chkDisplayFileNames As System.Windows.Forms.CheckBox
    Friend WithEvents chkChangeBackgroundOnOpen As System.Windows.Forms.CheckBox
    Friend WithEvents numImageColumns As System.Windows.Forms.NumericUpDown
    Friend WithEvents numImageRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents cboNumberOfImages As System.Windows.Forms.ComboBox
    Friend WithEvents grpLayout As System.Windows.Forms.GroupBox
    Friend WithEvents lblImageColumns As System.Windows.Forms.Label
    Friend WithEvents lblImageRows As System.Windows.Forms.Label
    Friend WithEvents chkScattered As System.Windows.Forms.CheckBox
    Friend WithEvents rbBorderImageTile As System.Windows.Forms.RadioButton
    Friend WithEvents rbBorderImageStretch As System.Windows.Forms.RadioButton
    Friend WithEvents picBorder As System.Windows.Forms.PictureBox
    Friend WithEvents lstBorderImage As System.Windows.Forms.ListBox
    Friend WithEvents chkDoNotShrinkImages As System.Windows.Forms.CheckBox
    Friend WithEvents grpScreen As System.Windows.Forms.GroupBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblChangeBackgroundOnOpenDelaySeconds As System.Windows.Forms.Label
    Friend WithEvents numChangeBackgroundOnOpenDelaySeconds As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblImageEdgeLinesOuterBorder As System.Windows.Forms.CheckBox
    Friend WithEvents lblImageCount As System.Windows.Forms.Label
    Friend WithEvents lstScreens As System.Windows.Forms.ListBox
    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents tabControlBackground As System.Windows.Forms.TabControl
    Friend WithEvents tabBorderBackground As System.Windows.Forms.TabPage
    Friend WithEvents grpBorderTileStretch As System.Windows.Forms.GroupBox
    Friend WithEvents listBox1 As System.Windows.Forms.ListBox
    Friend WithEvents borderImageRadio As System.Windows.Forms.RadioButton
    Friend WithEvents borderColorRadio As System.Windows.Forms.RadioButton
    Friend WithEvents innerBackgroundTab As System.Windows.Forms.TabPage
    Friend WithEvents copyInnerColorLabel As System.Windows.Forms.Label
    Friend WithEvents backgroundTileStretchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents innerImageTileRadio As System.Windows.Forms.RadioButton
    Friend WithEvents innerImageStretchRadio As System.Windows.Forms.RadioButton
    Friend WithEvents innerImageList As System.Windows.Forms.ListBox
    Friend WithEvents innerImageRadio As System.Windows.Forms.RadioButton
    Friend WithEvents innerColorRadio As System.Windows.Forms.RadioButton
    Friend WithEvents backgroundPicture As System.Windows.Forms.PictureBox
    Friend WithEvents backgroundSameAsBorderCheck As System.Windows.Forms.CheckBox
    Friend WithEvents borderImageBrowseButton As System.Windows.Forms.Button
    Friend WithEvents btnInnerImageBrowse As System.Windows.Forms.Button
    Friend WithEvents pictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents optionsPanel As System.Windows.Forms.Panel
    Friend WithEvents changeBackgroundCheck As System.Windows.Forms.CheckBox
    Friend WithEvents copyrightLabel As System.Windows.Forms.Label
    Friend WithEvents backgroundBotLabel As System.Windows.Forms.Label
    Friend WithEvents backgroundBotHelpLink As System.Windows.Forms.LinkLabel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents backgroundBotTrialLink As System.Windows.Forms.LinkLabel
    Friend WithEvents btnGalleryRename As System.Windows.Forms.Button
    Friend WithEvents backgroundBotChangeCountLabel As System.Windows.Forms.Label
    Friend WithEvents chkDoubleClickIconToChangeBackground As System.Windows.Forms.CheckBox
    Friend WithEvents backgroundBotPicture As System.Windows.Forms.PictureBox
    Friend WithEvents btnOpenOptionsFolder As System.Windows.Forms.Button
    Friend WithEvents chkShowLog As System.Windows.Forms.CheckBox
    Friend WithEvents changeBackgroundLabel As System.Windows.Forms.Label
    Friend WithEvents cboScatterMaxPercent As System.Windows.Forms.ComboBox
    Friend WithEvents cboScatterMinPercent As System.Windows.Forms.ComboBox
    Friend WithEvents lblScatterPercentAnd As System.Windows.Forms.Label
    Friend WithEvents lblScatterPercent As System.Windows.Forms.Label
    Friend WithEvents lblScatterImagesPercent As System.Windows.Forms.Label

    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents FirstTab As System.Windows.Forms.TabPage
    Friend WithEvents NetworkGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ExcludeList As System.Windows.Forms.ListBox
    Friend WithEvents ModeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OptionFour As System.Windows.Forms.CheckBox
    Friend WithEvents LoggingCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SecondNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents MaxSizeInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents ModeLabel As System.Windows.Forms.Label
    Friend WithEvents MinSizeInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents ModeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents IconPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PrimaryCombo As System.Windows.Forms.ComboBox
    Friend WithEvents FirstNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecondTab As System.Windows.Forms.TabPage
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ItemList As System.Windows.Forms.ListView
    Friend WithEvents NameColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ValueColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents GalleryRenameButton As System.Windows.Forms.Button
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents SecondCombo As System.Windows.Forms.ComboBox
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents InnerTabs As System.Windows.Forms.TabControl
    Friend WithEvents GeneralTab As System.Windows.Forms.TabPage
    Friend WithEvents ItemsList As System.Windows.Forms.ListBox
    Friend WithEvents StorageGroup As System.Windows.Forms.GroupBox
    Friend WithEvents RemoteRadio As System.Windows.Forms.RadioButton
    Friend WithEvents LocalRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SlotStatusLabel As System.Windows.Forms.Label
    Friend WithEvents SecondCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents HistoryList As System.Windows.Forms.ListBox
    Friend WithEvents InnerImageBrowseButton As System.Windows.Forms.Button
    Friend WithEvents FirstCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewPicture As System.Windows.Forms.PictureBox
    Friend WithEvents FifthTab As System.Windows.Forms.TabPage
    Friend WithEvents DetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents VerboseCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents WarningLabel As System.Windows.Forms.Label
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents FourthNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents OptionSix As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HintValueLabel As System.Windows.Forms.Label
    Friend WithEvents FourthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents FifthCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents ThirdNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents OptionFive As System.Windows.Forms.CheckBox
    Friend WithEvents GeneralGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TimeoutLabel As System.Windows.Forms.Label
    Friend WithEvents TimeoutInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents RetryCountLabel As System.Windows.Forms.Label
    Friend WithEvents RetryCountInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToggleButton As System.Windows.Forms.Button
    Friend WithEvents ThreadCountInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents ThreadCountLabel As System.Windows.Forms.Label
    Friend WithEvents PortInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents PortLabel As System.Windows.Forms.Label
    Friend WithEvents BannerPicture As System.Windows.Forms.PictureBox
    Friend WithEvents ThirdTab As System.Windows.Forms.TabPage
    Friend WithEvents OpenOptionsFolderButton As System.Windows.Forms.Button
    Friend WithEvents AutoRefreshCheck As System.Windows.Forms.CheckBox
    Friend WithEvents LogApplyButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ScatterImagesPercentLabel As System.Windows.Forms.Label
    Friend WithEvents ScatterPercentAndLabel As System.Windows.Forms.Label
    Friend WithEvents ScatterPercentLabel As System.Windows.Forms.Label
    Friend WithEvents ScatterMaxPercentCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ScatterMinPercentCombo As System.Windows.Forms.ComboBox
    Friend WithEvents EnableCacheCheck As System.Windows.Forms.CheckBox
    Friend WithEvents DoubleClickCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OptionOne As System.Windows.Forms.CheckBox
    Friend WithEvents OptionEight As System.Windows.Forms.CheckBox
    Friend WithEvents ShowLogCheck As System.Windows.Forms.CheckBox
    Friend WithEvents UseProxyCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ConfirmCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EnableLogCheck As System.Windows.Forms.CheckBox
    Friend WithEvents CacheSizeLabel As System.Windows.Forms.Label
    Friend WithEvents CacheSizeText As System.Windows.Forms.TextBox
    Friend WithEvents ShowHiddenCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OptionTwo As System.Windows.Forms.CheckBox
    Friend WithEvents CompressCheck As System.Windows.Forms.CheckBox
    Friend WithEvents LimitInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents EncryptCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OptionSeven As System.Windows.Forms.CheckBox
    Friend WithEvents OptionThree As System.Windows.Forms.CheckBox
    Friend WithEvents FourthTab As System.Windows.Forms.TabPage
    Friend WithEvents InputText As System.Windows.Forms.TextBox
    Friend WithEvents SixthTab As System.Windows.Forms.TabPage
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents NetworkLabel As System.Windows.Forms.Label
    Friend WithEvents WhatsNewButton As System.Windows.Forms.Button
    Friend WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents HelpTips As System.Windows.Forms.ToolTip

    Private _isClosing As Boolean

#Region "Control access"

    Friend Function GetThreadCountInput() As System.Windows.Forms.NumericUpDown
        Return ThreadCountInput
    End Function

    Friend Function GetRetryCountInput() As System.Windows.Forms.NumericUpDown
        Return RetryCountInput
    End Function

    Friend Function GetPortInput() As System.Windows.Forms.NumericUpDown
        Return PortInput
    End Function

    Friend Function GetTimeoutInput() As System.Windows.Forms.NumericUpDown
        Return TimeoutInput
    End Function

    Friend Function GetModeCombo() As System.Windows.Forms.ComboBox
        Return ModeCombo
    End Function

    Friend Function GetMinSizeInput() As System.Windows.Forms.NumericUpDown
        Return MinSizeInput
    End Function

    Friend Function GetMaxSizeInput() As System.Windows.Forms.NumericUpDown
        Return MaxSizeInput
    End Function

    Friend Function GetLoggingCheck() As System.Windows.Forms.CheckBox
        Return LoggingCheck
    End Function

    Friend Function GetExcludeList() As System.Windows.Forms.ListBox
        Return ExcludeList
    End Function

    Friend Function GetBorderColorRadio() As System.Windows.Forms.RadioButton
        Return BorderColorRadio
    End Function

    Friend Function GetPreviewPicture() As System.Windows.Forms.PictureBox
        Return PreviewPicture
    End Function

    Friend Function GetItemsList() As System.Windows.Forms.ListBox
        Return ItemsList
    End Function

    Friend Function GetRemoteRadio() As System.Windows.Forms.RadioButton
        Return RemoteRadio
    End Function

    Friend Function GetBackgroundSameAsBorderCheck() As System.Windows.Forms.CheckBox
        Return BackgroundSameAsBorderCheck
    End Function

    Friend Function GetInnerColorRadio() As System.Windows.Forms.RadioButton
        Return InnerColorRadio
    End Function

    Friend Function GetBackgroundPicture() As System.Windows.Forms.PictureBox
        Return BackgroundPicture
    End Function

    Friend Function GetInnerImageList() As System.Windows.Forms.ListBox
        Return InnerImageList
    End Function

    Friend Function GetCopyInnerColorLabel() As System.Windows.Forms.Label
        Return CopyInnerColorLabel
    End Function

    Friend Function GetInnerImageRadio() As System.Windows.Forms.RadioButton
        Return InnerImageRadio
    End Function

    Friend Function GetBackgroundTileStretchGroup() As System.Windows.Forms.GroupBox
        Return BackgroundTileStretchGroup
    End Function

    Friend Function GetShowLogCheck() As System.Windows.Forms.CheckBox
        Return ShowLogCheck
    End Function

    Friend Function GetDoubleClickCheck() As System.Windows.Forms.CheckBox
        Return DoubleClickCheck
    End Function

    Friend Function GetChangeBackgroundCheck() As System.Windows.Forms.CheckBox
        Return ChangeBackgroundCheck
    End Function

    Friend Function GetChangeBackgroundLabel() As System.Windows.Forms.Label
        Return ChangeBackgroundLabel
    End Function

#End Region
End Class
