' Hosts the options window, which copies SettingsManager.CurrentSettings into its controls when it
' loads and copies them back when it closes or before a manual run. OnFormLoad calls
' InitializeView, LoadScreens and LoadSettingsToControls in that order. The order matters because
' the per-screen controls are filled for ExcludeList.SelectedIndex, which LoadScreens sets to 0.
' Per-screen settings are arrays indexed by that list position, so only the selected screen's
' entries are read or written. Every dialog handler pauses MainForm's cycle around the modal
' dialog and resumes it afterwards, also when an exception is caught. The _isInitialized,
' _isResizing, _isClosing, _isDirty and _isCapturing flags are shared across these methods.
#Region "Imports"

Imports System.IO

#End Region

Partial Public Class OptionsForm
    Inherits Form

    Private _lastTabIndex As Integer = -1

    Public Sub New()
        ' Handlers wired with Handles already fire while InitializeComponent sets the designer's
        ' values; the flag keeps them from writing those values into the settings.
        _isInitialized = True
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The form stays hidden while it is positioned and filled. _isInitialized stays True until it
    ''' is shown again, so HandleResize ignores the Hide/Show pair. ApplyImageSettings runs only
    ''' after the flag is cleared.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            _isInitialized = True
            Me.Hide()
            InitializeView()
            ' LoadScreens must run before LoadSettingsToControls. It fills ExcludeList and selects
            ' entry 0, and LoadSettingsToControls uses that selection as the screen index; with no
            ' selection the index would be -1.
            LoadScreens()
            LoadSettingsToControls()
            Me.Show()
            Me.Refresh()
            _isInitialized = False
            ApplyImageSettings()
        Catch ex As Exception
            ' Clears the flag on failure so that HandleResize does not ignore every later resize
            ' for the rest of the form's life.
            _isInitialized = False
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    Private Sub HandleResize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Try
            ' _isResizing makes a nested call return at once while this handler is still running.
            ' While _isInitialized is set, the form is being filled, and minimising it then is
            ' ignored.
            If _isResizing Or _isInitialized Then Exit Sub
            _isResizing = True
            If Me.WindowState = FormWindowState.Minimized Then Me.Hide()
            _isResizing = False
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' SaveSettings runs before anything else is closed, so the values in the controls reach
    ''' CurrentSettings on every path that gets past the guard. If closing MainForm raises this
    ''' event again, _isClosing makes the nested call return at once. The flag is cleared
    ''' afterwards, and also in the Catch.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If _isClosing Then Exit Sub
            _isClosing = True
            SaveSettings()
            ' Clears BotConfig.OptionsWindow so that it no longer refers to the form that is
            ' closing.
            BotConfig.OptionsWindow = Nothing
            ' When HideOnClose is on and the user closed this window, only this window closes;
            ' any other case closes MainForm as well.
            If SettingsManager.CurrentSettings.HideOnClose AndAlso e.CloseReason = CloseReason.UserClosing Then
            Else : My.Forms.MainForm.Close()
            End If
            _isClosing = False
        Catch ex As Exception
            _isClosing = False
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+W and F5 start a run, just as ActionButton does. The form sees these keys before
        ' the focused control because InitializeView sets KeyPreview.
        If (e.Control AndAlso e.KeyCode = Keys.W) Or e.KeyCode = Keys.F5 Then RunCaptures()
    End Sub

    ''' <summary>
    ''' Returns True when the form's top-left corner lies inside the working area of any screen,
    ''' with the edges inclusive. Only the corner is tested. With a working area of 0..1920 by
    ''' 0..1040, Left 1920 and Top 0 count as on screen even though the whole form lies to the
    ''' right.
    ''' </summary>
    Private Function IsOnScreen(ByRef target As Form) As Boolean
        Dim isVisible As Boolean = False
        For Each display As Screen In Screen.AllScreens
            If target.Left >= display.WorkingArea.Left AndAlso target.Top >= display.WorkingArea.Top AndAlso _
            target.Left <= display.WorkingArea.Right And target.Top <= display.WorkingArea.Bottom Then
                isVisible = True
                Exit For
            End If
        Next
        Return isVisible
    End Function

    Private Sub InitializeView()
        Try
            ' Log output is routed to InputText. The buffer is copied in before anything else is
            ' written, so messages logged before the form opened also appear.
            Log.SetTextBox(InputText)
            InputText.Text = Log.LogBuffer.ToString
            Log.Write(AppResources.Strings2.OptionsOpenedMessage, False)
            KeyPreview = True
            'Ensure Form is completely viewable
            Dim cursorScreen As Screen = Screen.FromPoint(Cursor.Position)
            ' Places the form in the bottom-right corner of the working area of the screen under
            ' the cursor. With a right edge of 1920, a bottom edge of 1040 and a 600x400 form, the
            ' location is (1320, 640).
            Me.Location = New Point(cursorScreen.WorkingArea.Right - Me.Width, cursorScreen.WorkingArea.Bottom - Me.Height)
            ' The designed size becomes the smallest size the user can shrink the form to.
            MinimumSize = Size
            LoadPositions()
            LoadOutputFiles()
            LoadHistoryFiles()
            ' The first scatter item and the last are selected as placeholders.
            ' LoadSettingsToControls later replaces both texts with the stored, validated values.
            ScatterMinPercentCombo.SelectedIndex = 0
            ScatterMaxPercentCombo.SelectedIndex = ScatterMaxPercentCombo.Items.Count - 1
            VersionLabel.Text = AppResources.Strings2.VersionPrefix & My.Application.Info.Version.Major & AppResources.Strings2.VersionSeparator & My.Application.Info.Version.Minor
            Me.CopyrightLabel.Text = My.Application.Info.Copyright
            If TrialManager.IsLicensed() Then
                BackgroundBotTrialLink.Visible = False
            Else : BackgroundBotTrialLink.Text = String.Format(AppResources.Strings2.TrialStatusFormat, TrialManager.ElapsedDays(), TrialManager.TrialLength(), TrialManager.WarningDays())
            End If
            ' The fourth tab is kept only when ShowLog is on.
            If Not SettingsManager.CurrentSettings.ShowLog Then MainTabs.TabPages.Remove(FourthTab)
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' A missing folder leaves the list empty.
    ''' </summary>
    Private Sub LoadOutputFiles()
        ' The list is cleared first, so that loading again does not add the names twice.
        ItemsList.Items.Clear()
        If Not Directory.Exists(BotConfig.BackgroundFolder) Then Return
        ' Subfolders are searched, but only bare file names are listed. Two files with the same
        ' name in different subfolders therefore appear as two identical entries.
        For Each filePath As String In Directory.GetFiles(BotConfig.BackgroundFolder, AppResources.Strings2.ImageSearchPattern, SearchOption.AllDirectories)
            ItemsList.Items.Add(Path.GetFileName(filePath))
        Next
        ' The first entry is selected so that the list has a current item. LoadSettingsToControls
        ' then sets its text to the stored border picture.
        If ItemsList.Items.Count > 0 Then ItemsList.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills InnerImageList from the same folder and pattern as LoadOutputFiles, so the canvas list
    ''' and the border list hold the same names.
    ''' </summary>
    Private Sub LoadHistoryFiles()
        InnerImageList.Items.Clear()
        If Not Directory.Exists(BotConfig.BackgroundFolder) Then Return
        For Each filePath As String In Directory.GetFiles(BotConfig.BackgroundFolder, AppResources.Strings2.ImageSearchPattern, SearchOption.AllDirectories)
            InnerImageList.Items.Add(Path.GetFileName(filePath))
        Next
        If InnerImageList.Items.Count > 0 Then InnerImageList.SelectedIndex = 0
    End Sub

    Private Sub LoadPositions()
        Dim table As PointTable = New PointTable
        ' The SortedDictionary yields its keys in ascending order, so the combo lists them from
        ' smallest to largest. Only the keys are used here; the points are ignored.
        Dim positions As SortedDictionary(Of Integer, Point) = table.CreatePointTable()
        ModeCombo.Items.Clear()
        For Each entry As KeyValuePair(Of Integer, Point) In positions
            Dim suffix As String = AppResources.Strings2.PositionSuffix
            ' Keys above 1 get the plural suffix as well. Key 1 gives "1" plus the suffix, and key
            ' 3 gives "3" plus the suffix and the plural suffix.
            If entry.Key > 1 Then suffix &= AppResources.Strings2.PluralSuffix
            ModeCombo.Items.Add(entry.Key & suffix)
        Next
    End Sub

    Private Sub LoadScreens()
        Try
            ' One entry is added per screen, numbered from 1 and sized from Bounds, the full
            ' screen rather than the working area. An entry's list position equals the screen's
            ' index in Screen.AllScreens and in the per-screen settings arrays.
            For screenIndex As Integer = 0 To Screen.AllScreens.Count - 1
                Dim display As Screen = Screen.AllScreens(screenIndex)
                Dim screenWidth As Integer = display.Bounds.Width
                Dim screenHeight As Integer = display.Bounds.Height
                ExcludeList.Items.Add(String.Format(AppResources.Strings2.ScreenDescriptionFormat, screenIndex + 1, screenWidth, screenHeight))
            Next
            ExcludeList.SelectedIndex = 0
            ' Records are loaded from the store only when none are in memory yet, so records added
            ' during this session are not replaced.
            If RecordStore._records.Count = 0 Then RecordStore.Load()
            ' If the store is still empty, a default record pointing at the user's Pictures folder
            ' is created and made the current gallery.
            If RecordStore._records.Count = 0 Then
                RecordStore.AddRecordWithRule(AppResources.Strings2.DefaultRecordName, Date.Now, Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), False)
                SettingsManager.CurrentSettings.GalleryName = AppResources.Strings2.DefaultRecordName
            End If
            For Each record As RecordStore.Record In RecordStore._records.Values
                SecondCombo.Items.Add(record.Name)
                ' Names are compared case-insensitively through ToUpper. The combo text is set to
                ' the stored GalleryName, in its stored spelling.
                If record.Name.ToUpper = SettingsManager.CurrentSettings.GalleryName.ToUpper Then SecondCombo.Text = SettingsManager.CurrentSettings.GalleryName
            Next
            ' When the settings' IsDirty flag is set, CenterFormPosition receives the form and its
            ' key, and may move it away from the corner spot chosen in InitializeView.
            If SettingsManager.CurrentSettings.IsDirty Then Call SettingsManager.CenterFormPosition(Me, AppResources.Strings2.OptionsFormKey, False)
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ScreenErrorSeparator & ex.Message, False)
        End Try
    End Sub

    Private Sub LoadSettingsToControls()
        Try
            If BotConfig.LogCalls Then Log.Write(Reflection.MethodBase.GetCurrentMethod().Name, False)
            ' _isDirty is True only while the controls are being filled; the Catch clears it as
            ' well, so a failure does not leave it set.
            _isDirty = True
            With SettingsManager.CurrentSettings
                ChangeBackgroundCheck.Checked = .TimedChange
                ' The stored unit must equal one of the three interval units exactly, and the
                ' interval must be above 0. Otherwise both fall back to the defaults. For example,
                ' IntervalUnit2 with a value of 0 jumps to UseDefaultInterval, and so does a unit
                ' that matches none of the three.
                If .TimeUnit = AppResources.Strings2.IntervalUnit1 Then
                    If .IntervalValue > 0 Then
                        ' NumericUpDown throws when Value lies outside its Minimum..Maximum range.
                        ' The Catch then ends the fill here, leaving the later controls unset.
                        FirstNumeric.Value = .IntervalValue
                        PrimaryCombo.Text = .TimeUnit
                    Else : GoTo UseDefaultInterval
                    End If
                ElseIf .TimeUnit = AppResources.Strings2.IntervalUnit2 Then
                    If .IntervalValue > 0 Then
                        FirstNumeric.Value = .IntervalValue
                        PrimaryCombo.Text = .TimeUnit
                    Else : GoTo UseDefaultInterval
                    End If
                ElseIf .TimeUnit = AppResources.Strings2.IntervalUnit3 Then
                    If .IntervalValue > 0 Then
                        FirstNumeric.Value = .IntervalValue
                        PrimaryCombo.Text = .TimeUnit
                    Else : GoTo UseDefaultInterval
                    End If
                Else
UseDefaultInterval:  FirstNumeric.Value = SettingsManager.DefaultSettings.IntervalValue
                    PrimaryCombo.Text = AppResources.Strings2.DefaultIntervalUnit
                End If
                ' The per-screen controls show the screen selected in ExcludeList, which is entry
                ' 0 right after LoadScreens.
                Dim screenIndex As Integer = ExcludeList.SelectedIndex
                LoadEntryControls(screenIndex)
                ' RunAtStart is taken from whether the startup entry exists, not from the stored
                ' value, so the checkbox reflects the actual system state.
                If BotConfig.HasStartupEntry() Then .RunAtStart = True Else .RunAtStart = False
                ' OptionSeven can only be checked while RunAtStart is on.
                If .RunAtStart Then OptionSeven.Checked = .StartMinimized Else OptionSeven.Checked = False
                ' Each scatter percentage must lie between the default ScatterMinPercent and the default
                ' ScatterMaxPercent and be a multiple of 5, or it is reset. With bounds of 10 and 90,
                ' a minimum of 47 becomes 10.
                If .ScatterMinPercent < SettingsManager.DefaultSettings.ScatterMinPercent Or .ScatterMinPercent > SettingsManager.DefaultSettings.ScatterMaxPercent Or .ScatterMinPercent Mod 5 <> 0 Then .ScatterMinPercent = SettingsManager.DefaultSettings.ScatterMinPercent
                ' The maximum follows the same rule, so 93 or 95 above a default maximum of 90
                ' resets to that default.
                If .ScatterMaxPercent < SettingsManager.DefaultSettings.ScatterMinPercent Or .ScatterMaxPercent > SettingsManager.DefaultSettings.ScatterMaxPercent Or .ScatterMaxPercent Mod 5 <> 0 Then .ScatterMaxPercent = SettingsManager.DefaultSettings.ScatterMaxPercent
                ' The minimum is kept no larger than the maximum; 80 and 20 become 20 and 80.
                If .ScatterMinPercent > .ScatterMaxPercent Then
                    Dim temp As Integer = .ScatterMinPercent
                    .ScatterMinPercent = .ScatterMaxPercent
                    .ScatterMaxPercent = temp
                End If
                OptionThree.Checked = .RunAtStart
                EncryptCheck.Checked = .ErrorReporter
                LimitInput.Value = .IdleSeconds
                CompressCheck.Checked = .ConfirmExit
                ShowHiddenCheck.Checked = .HighContrast
                CacheSizeText.Text = .SmallestSize
                EnableLogCheck.Checked = .LogPictures
                ConfirmCheck.Checked = .ReduceMotion
                UseProxyCheck.Checked = .ShowPreview
                ' The combos receive the values after validation and swapping, so what they show
                ' always passes the range, step and order checks.
                ScatterMinPercentCombo.Text = .ScatterMinPercent
                ScatterMaxPercentCombo.Text = .ScatterMaxPercent
                ShowLogCheck.Checked = .ShowLog
                OptionEight.Checked = .AutoHide
                OptionOne.Checked = .HideOnClose
                DoubleClickCheck.Checked = .DoubleClickChanges
                EnableCacheCheck.Checked = .DarkMode
                AutoRefreshCheck.Checked = .EnableHotkeys
                BorderColorRadio.Checked = .BorderIsColor
                BorderImageRadio.Checked = Not .BorderIsColor
                ' ItemsList.Text is passed ByRef. Visual Basic copies the assigned value back into
                ' the property when AssignValue returns, so the list text becomes BorderPicture.
                AssignValue(ItemsList.Text, .BorderPicture)
                SecondCaptionLabel.BackColor = .BorderColor
                LocalRadio.Checked = .BorderPictureTiled
                RemoteRadio.Checked = .BorderPictureStretched
                InnerColorRadio.Checked = .CanvasIsColor
                InnerImageRadio.Checked = Not .CanvasIsColor
                AssignValue(InnerImageList.Text, .CanvasPicture)
                FirstCaptionLabel.BackColor = .CanvasColor
                InnerImageTileRadio.Checked = .CanvasPictureTiled
                InnerImageStretchRadio.Checked = .CanvasPictureStretched
                BackgroundSameAsBorderCheck.Checked = .CanvasAsBorder
                OptionFive.Checked = .OuterLine
                ThirdNumeric.Value = .OuterLineWidth
                ThirdCaptionLabel.BackColor = .OuterLineLight
                FourthCaptionLabel.BackColor = .OuterLineDark
                OptionSix.Checked = .EdgeLines
                FourthNumeric.Value = .EdgeLineWidth
                ErrorLabel.BackColor = .EdgeLineLight
                WarningLabel.BackColor = .EdgeLineDark
                VerboseCheck.Checked = .CellOutlines
            End With
            _isDirty = False
        Catch ex As Exception
            _isDirty = False
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Copies element screenIndex of each per-screen array into the controls. The index must be
    ''' valid for every array. The group captions show the 1-based screen number, so index 0 is
    ''' shown as screen 1.
    ''' </summary>
    Private Sub LoadEntryControls(ByVal screenIndex As Integer)
        With SettingsManager.CurrentSettings
            MinSizeInput.Value = .Rows(screenIndex)
            MaxSizeInput.Value = .Columns(screenIndex)
            LoggingCheck.Checked = .Scattered(screenIndex)
            OptionFour.Checked = .Captions(screenIndex)
            ' This block has no Catch and an empty Finally, so an exception from the four border
            ' values still reaches the caller.
            Try
                ThreadCountInput.Value = .BorderLeft(screenIndex)
                PortInput.Value = .BorderTop(screenIndex)
                RetryCountInput.Value = .BorderRight(screenIndex)
                TimeoutInput.Value = .BorderBottom(screenIndex)
            Finally : End Try
            SecondNumeric.Value = .Spacing(screenIndex)
        End With
        ModeGroup.Text = AppResources.Strings2.ScreenSettingsPrefix & screenIndex + 1 & AppResources.Strings2.ScreenSettingsSuffix
        GeneralGroup.Text = AppResources.Strings2.ScreenLayoutPrefix & screenIndex + 1 & AppResources.Strings2.ScreenSettingsSuffix
    End Sub

    ''' <summary>
    ''' Because both parameters are ByRef, the assignment reaches the caller's variable or property,
    ''' not just a local copy.
    ''' </summary>
    Private Sub AssignValue(ByRef target As Object, ByRef source As Object)
        Try
            target = source
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of LoadSettingsToControls. Nothing is validated here; the range, step and unit
    ''' checks apply the next time the settings are loaded. HandleFormClosing and RunCaptures call
    ''' it so that CurrentSettings matches the controls.
    ''' </summary>
    Public Sub SaveSettings()
        Try
            If BotConfig.LogCalls Then Log.Write(Reflection.MethodBase.GetCurrentMethod().Name, False)
            With SettingsManager.CurrentSettings
                .TimedChange = ChangeBackgroundCheck.Checked
                ' Any text typed into the combo is stored. A unit that matches none of the three
                ' falls back to the default on the next load.
                .TimeUnit = PrimaryCombo.Text
                .IntervalValue = FirstNumeric.Value
                ' Only the selected screen's array elements are written; the other screens keep
                ' their stored values.
                Dim screenIndex As Integer = ExcludeList.SelectedIndex
                SaveEntryControls(screenIndex)
                .RunAtStart = OptionThree.Checked
                .StartMinimized = OptionSeven.Checked
                .ErrorReporter = EncryptCheck.Checked
                .IdleSeconds = LimitInput.Value
                .ConfirmExit = CompressCheck.Checked
                .HighContrast = ShowHiddenCheck.Checked
                .SmallestSize = CacheSizeText.Text
                .LogPictures = EnableLogCheck.Checked
                .ReduceMotion = ConfirmCheck.Checked
                .ShowPreview = UseProxyCheck.Checked
                ' The combo text is converted to the numeric property on assignment. Text that
                ' does not convert throws, and the Catch then leaves every later property unsaved.
                .ScatterMinPercent = ScatterMinPercentCombo.Text
                .ScatterMaxPercent = ScatterMaxPercentCombo.Text
                .ShowLog = ShowLogCheck.Checked
                .AutoHide = OptionEight.Checked
                .HideOnClose = OptionOne.Checked
                .DoubleClickChanges = DoubleClickCheck.Checked
                .DarkMode = EnableCacheCheck.Checked
                .EnableHotkeys = AutoRefreshCheck.Checked
                .BorderIsColor = BorderColorRadio.Checked
                .BorderPicture = ItemsList.Text
                .BorderColor = SecondCaptionLabel.BackColor
                .BorderPictureTiled = LocalRadio.Checked
                .BorderPictureStretched = RemoteRadio.Checked
                .CanvasIsColor = InnerColorRadio.Checked
                .CanvasPicture = InnerImageList.Text
                .CanvasColor = FirstCaptionLabel.BackColor
                .CanvasPictureTiled = InnerImageTileRadio.Checked
                .CanvasPictureStretched = InnerImageStretchRadio.Checked
                .CanvasAsBorder = BackgroundSameAsBorderCheck.Checked
                .OuterLine = OptionFive.Checked
                .OuterLineWidth = ThirdNumeric.Value
                .OuterLineLight = ThirdCaptionLabel.BackColor
                .OuterLineDark = FourthCaptionLabel.BackColor
                .EdgeLines = OptionSix.Checked
                .EdgeLineWidth = FourthNumeric.Value
                .EdgeLineLight = ErrorLabel.BackColor
                .EdgeLineDark = WarningLabel.BackColor
                .CellOutlines = VerboseCheck.Checked
            End With
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the controls back into element screenIndex of each per-screen array, the reverse of
    ''' LoadEntryControls.
    ''' </summary>
    Private Sub SaveEntryControls(ByVal screenIndex As Integer)
        With SettingsManager.CurrentSettings
            .Rows(screenIndex) = MinSizeInput.Value
            .Columns(screenIndex) = MaxSizeInput.Value
            .Scattered(screenIndex) = LoggingCheck.Checked
            .Captions(screenIndex) = OptionFour.Checked
            .BorderLeft(screenIndex) = ThreadCountInput.Value
            .BorderTop(screenIndex) = PortInput.Value
            .BorderRight(screenIndex) = RetryCountInput.Value
            .BorderBottom(screenIndex) = TimeoutInput.Value
            .Spacing(screenIndex) = SecondNumeric.Value
        End With
    End Sub

    Public Sub UpdateFileLabels()
        ' PictureIndex -1 means no sample is current; any other value must be a valid index into
        ' SamplePaths.
        If SettingsManager.CurrentSettings.PictureIndex > -1 Then
            ' Shows the current index against the highest index. With 5 paths and PictureIndex 2,
            ' that is 2 and 4.
            NetworkLabel.Text = AppResources.Strings2.SampleCountPrefix & SettingsManager.CurrentSettings.PictureIndex.ToString(AppResources.Strings2.CountFormat) & AppResources.Strings2.SampleCountSeparator & (SampleLoader.SamplePaths.Count - 1).ToString(AppResources.Strings2.CountFormat)
            ' Only the file name is shown, without its folder.
            UserLabel.Text = Path.GetFileName(SampleLoader.SamplePaths(SettingsManager.CurrentSettings.PictureIndex))
        Else
            NetworkLabel.Text = AppResources.Strings2.EmptyText
            UserLabel.Text = AppResources.Strings2.EmptyText
        End If
        ' Forces an immediate repaint, so the labels update even while the UI thread is busy, for
        ' example during the change loop in RunCaptures.
        NetworkLabel.Refresh()
        UserLabel.Refresh()
    End Sub

    Private Sub HandleStartClick(ByVal sender As Object, ByVal e As EventArgs) Handles ActionButton.Click
        RunCaptures()
    End Sub

    Private Sub RunCaptures()
        Try
            ' Stops the automatic cycle timer before anything else, even if the method then
            ' returns because a run is already in progress.
            If My.Forms.MainForm.CycleTimer.Enabled Then My.Forms.MainForm.CycleTimer.Enabled = False
            ' ActionButton stays disabled from the start of the loop until the run ends, so a
            ' second Ctrl+W, F5 or click during a run returns here.
            If Not ActionButton.Enabled Then Exit Sub
            _isCapturing = True
            Dim runCount As Integer = 1
            ' Holding Ctrl asks for a run count from 1 to 100. Input that is not numeric keeps the
            ' count at 1. Val returns a Double, which is rounded on conversion, so "2.7" gives 3
            ' runs. "0" or "101" shows a warning and skips to SkipRun without changing anything.
            If My.Computer.Keyboard.CtrlKeyDown Then
                Dim input As String
                input = InputBox(AppResources.Strings2.RunCountPrompt, AppResources.Strings2.RunCountTitle, AppResources.Strings2.RunCountDefault, -1, -1)
                If IsNumeric(input) Then
                    runCount = Val(input)
                    If runCount < 1 Or runCount > 100 Then
                        MsgBox(AppResources.Strings2.RunCountOutOfRange, MsgBoxStyle.Exclamation)
                        GoTo SkipRun
                    End If
                End If
            End If
            ActionButton.Enabled = False
            ' Lets the disabled button repaint before the loop keeps the UI thread busy.
            Application.DoEvents()
            My.Forms.MainForm.PauseCycle()
            ' Saves the controls first, so CurrentSettings matches what the form shows before the
            ' backgrounds are changed.
            SaveSettings()
            For runIndex As Integer = 1 To runCount
                My.Forms.MainForm.ChangeBackground(False)
            Next
' Both the completed path and the out-of-range path end here, resuming the cycle and re-enabling
' the button.
SkipRun:    My.Forms.MainForm.ResumeCycle()
            ActionButton.Enabled = True
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.ResumeCycle()
            ActionButton.Enabled = True
        Finally
            ' Runs on every exit, including the early Exit Sub above, so _isCapturing is never
            ' left True.
            _isCapturing = False
        End Try
    End Sub

    ''' <summary>
    ''' Six colour swatches share this handler. A left click edits the swatch's colour in
    ''' ColorPicker, and any other button resets it to its DefaultSettings colour, matched by
    ''' control name. ApplyImageSettings runs afterwards in both cases, also when the dialog was
    ''' cancelled and nothing changed.
    ''' </summary>
    Private Sub HandleSwatchClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles SecondCaptionLabel.MouseClick, FirstCaptionLabel.MouseClick, ThirdCaptionLabel.MouseClick, FourthCaptionLabel.MouseClick, ErrorLabel.MouseClick, WarningLabel.MouseClick
        Try
            If e.Button = MouseButtons.Left Then
                Dim swatch As Label = sender
                ColorPicker.Color = swatch.BackColor
                ColorPicker.FullOpen = True
                ColorPicker.AnyColor = True
                ColorPicker.SolidColorOnly = False
                ' ColorDialog.CustomColors expects Win32 colour values, hence the
                ' ColorTranslator.ToWin32 conversion.
                ColorPicker.CustomColors = New Integer() {ColorTranslator.ToWin32(Color.FromArgb(0, 50, 75)),
                                                ColorTranslator.ToWin32(Color.FromArgb(0, 100, 150)),
                                                ColorTranslator.ToWin32(Color.FromArgb(40, 80, 40))}
                If ColorPicker.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then swatch.BackColor = ColorPicker.Color
            Else
                Dim swatch As Label = sender
                Select Case swatch.Name
                    Case SecondCaptionLabel.Name : SecondCaptionLabel.BackColor = SettingsManager.DefaultSettings.BorderColor
                    Case FirstCaptionLabel.Name : FirstCaptionLabel.BackColor = SettingsManager.DefaultSettings.CanvasColor
                    Case ErrorLabel.Name : ErrorLabel.BackColor = SettingsManager.DefaultSettings.EdgeLineLight
                    Case WarningLabel.Name : WarningLabel.BackColor = SettingsManager.DefaultSettings.EdgeLineDark
                    Case ThirdCaptionLabel.Name : ThirdCaptionLabel.BackColor = SettingsManager.DefaultSettings.OuterLineLight
                    Case FourthCaptionLabel.Name : FourthCaptionLabel.BackColor = SettingsManager.DefaultSettings.OuterLineDark
                End Select
            End If
            ApplyImageSettings()
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    Private Sub SyncBackColor(ByVal sender As Object, ByVal e As EventArgs) Handles CopyInnerColorLabel.Click
        ' Copies the border colour swatch into the canvas colour swatch; the value reaches
        ' CurrentSettings only when SaveSettings runs.
        FirstCaptionLabel.BackColor = SecondCaptionLabel.BackColor
    End Sub

    Private Sub HandleTabChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MainTabs.SelectedIndexChanged
        Try
            ' Stops the cycle timer on every tab change, whichever tab was chosen.
            If My.Forms.MainForm.CycleTimer.Enabled Then My.Forms.MainForm.CycleTimer.Enabled = False
            Dim tabName As String = MainTabs.SelectedTab.Name
            Select Case tabName
                ' On the log tab, focuses InputText and scrolls it to its caret.
                Case FourthTab.Name : InputText.Focus() : InputText.ScrollToCaret()
                Case SixthTab.Name :
            End Select
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    Private Sub HandleAddFolderClick(ByVal sender As Object, ByVal e As EventArgs) Handles ApplyButton.Click
        Try
            My.Forms.MainForm.PauseCycle()
            ' The dialog's result is not used here. RecordStore._changed is set either way, and
            ' the main cycle resumes after the dialog closes.
            Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Add)
            If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            End If
            End Using
            RecordStore._changed = True
            My.Forms.MainForm.ResumeCycle()
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.ResumeCycle()
        End Try
    End Sub

    Private Sub HandleOpenClick(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click
        Try
            My.Forms.MainForm.PauseCycle()
            ' Opens the folder dialog in Idle mode. As with the add button, the result is not used
            ' and the store is marked changed either way.
            Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Idle)
            If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            End If
            End Using
            RecordStore._changed = True
            My.Forms.MainForm.ResumeCycle()
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.ResumeCycle()
        End Try
    End Sub

    Private Sub HandlePlaceholderClick(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Chooses the dialog mode from what the selected item's text names. An existing folder opens
    ''' in Edit mode with the subfolder flag from the second column. An existing file opens in
    ''' Closed mode with the flag off. A missing path opens the dialog with an error message: the
    ''' file-not-found message when its extension appears in ImageExtensions, and the
    ''' folder-not-found message otherwise.
    ''' </summary>
    Private Sub HandleListOpen(ByVal sender As Object, ByVal e As EventArgs) Handles ItemList.DoubleClick
        Try
            If ItemList.SelectedItems.Count > 0 Then
                Dim itemPath As String = ItemList.SelectedItems(0).Text
                If Directory.Exists(itemPath) Then
                    My.Forms.MainForm.PauseCycle()
                    Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Edit)
                    dialog.FolderTextBox.Text = itemPath
                    ' CBool needs the second column to hold text it can convert, such as "True" or
                    ' "False". Other text throws, and the Catch then resumes the cycle.
                    dialog.IncludeSubFoldersCheckBox.Checked = CBool(ItemList.SelectedItems(0).SubItems(1).Text)
                    dialog.ShowDialog(Me)
                    End Using
                    My.Forms.MainForm.ResumeCycle()
                ElseIf File.Exists(itemPath) Then
                    My.Forms.MainForm.PauseCycle()
                    Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Closed)
                    dialog.FolderTextBox.Text = itemPath
                    dialog.IncludeSubFoldersCheckBox.Checked = False
                    dialog.ShowDialog(Me)
                    End Using
                    My.Forms.MainForm.ResumeCycle()
                Else
                    ' The extension is found by an ordinal, case-sensitive substring search of
                    ' ImageExtensions. A missing "C:\a\b.jpg" therefore gets the file message only
                    ' if ".jpg" appears in that string with the same case.
                    If Path.GetExtension(itemPath) <> AppResources.Strings2.EmptyText AndAlso _
                    AppResources.Strings2.ImageExtensions.IndexOf(Path.GetExtension(itemPath), StringComparison.Ordinal) > -1 Then
                        My.Forms.MainForm.PauseCycle()
                        Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Closed)
                        dialog.FolderTextBox.Text = itemPath
                        dialog.IncludeSubFoldersCheckBox.Checked = False
                        dialog.ErrorLabel.Text = AppResources.Strings2.FileNotFoundMessage
                        dialog.ErrorLabel.Visible = True
                        dialog.ShowDialog(Me)
                        End Using
                        My.Forms.MainForm.ResumeCycle()
                    Else
                        My.Forms.MainForm.PauseCycle()
                        Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Edit)
                        dialog.FolderTextBox.Text = itemPath
                        dialog.IncludeSubFoldersCheckBox.Checked = CBool(ItemList.SelectedItems(0).SubItems(1).Text)
                        dialog.ErrorLabel.Text = AppResources.Strings2.FolderNotFoundMessage
                        dialog.ErrorLabel.Visible = True
                        dialog.ShowDialog(Me)
                        End Using
                        My.Forms.MainForm.ResumeCycle()
                    End If
                End If
            End If
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.ResumeCycle()
        End Try
    End Sub

    Private Sub HandleRemoveFolderClick(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton.Click
        Try
            ' When nothing is selected and the list holds exactly one item, that item is selected,
            ' so it can be removed without clicking it first.
            If ItemList.SelectedItems.Count = 0 And ItemList.Items.Count = 1 Then ItemList.Items(0).Selected = True
            If ItemList.SelectedItems.Count > 0 Then
                My.Forms.MainForm.PauseCycle()
                Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Remove)
                dialog.FolderTextBox.Text = ItemList.SelectedItems(0).Text
                dialog.IncludeSubFoldersCheckBox.Checked = CBool(ItemList.SelectedItems(0).SubItems(1).Text)
                ' The mode is set again after construction to the same Remove value passed to the
                ' constructor.
                dialog.Mode = FolderDialog.FolderDialogMode.Remove
                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                End If
                End Using
                My.Forms.MainForm.ResumeCycle()
            Else
                MsgBox(AppResources.Strings2.NoItemSelectedMessage, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.ResumeCycle()
        End Try
    End Sub


    ''' <summary>
    ''' A non-empty name from the dialog becomes the current gallery. A new name is added to both
    ''' the combo and RecordStore; an existing one is only selected. The store is marked changed on
    ''' OK even when the name is empty.
    ''' </summary>
    Private Sub HandleNewGalleryClick(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        Try
            My.Forms.MainForm.PauseCycle()
            Using dialog As FolderDialog = New FolderDialog(FolderDialog.FolderDialogMode.Confirm)
                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim recordName As String = dialog.FolderTextBox.Text
                    If recordName <> AppResources.Strings2.EmptyText Then
                        ' Items.Contains compares the strings exactly, so a name that differs from
                        ' an existing one only in case is added as a new gallery. LoadScreens, by
                        ' contrast, matches the current gallery name ignoring case.
                        If Not SecondCombo.Items.Contains(recordName) Then
                            SecondCombo.Items.Add(recordName)
                            RecordStore.AddRecord(recordName)
                            SecondCombo.Text = recordName
                        Else
                            SecondCombo.Text = recordName
                        End If
                    End If
                    RecordStore._changed = True
                End If
            End Using
            My.Forms.MainForm.ResumeCycle()
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.ResumeCycle()
        End Try
    End Sub

End Class
