Imports System.IO
Imports System.Xml
Imports App.Backgrounds

''' <summary>
''' The options window as the program opens it: its handlers, dialogs and settings.
''' </summary>
<Collection("program")>
Public Class OptionsFormTests
    Private ReadOnly app As ProgramFixture
    ''' <summary>
    ''' Read from the running program; the constructor reads it again, so each test instance uses
    ''' the window that is current when that test starts.
    ''' </summary>
    Private ReadOnly w As OptionsForm = BotConfig.OptionsWindow

    Public Sub New(ByVal fixture As ProgramFixture)
        app = fixture
        w = BotConfig.OptionsWindow
    End Sub

    ''' <summary>
    ''' Clicks a button that opens a FolderDialog, lets the dialog be filled in and confirmed,
    ''' and waits until the click's handler has finished.
    ''' </summary>
    Private Function InDialog(ByVal opener As Button, ByVal fill As Action(Of FolderDialog)) As FolderDialog
        ' The opener's tab is selected first. The CType expects the button to sit directly on a
        ' TabPage and throws if it does not.
        app.OnUi(Sub() w.MainTabs.SelectedTab = CType(opener.Parent, TabPage))
        ' The click is started with BeginInvoke through Start, because it opens a modal dialog; a
        ' blocking Invoke would not return until that dialog closed.
        Dim done As Threading.ManualResetEvent = app.Start(Sub() opener.PerformClick())
        Dim dialog As FolderDialog = app.WaitForDialog(Of FolderDialog)()
        ' The dialog is filled in and confirmed on the UI thread, which at this point is running
        ' the dialog's modal loop.
        app.OnUi(Sub()
                     fill(dialog)
                     dialog.AddEditRemoveButton.PerformClick()
                 End Sub)
        ' If the dialog closed, this waits up to 10 s for the click handler to finish. If it is
        ' still open, for example showing an error, it returns at once so the caller can inspect
        ' the dialog and confirm again.
        If Not app.OnUi(Function() dialog.Visible) Then done.WaitOne(10000)
        Return dialog
    End Function

    Private Function Galleries() As String()
        ' The items are turned into strings on the UI thread so callers can compare them with
        ' plain names.
        Return app.OnUi(Function() w.SecondCombo.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
    End Function

    <Fact>
    Public Sub SettingsAreShownAndSurviveSavingAndLoading()
        With SettingsManager.CurrentSettings
            ' CInt is needed because a numeric box's Value is a Decimal.
            Assert.Equal(.IntervalValue, app.OnUi(Function() CInt(w.FirstNumeric.Value)))
            Assert.Equal(.TimeUnit, app.OnUi(Function() w.PrimaryCombo.Text))
        End With
        app.OnUi(Sub()
                     w.FirstNumeric.Value = 7
                     w.PrimaryCombo.Text = AppResources.Strings2.UnitHours
                     w.ScatterMinPercentCombo.Text = "25"
                     w.ScatterMaxPercentCombo.Text = "35"
                     ' PictureIndex has no box, so it is set directly in the settings before
                     ' saving.
                     SettingsManager.CurrentSettings.PictureIndex = 1
                     w.MainTabs.SelectedTab = w.ThirdTab
                     w.SaveButton.PerformClick()
                 End Sub)
        ' The saved options file is XML; each setting is an element under Settings that carries a
        ' value attribute.
        Dim file As New XmlDocument
        file.Load(BotConfig.OptionsFile)
        Assert.Equal("7", file.SelectSingleNode("/Settings/Interval/@value").Value)
        Assert.Equal("hours", file.SelectSingleNode("/Settings/IntervalUnit/@value").Value)
        Assert.Equal("25", file.SelectSingleNode("/Settings/ScatterMinPercent/@value").Value)
        Assert.Equal("35", file.SelectSingleNode("/Settings/ScatterMaxPercent/@value").Value)
        Assert.Equal("1", file.SelectSingleNode("/Settings/PictureIndex/@value").Value)
        app.OnUi(Sub()
                     ' These values are changed in memory only, so the load below has to bring
                     ' back the saved ones from the file.
                     SettingsManager.CurrentSettings.IntervalValue = 1
                     SettingsManager.CurrentSettings.ScatterMinPercent = 0
                     SettingsManager.LoadSettings()
                 End Sub)
        Assert.Equal(7, SettingsManager.CurrentSettings.IntervalValue)
        Assert.Equal("hours", SettingsManager.CurrentSettings.TimeUnit)
        Assert.Equal(25, SettingsManager.CurrentSettings.ScatterMinPercent)
        Assert.Equal(35, SettingsManager.CurrentSettings.ScatterMaxPercent)
        ' The last picture shown loads as it was saved.
        Assert.Equal(1, SettingsManager.CurrentSettings.PictureIndex)
        ' Puts the interval and unit back and saves, so the file matches the start again for later
        ' tests.
        app.OnUi(Sub()
                     w.FirstNumeric.Value = app.StartSettings.IntervalValue
                     w.PrimaryCombo.Text = app.StartSettings.TimeUnit
                     w.SaveButton.PerformClick()
                 End Sub)
        ' Default options: no picture is current; the next load reads the file again.
        app.OnUi(Sub() SettingsManager.LoadSettings(True))
        ' LoadSettings(True) gives the default options, where PictureIndex is -1; the plain load
        ' that follows reads the file again.
        Assert.Equal(-1, SettingsManager.CurrentSettings.PictureIndex)
        app.OnUi(Sub() SettingsManager.LoadSettings())
        Assert.Equal(app.StartSettings.IntervalValue, SettingsManager.CurrentSettings.IntervalValue)
    End Sub

    <Fact>
    Public Sub BuildingTheWindowLeavesTimedChangesAsTheyWereSet()
        ' The flag is saved here and restored in Finally, so a failure cannot leave timed changes
        ' off for later tests.
        Dim timed As Boolean = SettingsManager.CurrentSettings.TimedChange
        Try
            app.OnUi(Sub()
                         SettingsManager.CurrentSettings.TimedChange = False
                         ' A second form is built and disposed straight away; building it must not
                         ' change TimedChange.
                         Using another As New OptionsForm
                         End Using
                     End Sub)
            Assert.False(SettingsManager.CurrentSettings.TimedChange)
        Finally
            SettingsManager.CurrentSettings.TimedChange = timed
        End Try
    End Sub

    <Fact>
    Public Sub RunAtStartupBoxWritesAndRemovesTheRunKeyValue()
        ' Opens the Run key on each call, so every assert reads the value as it is at that moment.
        Dim stored As Func(Of Object) = Function() Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue(AppResources.Strings2.StartupEntryName)
        app.OnUi(Sub()
                     w.OptionSeven.Checked = True
                     w.OptionThree.Checked = True
                 End Sub)
        ' The stored command is the executable path with the startup switch appended.
        Assert.Equal(Application.ExecutablePath & AppResources.Strings2.StartupSwitch, stored())
        Assert.True(BotConfig.HasStartupEntry())
        app.OnUi(Sub() w.OptionThree.Checked = False)
        Assert.Null(stored())
        Assert.False(BotConfig.HasStartupEntry())
        ' Clears OptionSeven again, leaving both boxes as the test found them.
        app.OnUi(Sub() w.OptionSeven.Checked = False)
    End Sub

    <Fact>
    Public Sub GalleryIsAddedRenamedAndDeletedThroughTheDialogs()
        ' The browse button opens the dialog for a new gallery; the text typed in becomes the
        ' gallery's name.
        InDialog(w.BrowseButton, Sub(d) d.FolderTextBox.Text = "Holiday")
        Assert.Contains("Holiday", Galleries())
        Assert.Equal("Holiday", app.OnUi(Function() w.SecondCombo.Text))
        Assert.True(RecordStore.HasRecord("Holiday"))
        ' While Holiday is the current gallery, the apply button adds the pictures folder to it.
        InDialog(w.ApplyButton, Sub(d) d.FolderTextBox.Text = app.Pictures)

        ' The rename dialog opens with the current gallery's name already filled in.
        InDialog(w.GalleryRenameButton, Sub(d)
                                            Assert.Equal("Holiday", d.FolderTextBox.Text)
                                            d.FolderTextBox.Text = "Trips"
                                        End Sub)
        Assert.Contains("Trips", Galleries())
        Assert.DoesNotContain("Holiday", Galleries())
        Assert.True(RecordStore.HasRecord("Trips"))
        Assert.False(RecordStore.HasRecord("Holiday"))
        ' The renamed gallery stays the current one, with its folder, and a change draws from it.
        Assert.Equal("Trips", SettingsManager.CurrentSettings.GalleryName)
        ' The folder list still holds exactly the one folder after the rename.
        Assert.Equal({app.Pictures}, app.OnUi(Function() w.ItemList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()))
        app.OnUi(Sub() BotConfig.MainWindow.ChangeBackground(False))
        ' A change run right after the rename samples pictures from the renamed gallery's folder.
        Assert.Contains(Path.Combine(app.Pictures, "red.png"), SampleLoader.SamplePaths)

        ' The reset button opens a dialog whose Mode is Failed; confirming it deletes the current
        ' gallery.
        InDialog(w.ResetButton, Sub(d) Assert.Equal(FolderDialog.FolderDialogMode.Failed, d.Mode))
        Assert.DoesNotContain("Trips", Galleries())
        Assert.False(RecordStore.HasRecord("Trips"))
    End Sub

    <Fact>
    Public Sub FolderIsAddedEditedAndRemovedWithListAndRulesAgreeing()
        InDialog(w.BrowseButton, Sub(d) d.FolderTextBox.Text = "Folders")
        Dim folder As String = app.Pictures
        ' Rules are turned into "name=enabled" strings, so the record's rules and the list rows
        ' compare as equal text.
        Dim rules As Func(Of String()) = Function() RecordStore.FindRecord("Folders").Rules.Select(Function(r) r.Name & "=" & r.Enabled).ToArray()
        ' Each row becomes "first column=second column"; this needs every row to have at least one
        ' subitem.
        Dim rows As Func(Of String()) = Function() app.OnUi(Function() w.ItemList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & "=" & i.SubItems(1).Text).ToArray())

        ' A folder that doesn't exist is refused with the error, and the dialog stays open.
        Dim missing As FolderDialog = InDialog(w.ApplyButton, Sub(d) d.FolderTextBox.Text = Path.Combine(app.Root, "nowhere"))
        Assert.True(app.OnUi(Function() missing.Visible AndAlso missing.ErrorLabel.Visible))
        Assert.Equal(AppResources.Strings2.aD, app.OnUi(Function() missing.ErrorLabel.Text))
        ' Correcting the path in the same open dialog and confirming again lets the first
        ' InDialog's click handler finish.
        app.OnUi(Sub()
                     missing.FolderTextBox.Text = folder
                     missing.AddEditRemoveButton.PerformClick()
                 End Sub)
        Assert.Equal({folder & "=True"}, rows())
        Assert.Equal({folder & "=True"}, rules())

        app.OnUi(Sub() w.ItemList.Items(0).Selected = True)
        ' The double-click is raised through the protected OnDoubleClick by reflection. It is
        ' started without waiting because it opens the modal edit dialog.
        Dim edited As Threading.ManualResetEvent = app.Start(Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.ItemList, {EventArgs.Empty}))
        Dim edit As FolderDialog = app.WaitForDialog(Of FolderDialog)()
        Assert.Equal(FolderDialog.FolderDialogMode.Edit, edit.Mode)
        app.OnUi(Sub()
                     edit.IncludeSubFoldersCheckBox.Checked = False
                     edit.AddEditRemoveButton.PerformClick()
                 End Sub)
        ' Waits for the double-click handler to finish before comparing rows and rules.
        edited.WaitOne(10000)
        Assert.Equal({folder & "=False"}, rows())
        Assert.Equal({folder & "=False"}, rules())

        app.OnUi(Sub() w.ItemList.Items(0).Selected = True)
        ' With a row selected, the cancel button opens the dialog in Remove mode, and confirming
        ' it drops that folder.
        InDialog(w.CancelButton, Sub(d) Assert.Equal(FolderDialog.FolderDialogMode.Remove, d.Mode))
        Assert.Empty(rows())
        Assert.Empty(rules())
    End Sub

    <Fact>
    Public Sub NumberOfPicturesSetsRowsAndColumns()
        app.OnUi(Sub()
                     w.MainTabs.SelectedTab = w.FirstTab
                     ' The entry is found by its built text, "8" plus the position and plural
                     ' suffixes, rather than by a fixed index.
                     w.ModeCombo.SelectedIndex = w.ModeCombo.Items.IndexOf("8" & AppResources.Strings2.PositionSuffix & AppResources.Strings2.PluralSuffix)
                 End Sub)
        ' Eight pictures give 2 rows and 4 columns (2 × 4 = 8), and the combo then goes back to
        ' having no selection.
        Assert.Equal(2, app.OnUi(Function() CInt(w.MinSizeInput.Value)))
        Assert.Equal(4, app.OnUi(Function() CInt(w.MaxSizeInput.Value)))
        Assert.Equal(-1, app.OnUi(Function() w.ModeCombo.SelectedIndex))
    End Sub

    <Fact>
    Public Sub SwapLabelsSwapColoursAndBestFitSetsTheBorders()
        app.OnUi(Sub()
                     w.MainTabs.SelectedTab = w.FifthTab
                     w.ThirdCaptionLabel.BackColor = Color.Red
                     w.FourthCaptionLabel.BackColor = Color.Blue
                     w.ErrorLabel.BackColor = Color.Green
                     w.WarningLabel.BackColor = Color.Yellow
                 End Sub)
        ' Raise calls the protected OnClick, so the labels' handlers run as they would for a
        ' user's click.
        app.Raise(w.HintValueLabel, "OnClick", EventArgs.Empty)
        app.Raise(w.DescriptionLabel, "OnClick", EventArgs.Empty)
        ' Each click swaps the back colours of one pair: red with blue, then green with yellow.
        Assert.Equal(Color.Blue, app.OnUi(Function() w.ThirdCaptionLabel.BackColor))
        Assert.Equal(Color.Red, app.OnUi(Function() w.FourthCaptionLabel.BackColor))
        Assert.Equal(Color.Yellow, app.OnUi(Function() w.ErrorLabel.BackColor))
        Assert.Equal(Color.Green, app.OnUi(Function() w.WarningLabel.BackColor))

        app.OnUi(Sub() w.ToggleButton.PerformClick())
        ' For example, a screen 1080 high with a working area 1040 high gives a gap of 41.
        Dim gap As Integer = Screen.PrimaryScreen.Bounds.Height - Screen.PrimaryScreen.WorkingArea.Height + 1
        ' Best fit sets the four border inputs to 261, the gap, 261 and the gap, in that order.
        Assert.Equal({261, gap, 261, gap}, app.OnUi(Function() {w.ThreadCountInput, w.PortInput, w.RetryCountInput, w.TimeoutInput}.Select(Function(n) CInt(n.Value)).ToArray()))
    End Sub
End Class
