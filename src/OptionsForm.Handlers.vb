' Event handlers for the options window cover gallery management, the startup flags, helpers for
' the numeric boxes, and the border and canvas preview pictures. The gallery dialogs, the path
' filter dialog and the settings reset pause the main form's timer and restart it afterward, and
' they also restart it from their catch blocks so a failure does not leave it stopped. Edits go
' into SettingsManager.CurrentSettings, and gallery edits also go into RecordStore, whose _changed
' flag is raised after each rename or delete. While the _isInitialized or _isDirty flag is set,
' several handlers skip their side effects, and most preview-related events lead to
' ApplyImageSettings. Most handlers catch exceptions and log them with the current method name.
Imports System.IO

Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Galleries"

    ''' <summary>
    ''' Renames the selected gallery through the dialog, which receives the current name. The change
    ''' reaches RecordStore.RenameRecord only when the trimmed new name is non-empty and differs
    ''' from the current one. Cancelling, keeping the same name or clearing it ends without any
    ''' message. On success the combo entry is replaced in place rather than re-added, so the
    ''' selected index stays the same.
    ''' </summary>
    Private Sub RenameGallery(ByVal sender As Object, ByVal e As EventArgs) Handles GalleryRenameButton.Click

        Try

            If SecondCombo.Items.Count = 0 Then Return

            ' The timer is stopped only after the empty-list check, so an empty list returns
            ' without pausing or restarting it.
            My.Forms.MainForm.StopTimer()

            Using dialog As New FolderDialog(FolderDialog.FolderDialogMode.Copy, SecondCombo.Text)

                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    Dim newName As String = dialog.FolderTextBox().Text.Trim()

                    If SecondCombo.Text <> newName Then

                        If newName <> AppResources.Strings2.EmptyString Then

                            ' If RenameRecord returns False, the combo and the entry list stay
                            ' unchanged and the message shows the attempted name appended.
                            If RecordStore.RenameRecord(SecondCombo.Text, newName) Then
                                SecondCombo.Items.Item(SecondCombo.SelectedIndex) = newName
                                ' LoadEntries also writes the new name into
                                ' CurrentSettings.GalleryName, so the selected-gallery setting
                                ' follows the rename.
                                LoadEntries(newName)
                                RecordStore._changed = True

                            Else

                                MessageBox.Show(AppResources.Strings2.RenameFailedMessage + newName,
                                                AppResources.Strings2.AppName,
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)

                            End If
                        End If

                    End If
                End If

            End Using

            ' Runs after the Using block has disposed the dialog, whether or not the user
            ' confirmed.
            My.Forms.MainForm.StartTimer()

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.StartTimer()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected gallery once the dialog is confirmed. The last remaining gallery can
    ''' never be deleted, so the combo always keeps at least one item.
    ''' </summary>
    Private Sub DeleteGallery(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click

        Try

            If SecondCombo.Items.Count = 0 Then Return

            ' Refusing to delete the only gallery keeps the SelectedIndex = 0 assignment below
            ' valid.
            If SecondCombo.Items.Count = 1 Then
                MsgBox(AppResources.Strings2.CannotDeleteLastMessage, MsgBoxStyle.Exclamation)
                Return
            End If

            My.Forms.MainForm.StopTimer()

            Using dialog As New FolderDialog(FolderDialog.FolderDialogMode.Failed, SecondCombo.Text)

                If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    ' The record is removed from the store before the combo item. If RemoveRecord
                    ' throws, the combo still lists the gallery and the catch restarts the timer.
                    RecordStore.RemoveRecord(SecondCombo.Text)
                    SecondCombo.Items.Remove(SecondCombo.SelectedItem)
                    ' When the index actually changes, this raises SelectedIndexChanged, so
                    ' OnGallerySelected loads the rules of the gallery that is now first.
                    SecondCombo.SelectedIndex = 0

                    RecordStore._changed = True

                End If

            End Using

            My.Forms.MainForm.StartTimer()

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.StartTimer()
        End Try

    End Sub

    ''' <summary>
    ''' Resets all settings, using the default confirm argument.
    ''' </summary>
    Private Sub OnResetClick(ByVal sender As Object, ByVal e As EventArgs) Handles LogApplyButton.Click
        ResetSettings()
    End Sub

    ''' <summary>
    ''' Asks first, with the second button (No) as the default, so pressing Enter does not reset.
    ''' Only a Yes stops the timer, deletes the stored entry, reloads the settings and refreshes the
    ''' controls.
    ''' </summary>
    Private Sub ResetSettings(Optional ByVal confirm As Boolean = True)

        Try

            If MessageBox.Show(AppResources.Strings2.ResetConfirmMessage,
                              AppResources.Strings2.ResetConfirmTitle,
                              MessageBoxButtons.YesNo,
                              MessageBoxIcon.Question,
                              MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                My.Forms.MainForm.StopTimer()

                Using store As New SettingsStore
                    ' Deletes the entry named AppName under SettingsKeyPath. The Using block
                    ' disposes the store before LoadSettings runs.
                    store.DeleteEntry(AppResources.Strings2.SettingsKeyPath, AppResources.Strings2.AppName)
                End Using

                ' The reload must come before LoadSettingsToControls, which copies the reloaded
                ' values onto the form; in the opposite order the form would show the old values.
                SettingsManager.LoadSettings(True)
                LoadSettingsToControls()
                My.Forms.MainForm.StartTimer()

            End If


        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            ' StartTimer runs here even when the failure happened before StopTimer, for example in
            ' the message box.
            My.Forms.MainForm.StartTimer()
        End Try

    End Sub

#End Region

#Region "Form controls: Options"

    ''' <summary>
    ''' The flag is stored on every change, but the startup entry is rewritten only when
    ''' _isInitialized is False. RunAtStart and StartMinimized are always passed together, so the
    ''' entry reflects both current values.
    ''' </summary>
    Private Sub OnRunAtStartChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptionThree.CheckedChanged

        Try

            SettingsManager.CurrentSettings.RunAtStart = OptionThree.Checked
            If _isInitialized Then Return

            BotConfig.UpdateStartupEntry(SettingsManager.CurrentSettings.RunAtStart, SettingsManager.CurrentSettings.StartMinimized)

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try

    End Sub

#End Region

#Region "Form controls: Desktop"

    ''' <summary>
    ''' Mirrors OnRunAtStartChanged and passes the same pair, so toggling either checkbox rewrites
    ''' the one startup entry with both current values.
    ''' </summary>
    Private Sub OnStartMinimizedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptionSeven.CheckedChanged

        Try

            SettingsManager.CurrentSettings.StartMinimized = OptionSeven.Checked
            If _isInitialized Then Return

            BotConfig.UpdateStartupEntry(SettingsManager.CurrentSettings.RunAtStart, SettingsManager.CurrentSettings.StartMinimized)

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try

    End Sub

    ''' <summary>
    ''' A change to index -1 leaves SelectedItem as Nothing and is ignored.
    ''' </summary>
    Private Sub OnGallerySelected(ByVal sender As Object, ByVal e As EventArgs) Handles SecondCombo.SelectedIndexChanged
        If SecondCombo.SelectedItem Is Nothing Then Return

        LoadEntries(SecondCombo.Text)

    End Sub

    ''' <summary>
    ''' Rebuilds ItemList from the named record. GalleryName is set before the lookup, so it changes
    ''' even when no record is found; in that case the list stays empty and the miss is logged.
    ''' </summary>
    Private Sub LoadEntries(ByVal recordName As String)

        Try

            SettingsManager.CurrentSettings.GalleryName = recordName
            ItemList.Items.Clear()
            Dim foundRecord As RecordStore.Record = RecordStore.FindRecord(recordName)

            If foundRecord Is Nothing Then
                Log.Write(AppResources.Strings2.RecordNotFoundMessage + recordName)
            Else

                ' Each rule becomes one row: its name in the main column and Enabled converted by
                ' CStr (for example "True" or "False") in the first subitem.
                For Each entryRule As RecordStore.Record.Rule In foundRecord.Rules
                    Dim item As New ListViewItem
                    item.Text = entryRule.Name
                    item.SubItems.Add(CStr(entryRule.Enabled))

                    ItemList.Items.Add(item)
                Next

            End If


        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try

    End Sub

    ''' <summary>
    ''' Shows PathFilterForm modally while the timer is paused. The Using block disposes the form
    ''' once the dialog closes.
    ''' </summary>
    Private Sub OpenWordsDialog(ByVal sender As Object, ByVal e As EventArgs) Handles HelpButton.Click

        Try

            My.Forms.MainForm.StopTimer()

            Using dialog As New PathFilterForm

            dialog.ShowDialog(Me)
            End Using
            My.Forms.MainForm.StartTimer()

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            My.Forms.MainForm.StartTimer()
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the back colors of ThirdCaptionLabel and FourthCaptionLabel through a temporary value,
    ''' so a second click restores them.
    ''' </summary>
    Private Sub SwapFirstColors(ByVal sender As Object, ByVal e As EventArgs) Handles HintValueLabel.Click

        Dim swapColor As Color = ThirdCaptionLabel.BackColor

        ThirdCaptionLabel.BackColor = FourthCaptionLabel.BackColor
        FourthCaptionLabel.BackColor = swapColor

    End Sub

    ''' <summary>
    ''' Does the same swap for ErrorLabel and WarningLabel.
    ''' </summary>
    Private Sub SwapSecondColors(ByVal sender As Object, ByVal e As EventArgs) Handles DescriptionLabel.Click

        Dim swapColor As Color = ErrorLabel.BackColor

        ErrorLabel.BackColor = WarningLabel.BackColor
        WarningLabel.BackColor = swapColor

    End Sub

    ''' <summary>
    ''' The form's SaveSettings runs before the manager's SaveSettings. If the first one throws, the
    ''' second is skipped and the error is only logged.
    ''' </summary>
    Private Sub OnSaveClick(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click

        Try
            SaveSettings()
            SettingsManager.SaveSettings()

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the form between fully opaque and 0.6 opacity. Select Case compares exact values, so
    ''' any other opacity leaves the form unchanged.
    ''' </summary>
    Private Sub ToggleOpacity(ByVal sender As Object, ByVal e As EventArgs) Handles WhatsNewButton.Click

        Select Case Me.Opacity
            Case 1
                Me.Opacity = 0.6
            Case 0.6
                Me.Opacity = 1
        End Select

    End Sub

    ''' <summary>
    ''' Fills two pairs of numeric boxes from the primary screen. innerWidth is the working width
    ''' minus 520, so the horizontal margin is 520 \ 2 + 1 = 261 for any width. For example, a width
    ''' of 1920 gives an innerWidth of 1400 and a margin of 261.
    ''' </summary>
    Private Sub CenterNumericBoxes(ByVal sender As Object, ByVal e As EventArgs) Handles ToggleButton.Click
        Try

            Dim innerWidth As Integer = Screen.PrimaryScreen.WorkingArea.Width - 520
            Dim horizontalMargin As Integer = (Screen.PrimaryScreen.WorkingArea.Width - innerWidth) \ 2 + 1

            ' Assigning a Value outside a NumericUpDown's Minimum to Maximum range throws
            ' ArgumentOutOfRangeException. The catch logs it, and boxes after the failing one keep
            ' their old values.
            GetThreadCountInput().Value = horizontalMargin
            GetRetryCountInput().Value = horizontalMargin

            ' Subtracting twice the height outside the working area makes the vertical margin
            ' equal that difference plus 1. For example, bounds of 1080 and a working height of
            ' 1040 give an innerHeight of 1000 and a margin of 80 \ 2 + 1 = 41.
            Dim innerHeight As Integer = Screen.PrimaryScreen.Bounds.Height - ((Screen.PrimaryScreen.Bounds.Height - Screen.PrimaryScreen.WorkingArea.Height) * 2)
            Dim verticalMargin As Integer = (Screen.PrimaryScreen.Bounds.Height - innerHeight) \ 2 + 1

            GetPortInput().Value = verticalMargin
            GetTimeoutInput().Value = verticalMargin

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
        End Try

    End Sub

    ''' <summary>
    ''' Shared Enter handler for four numeric boxes. It selects from the start a length equal to
    ''' Value.ToString, so typing replaces the number.
    ''' </summary>
    Private Sub SelectAllOnEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ThreadCountInput.Enter, PortInput.Enter, RetryCountInput.Enter, TimeoutInput.Enter
        Dim box As NumericUpDown = DirectCast(sender, NumericUpDown)
        box.Select(0, box.Value.ToString.Length)
    End Sub

    ''' <summary>
    ''' Applies a chosen size preset to the min and max inputs. The unit and separator text are
    ''' removed, and PointTable.TryGetPoint fills the width and height from what remains.
    ''' </summary>
    Private Sub ParseSizeText(ByVal sender As Object, ByVal e As EventArgs) Handles ModeCombo.SelectedIndexChanged

        If GetModeCombo().Text = AppResources.Strings2.EmptyString Then Return

        Dim sizeText As String = GetModeCombo().Text.Replace(AppResources.Strings2.SizeUnitText, AppResources.Strings2.EmptyString).Replace(AppResources.Strings2.SizeSeparatorText, AppResources.Strings2.EmptyString)
        Dim parsedWidth, parsedHeight As Integer

        Using table As New PointTable
            table.TryGetPoint(sizeText, parsedWidth, parsedHeight)
        End Using

        ' The values are applied only when each lies inside its own box's range; otherwise neither
        ' box changes. Values left at their initial 0 are applied only when 0 is allowed in both
        ' boxes.
        If parsedWidth >= GetMinSizeInput().Minimum AndAlso parsedWidth <= GetMinSizeInput().Maximum AndAlso parsedHeight >= GetMaxSizeInput().Minimum AndAlso parsedHeight <= GetMaxSizeInput().Maximum Then
            GetMinSizeInput().Value = parsedWidth
            GetMaxSizeInput().Value = parsedHeight
        End If

        ' Clearing the selection lets the same preset be picked again. The resulting
        ' SelectedIndexChanged re-enters this handler, and the empty-text check at the top ends
        ' that call once the text is cleared.
        GetModeCombo().SelectedIndex = -1
        ActionButton.Focus()

    End Sub

    ''' <summary>
    ''' SecondNumeric is enabled only while LoggingCheck is unchecked.
    ''' </summary>
    Private Sub SetEnabledFromCheckbox(ByVal sender As Object, ByVal e As EventArgs) Handles LoggingCheck.CheckedChanged

        SecondNumeric.Enabled = Not GetLoggingCheck().Checked

    End Sub

    ''' <summary>
    ''' Redraws the previews; the Boolean result of ApplyImageSettings is ignored.
    ''' </summary>
    Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As EventArgs)

        ApplyImageSettings()

    End Sub

    ''' <summary>
    ''' Selects the whole text on entry, so typing replaces it; the next three handlers do the same
    ''' for their boxes.
    ''' </summary>
    Private Sub SelectFirstTextOnFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FirstNumeric.Enter

        FirstNumeric.Select(0, FirstNumeric.Text.Length)

    End Sub

    Private Sub SelectMinimumOnFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MinSizeInput.Enter

        GetMinSizeInput().Select(0, GetMinSizeInput().Text.Length)

    End Sub

    Private Sub SelectMaximumOnFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MaxSizeInput.Enter

        GetMaxSizeInput().Select(0, GetMaxSizeInput().Text.Length)

    End Sub

    Private Sub SelectSecondTextOnFocus(ByVal sender As Object, ByVal e As EventArgs) Handles SecondNumeric.Enter

        SecondNumeric.Select(0, SecondNumeric.Text.Length)

    End Sub

    ''' <summary>
    ''' Before loading the newly selected index, saves the controls of the previous one; a
    ''' _lastTabIndex of -1 means there is nothing to save. The index is recorded even while
    ''' _isInitialized is set, so the first later change saves under the right index.
    ''' </summary>
    Private Sub OnScreenSelected(ByVal sender As Object, ByVal e As EventArgs) Handles ExcludeList.SelectedIndexChanged

        If _isInitialized = False Then
            If _lastTabIndex <> -1 Then SaveEntryControls(_lastTabIndex)
            LoadEntryControls(GetExcludeList().SelectedIndex)

        End If

        _lastTabIndex = GetExcludeList().SelectedIndex

    End Sub

    ''' <summary>
    ''' Updates the border preview and, unless the background matches the border, the background
    ''' preview, based on the radios and lists. Returns True early while _isInitialized is set, True
    ''' after an update, and False when an exception was logged.
    ''' </summary>
    Private Function ApplyImageSettings() As Boolean

        Try

            If _isInitialized Then Return True

            ' Color mode clears the image and shows SecondCaptionLabel's back color as the fill.
            If GetBorderColorRadio().Checked Then
                GetPreviewPicture().Image = Nothing
                GetPreviewPicture().BackColor = SecondCaptionLabel.BackColor
            Else
                Dim borderImagePath As String = GetItemsList().Text

                ' Both branches use StretchImage for the loaded image. Only BackgroundImageLayout
                ' differs: Stretch while RemoteRadio is checked, Tile otherwise.
                If GetRemoteRadio().Checked Then
                    GetPreviewPicture().SizeMode = PictureBoxSizeMode.StretchImage
                    GetPreviewPicture().BackgroundImageLayout = ImageLayout.Stretch
                Else
                    GetPreviewPicture().SizeMode = PictureBoxSizeMode.StretchImage
                    GetPreviewPicture().BackgroundImageLayout = ImageLayout.Tile
                End If

                ' A name that is not an existing path as given is treated as relative to
                ' BackgroundFolder, so a bare file name from the list is looked up there.
                ' Path.Combine returns the second argument unchanged when it is rooted.
                If Not (IO.File.Exists(borderImagePath)) Then borderImagePath = Path.Combine(BotConfig.BackgroundFolder, borderImagePath)

                ' The setting changes only when the file exists. It stores the list text rather
                ' than the resolved path, so a bare name stays a bare name.
                If IO.File.Exists(borderImagePath) Then
                    GetPreviewPicture().Load(borderImagePath)
                    SettingsManager.CurrentSettings.BorderPicture = GetItemsList().Text
                End If
            End If

            ' When the checkbox is checked, the background picture is left as it is and is hidden
            ' below.
            If Not GetBackgroundSameAsBorderCheck().Checked Then

                If GetInnerColorRadio().Checked Then
                    GetBackgroundPicture().Image = Nothing
                    GetBackgroundPicture().BackColor = FirstCaptionLabel.BackColor
                Else
                    Dim innerImagePath As String = GetInnerImageList().Text

                    If GetRemoteRadio().Checked Then
                        GetBackgroundPicture().SizeMode = PictureBoxSizeMode.StretchImage
                        GetBackgroundPicture().BackgroundImageLayout = ImageLayout.Stretch
                    Else
                        GetBackgroundPicture().SizeMode = PictureBoxSizeMode.StretchImage
                        GetBackgroundPicture().BackgroundImageLayout = ImageLayout.Tile
                    End If

                    If Not (IO.File.Exists(innerImagePath)) Then innerImagePath = Path.Combine(BotConfig.BackgroundFolder, innerImagePath)

                    If IO.File.Exists(innerImagePath) Then
                        GetBackgroundPicture().Load(innerImagePath)
                        SettingsManager.CurrentSettings.CanvasPicture = GetInnerImageList().Text
                    End If
                End If
            End If

            ' Every call that gets past the _isInitialized check sets these seven controls from
            ' the checkbox, even when neither picture was reloaded.
            GetBackgroundPicture().Visible = Not GetBackgroundSameAsBorderCheck().Checked
            GetInnerColorRadio().Visible = Not GetBackgroundSameAsBorderCheck().Checked
            FirstCaptionLabel.Visible = Not GetBackgroundSameAsBorderCheck().Checked
            GetCopyInnerColorLabel().Visible = Not GetBackgroundSameAsBorderCheck().Checked
            GetInnerImageRadio().Visible = Not GetBackgroundSameAsBorderCheck().Checked
            GetBackgroundTileStretchGroup().Visible = Not GetBackgroundSameAsBorderCheck().Checked
            GetInnerImageList().Visible = Not GetBackgroundSameAsBorderCheck().Checked

            Return True

        Catch ex As System.Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.ErrorSeparator & ex.Message, False)
            Return False
        End Try

    End Function

#Region "Controls: Desktop"

    ''' <summary>
    ''' This handler and the ones after it only call ApplyImageSettings, so any change to a mode,
    ''' list, layout or checkbox redraws the previews.
    ''' </summary>
    Private Sub OnBackgroundModeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BorderColorRadio.CheckedChanged, BorderImageRadio.CheckedChanged
        ApplyImageSettings()
    End Sub

    Private Sub OnBackgroundPathChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ItemsList.SelectedIndexChanged
        ApplyImageSettings()
    End Sub

    Private Sub OnLayoutChanged(ByVal sender As Object, ByVal e As EventArgs) Handles InnerImageTileRadio.CheckedChanged, InnerImageStretchRadio.CheckedChanged

        ApplyImageSettings()
    End Sub

    Private Sub OnPreviewChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BackgroundSameAsBorderCheck.CheckedChanged

        ApplyImageSettings()
    End Sub

    Private Sub OnStretchChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RemoteRadio.CheckedChanged


        ApplyImageSettings()
    End Sub

    Private Sub OnTileChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LocalRadio.CheckedChanged

        ApplyImageSettings()
    End Sub

    Private Sub OnImageFileChanged(ByVal sender As Object, ByVal e As EventArgs) Handles InnerImageList.SelectedIndexChanged

        ApplyImageSettings()
    End Sub

    Private Sub OnBorderChanged(ByVal sender As Object, ByVal e As EventArgs)

        ApplyImageSettings()
    End Sub

    Private Sub OnColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles InnerColorRadio.CheckedChanged, InnerImageRadio.CheckedChanged

        ApplyImageSettings()
    End Sub

    ''' <summary>
    ''' Shows the BackgroundFolder path, where ApplyImageSettings looks up names that are not
    ''' existing paths.
    ''' </summary>
    Private Sub ShowBorderPictureFolder(ByVal sender As Object, ByVal e As EventArgs) Handles BorderImageBrowseButton.Click
        MsgBox(AppResources.Strings2.ImageFolderInfo & Environment.NewLine & BotConfig.BackgroundFolder, MsgBoxStyle.Information)
    End Sub

    Private Sub ShowCanvasPictureFolder(ByVal sender As Object, ByVal e As EventArgs) Handles InnerImageBrowseButton.Click
        MsgBox(AppResources.Strings2.ImageFolderInfo & Environment.NewLine & BotConfig.BackgroundFolder, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Process.Start with this string opens it with the shell's default handler.
    ''' </summary>
    Private Sub OpenFirstLink(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles BackgroundBotHelpLink.LinkClicked

        Process.Start(AppResources.Strings2.HelpLinkUrl)

    End Sub

    Private Sub OpenSecondLink(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles BackgroundBotTrialLink.LinkClicked

        Process.Start(AppResources.Strings2.TrialLinkUrl)

    End Sub

    ''' <summary>
    ''' Opens the directory that contains the options file.
    ''' </summary>
    Private Sub OpenContainingFolder(ByVal sender As Object, ByVal e As EventArgs) Handles OpenOptionsFolderButton.Click

        Process.Start(IO.Path.GetDirectoryName(BotConfig.OptionsFile))

    End Sub

    ''' <summary>
    ''' Skipped while _isDirty is set. Insert at 5 makes FourthTab the sixth page and needs at least
    ''' five pages already present.
    ''' </summary>
    Private Sub ToggleTabVisibility(ByVal sender As Object, ByVal e As EventArgs) Handles ShowLogCheck.CheckedChanged

        If _isDirty Then Return

        If Not GetShowLogCheck().Checked Then
            MainTabs.TabPages.Remove(FourthTab)
        Else
            MainTabs.TabPages.Insert(5, FourthTab)
        End If


    End Sub

    ''' <summary>
    ''' The setting is written only while _isDirty is not set.
    ''' </summary>
    Private Sub OnDoubleClickChangesChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DoubleClickCheck.CheckedChanged

        If _isDirty Then Return
        SettingsManager.CurrentSettings.DoubleClickChanges = GetDoubleClickCheck().Checked

    End Sub

    ''' <summary>
    ''' The setting is stored only when both flags are clear. The three dependent controls follow
    ''' the stored setting rather than the checkbox, so while a flag is set they show the stored
    ''' value. StartTimer runs on every change.
    ''' </summary>
    Private Sub OnTimedChangeToggled(ByVal sender As Object, ByVal e As EventArgs) Handles ChangeBackgroundCheck.CheckedChanged

        If Not _isInitialized And Not _isDirty Then SettingsManager.CurrentSettings.TimedChange = GetChangeBackgroundCheck().Checked

        GetChangeBackgroundLabel().Enabled = SettingsManager.CurrentSettings.TimedChange
        FirstNumeric.Enabled = SettingsManager.CurrentSettings.TimedChange
        PrimaryCombo.Enabled = SettingsManager.CurrentSettings.TimedChange
        My.Forms.MainForm.StartTimer()

    End Sub


#End Region

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is disposed only on an explicit Dispose. Finally makes sure the
        ' base Dispose runs even if that call throws.
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
