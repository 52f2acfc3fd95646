Imports System.IO
Imports Microsoft.Win32
Imports App.Backgrounds

''' <summary>
''' MainForm as Sub Main brings it up: the command line, changes, the timer.
''' </summary>
<Collection("program")>
Public Class MainFormTests
    ''' <summary>
    ''' The fixture's program is started once through Sub Main and shared by the whole "program"
    ''' collection, so every test here drives the same running copy; anything a test changes stays
    ''' changed for the next test unless the test puts it back.
    ''' </summary>
    Private ReadOnly app As ProgramFixture

    ''' <summary>
    ''' xUnit passes in the collection fixture, so this constructor runs for each test while the
    ''' program itself is not started again.
    ''' </summary>
    Public Sub New(ByVal fixture As ProgramFixture)
        app = fixture
    End Sub

    ''' <summary>
    ''' Starts a second copy of the program under mono with the given switches. The executable path
    ''' is quoted so that a base folder containing spaces stays one argument.
    ''' </summary>
    Private Shared Function Launch(ParamArray args As String()) As Process
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppBackgrounds.exe") & """ " & String.Join(" ", args))
        start.UseShellExecute = False
        Return Process.Start(start)
    End Function

    <Fact>
    Public Sub CommandLineReachesTheSettingsTheGalleriesAndTheWindow()
        ' -minutes=120 and -idle=1000 are taken, -seconds=99999 is out of range: logged and ignored.
        Assert.Equal(AppResources.Strings2.UnitMinutes, app.StartSettings.TimeUnit)
        ' The fixture's command line passed -seconds=99999, -minutes=120 and -idle=1000, so these
        ' values show which of the switches were kept.
        Assert.Equal(120, app.StartSettings.IntervalValue)
        Assert.Equal(1000, app.StartSettings.IdleSeconds)
        ' The rejected -seconds leaves only its message in the log; it does not replace the
        ' minutes unit checked above.
        Assert.Contains(AppResources.Strings2.MsgInvalidSeconds, Log.LogBuffer.ToString())
        ' The window's boxes hold them, so the load went on to rows, columns and borders.
        Assert.Equal(app.StartStored, app.StartShown)
        ' The folder went into the command line's gallery, which became the current one.
        Assert.Equal(AppResources.Strings2.RecordFolders, app.StartSettings.GalleryName)
        ' The pictures folder, which is the first command-line argument, shows up as a rule name
        ' in that gallery's record.
        Assert.Contains(app.Pictures, RecordStore.FindRecord(AppResources.Strings2.RecordFolders).Rules.Select(Function(r) r.Name))
        ' The single picture file from the command line ends up in the list of watched files.
        Assert.Contains(app.ExtraFile, SettingsManager.WatchedFiles)
        ' The combo items are copied to an array on the UI thread, so the enumeration never leaves
        ' that thread.
        Assert.Contains(AppResources.Strings2.RecordFolders, app.OnUi(Function() BotConfig.OptionsWindow.SecondCombo.Items.Cast(Of String)().ToArray()))
    End Sub

    <Fact>
    Public Sub SecondLaunchWithTheChangeSwitchChangesTheWallpaperInTheRunningCopy()
        ' The wallpaper file is removed first, so its reappearance proves that the running copy
        ' made the change.
        If File.Exists(BotConfig.WallpaperFile) Then File.Delete(BotConfig.WallpaperFile)
        ' The second copy passes its switches to the running one and then exits; it has 30 seconds
        ' to do so.
        Using second As Process = Launch("-change", "-minimized")
            Assert.True(second.WaitForExit(30000))
        End Using
        ' Waits for both conditions: the file exists and the request flag has cleared, so the
        ' change has finished and not just begun.
        ProgramFixture.WaitFor(Function() File.Exists(BotConfig.WallpaperFile) AndAlso Not SettingsManager.ChangeRequested)
        ' The -minimized switch also reached the running copy.
        Assert.True(SettingsManager.MinimizeOnStart)

        ' A later plain second launch brings the hidden window back and changes nothing.
        File.Delete(BotConfig.WallpaperFile)
        ' The window is hidden first, so the plain launch has something to bring back.
        app.OnUi(Sub() BotConfig.OptionsWindow.Hide())
        Using plain As Process = Launch()
            Assert.True(plain.WaitForExit(30000))
        End Using
        ' Visible is read on the UI thread on each poll, because the window belongs to that
        ' thread.
        ProgramFixture.WaitFor(Function() app.OnUi(Function() BotConfig.OptionsWindow.Visible))
        Assert.False(File.Exists(BotConfig.WallpaperFile))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowAfterATabPausedTheCycleArmsTheTimerAgain()
        ' The interval is read before the handlers run; it is used below to work out the timer's
        ' expected delay.
        Dim interval As Integer = SettingsManager.CurrentSettings.IntervalValue
        ' Timed changes are switched on, then the sixth tab is selected; the assert below shows
        ' that selecting this tab leaves the timer off.
        app.OnUi(Sub()
                     BotConfig.OptionsWindow.ChangeBackgroundCheck.Checked = True
                     BotConfig.OptionsWindow.MainTabs.SelectedTab = BotConfig.OptionsWindow.SixthTab
                 End Sub)
        Assert.False(app.OnUi(Function() BotConfig.MainWindow.CycleTimer.Enabled))
        ' Closed with hide-on-close ticked, only the window goes.
        app.OnUi(Sub() BotConfig.OptionsWindow.OptionOne.Checked = True)
        Try
            ' This time is taken just before Close, so the expected delay is measured from about
            ' the moment the timer is armed.
            Dim before As DateTime = DateTime.Now
            app.OnUi(Sub() BotConfig.OptionsWindow.Close())
            Assert.True(app.OnUi(Function() BotConfig.MainWindow.CycleTimer.Enabled))
            ' The expected delay runs up to the next round mark of the interval in minutes. For
            ' example, with an interval of 120, if before is 10:30 and RoundToInterval returns
            ' 12:00, the expected delay is 5,400,000 ms.
            Dim expected As Double = (BotConfig.RoundToInterval(before, BotConfig.TimeUnit.Minute, interval) - before).TotalMilliseconds
            ' A margin of two seconds either side covers the time between taking 'before' and
            ' arming the timer.
            Assert.InRange(app.OnUi(Function() BotConfig.MainWindow.CycleTimer.Interval), expected - 2000, expected + 2000)
        Finally
            ' Shows the window again and clears the hide-on-close box, so later tests find the
            ' window as the start left it.
            app.OnUi(Sub()
                         BotConfig.MainWindow.ShowOptionsWindow()
                         BotConfig.OptionsWindow.OptionOne.Checked = False
                     End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub ChangeButtonWritesTheWallpaperAndTheDesktopValues()
        Dim w As OptionsForm = BotConfig.OptionsWindow
        If File.Exists(BotConfig.WallpaperFile) Then File.Delete(BotConfig.WallpaperFile)
        ' PerformClick runs the handler synchronously on the UI thread, so the file should exist
        ' once OnUi returns.
        app.OnUi(Sub() w.ActionButton.PerformClick())
        ' The file is read into memory first, so the bitmap holds no lock on the wallpaper file.
        Using wallpaper As New Bitmap(New MemoryStream(File.ReadAllBytes(BotConfig.WallpaperFile)))
            Assert.Equal(Screen.PrimaryScreen.Bounds.Size, wallpaper.Size)
        End Using
        Dim desktop As RegistryKey = Registry.CurrentUser.OpenSubKey("Control Panel\Desktop")
        Assert.Equal(BotConfig.WallpaperFile, desktop.GetValue("Wallpaper"))
        ' In the desktop settings, TileWallpaper "1" together with WallpaperStyle "0" selects
        ' tiling.
        Assert.Equal("1", desktop.GetValue("TileWallpaper"))
        Assert.Equal("0", desktop.GetValue("WallpaperStyle"))
        ' The label shows the file name of one of the pictures just sampled.
        Assert.Contains(app.OnUi(Function() w.UserLabel.Text), SampleLoader.SamplePaths.Select(Function(p) Path.GetFileName(p)))
        Assert.True(app.OnUi(Function() w.ActionButton.Enabled))

        ' Ctrl+F5 asks for a number of changes; one too large for a count ends the run in its error
        ' path, which arms the timer again.
        app.OnUi(Sub() w.ChangeBackgroundCheck.Checked = True)
        ' xdotool sends the key to the window found by its handle, so the shortcut passes through
        ' the form's real key handling.
        Process.Start("xdotool", "key --window " & app.OnUi(Function() w.Handle).ToString() & " ctrl+F5").WaitForExit()
        ' The count prompt is found by its title among the open forms.
        Dim box As Form = app.WaitForDialog(Of Form)(AppResources.Strings2.RunCountTitle)
        app.OnUi(Sub()
                     ' "1e20" is far larger than any integer count, which sends the run down its
                     ' error path; AcceptButton does what Enter would.
                     box.Controls.OfType(Of TextBox)().Single().Text = "1e20"
                     box.AcceptButton.PerformClick()
                 End Sub)
        ' Polls until the button and the timer are both back, because the error path finishes
        ' after the dialog has closed.
        ProgramFixture.WaitFor(Function() app.OnUi(Function() w.ActionButton.Enabled AndAlso BotConfig.MainWindow.CycleTimer.Enabled))
    End Sub

    <Fact>
    Public Sub TimerIsArmedForTheNextRoundTimeAndOffWhenTimedChangesAreOff()
        Dim w As OptionsForm = BotConfig.OptionsWindow
        ' Switching timed changes off must disarm the timer.
        app.OnUi(Sub() w.ChangeBackgroundCheck.Checked = False)
        Assert.False(app.OnUi(Function() BotConfig.MainWindow.CycleTimer.Enabled))
        Dim before As DateTime = DateTime.Now
        app.OnUi(Sub() w.ChangeBackgroundCheck.Checked = True)
        Assert.True(app.OnUi(Function() BotConfig.MainWindow.CycleTimer.Enabled))
        Dim unit As BotConfig.TimeUnit = BotConfig.TimeUnit.Minute
        ' The unit follows the settings' unit text: hours maps to Hour, and any other text stays
        ' at Minute.
        If SettingsManager.CurrentSettings.TimeUnit = AppResources.Strings2.UnitHours Then unit = BotConfig.TimeUnit.Hour
        Dim expected As Double = (BotConfig.RoundToInterval(before, unit, SettingsManager.CurrentSettings.IntervalValue) - before).TotalMilliseconds
        Assert.InRange(app.OnUi(Function() BotConfig.MainWindow.CycleTimer.Interval), expected - 2000, expected + 2000)
    End Sub
End Class
