Imports System.IO
Imports AppResources

''' <summary>
''' The program's main form. It is never seen: it starts the program, owns the cycle timer and the
''' tray icon, composes and sets the wallpaper, and saves everything when it closes.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' The arguments the application was run with, handed on by BotApplication.
    ''' </summary>
    Public CommandLine As IList(Of String) = New List(Of String)

    Private Const DesktopKey As String = "HKEY_CURRENT_USER\Control Panel\Desktop"
    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE_SENDCHANGE As Integer = 3

    ' The Windows desktop's wallpaper call; absent where user32 is not, so it sits in a Try.
    Private Declare Auto Function SystemParametersInfo Lib "user32" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        BotConfig.MainWindow = Me
        ' The constants name their folders with backslashes; GDI+ needs real paths here.
        Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        BotConfig.OptionsFile = Path.Combine(appData, Path.Combine(BotConfig.OptionsFilePath.Split("\"c)))
        BotConfig.GalleryFile = Path.Combine(appData, Path.Combine(BotConfig.GalleryFilePath.Split("\"c)))
        BotConfig.DataFolder = Path.GetDirectoryName(BotConfig.OptionsFile)
        BotConfig.BackgroundFolder = Path.Combine(BotConfig.DataFolder, "BG")
        Directory.CreateDirectory(BotConfig.BackgroundFolder)
        BotConfig.WallpaperFile = Path.Combine(BotConfig.DataFolder, "Wallpaper.bmp")

        SettingsManager.LoadSettings()
        RecordStore.Load()
        Dim parser As New CommandLineParser()
        parser.ParseArguments(CommandLine.ToArray(), False)
        If parser.Arguments.Count > 0 Then SettingsManager.ParseEntries(parser)
        ' Folders from the command line went into their own gallery; show them next.
        If SettingsManager.WatchedFolders.Count > 0 Then SettingsManager.CurrentSettings.GalleryName = Strings2.RecordFolders

        TrayIcon.Icon = CType(New System.ComponentModel.ComponentResourceManager(GetType(OptionsForm)).GetObject("$this.Icon"), Icon)
        TrayIcon.Text = Application.ProductName
        TrayIcon.Visible = True

        If SettingsManager.ChangeRequested Then ChangeBackground(False)
        SettingsManager.ChangeRequested = False
        If Not (SettingsManager.MinimizeOnStart OrElse SettingsManager.StartInTray) Then ShowOptionsWindow()
        StartTimer()
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        Me.Hide()
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' What the options window shows goes into the settings before they are written.
        If BotConfig.OptionsWindow IsNot Nothing Then BotConfig.OptionsWindow.SaveSettings()
        CycleTimer.Enabled = False
        SettingsManager.SaveSettings()
        RecordStore.Save()
        TrayIcon.Visible = False
    End Sub

#Region "Timer"

    ''' <summary>
    ''' Arms the timer for the next change when timed changes are on, and switches it off when
    ''' they are off.
    ''' </summary>
    Public Sub StartTimer()
        CycleTimer.Enabled = False
        Try
            With SettingsManager.CurrentSettings
                If Not .TimedChange Then Return
                Dim unit As BotConfig.TimeUnit = BotConfig.TimeUnit.Minute
                If .TimeUnit = Strings2.UnitSeconds Then unit = BotConfig.TimeUnit.Second
                If .TimeUnit = Strings2.UnitHours Then unit = BotConfig.TimeUnit.Hour
                Dim start As DateTime = DateTime.Now
                Dim nextChange As DateTime = BotConfig.RoundToInterval(start, unit, .IntervalValue)
                CycleTimer.Interval = CInt(Math.Max(1, (nextChange - start).TotalMilliseconds))
                CycleTimer.Enabled = True
            End With
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

    Public Sub StopTimer()
        CycleTimer.Enabled = False
    End Sub

    Public Sub PauseCycle()
        StopTimer()
    End Sub

    Public Sub ResumeCycle()
        StartTimer()
    End Sub

    Private Sub CycleTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles CycleTimer.Tick
        CycleTimer.Enabled = False
        ChangeBackground(False)
        StartTimer()
    End Sub

#End Region

#Region "Wallpaper"

    ''' <summary>
    ''' Composes the wallpaper and, when that succeeds, makes it the desktop's.
    ''' </summary>
    Public Sub ChangeBackground(ByVal bSaveNew As Boolean)
        Using capturer As New ScreenshotCapturer
            If Not capturer.CaptureToFile(BotConfig.WallpaperFile, bSaveNew) Then Return
        End Using
        SetDesktopWallpaper(BotConfig.WallpaperFile)
        If BotConfig.OptionsWindow IsNot Nothing Then BotConfig.OptionsWindow.UpdateFileLabels()
    End Sub

    ''' <summary>
    ''' The desktop keeps the wallpaper under its registry key, tiled from the top left so one
    ''' picture spans all screens, and takes it through SystemParametersInfo.
    ''' </summary>
    Private Sub SetDesktopWallpaper(ByVal fileName As String)
        Using store As New SettingsStore
            store.WriteValue(DesktopKey, "Wallpaper", fileName)
            store.WriteValue(DesktopKey, "WallpaperStyle", "0")
            store.WriteValue(DesktopKey, "TileWallpaper", "1")
        End Using
        Try
            SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, fileName, SPIF_UPDATEINIFILE_SENDCHANGE)
        Catch ex As Exception
            Log.Write(Reflection.MethodBase.GetCurrentMethod().Name & Strings2.ErrorSeparator & ex.Message, False)
        End Try
    End Sub

#End Region

#Region "Options window and tray"

    ''' <summary>
    ''' Opens the options window, or brings it back to the front when it is open.
    ''' </summary>
    Public Sub ShowOptionsWindow()
        If BotConfig.OptionsWindow Is Nothing OrElse BotConfig.OptionsWindow.IsDisposed Then
            BotConfig.OptionsWindow = New OptionsForm
            AddHandler BotConfig.OptionsWindow.Resize, AddressOf OptionsWindow_Resize
            AddHandler BotConfig.OptionsWindow.FormClosed, Sub() StartTimer()
        End If
        BotConfig.OptionsWindow.Show()
        If BotConfig.OptionsWindow.WindowState = FormWindowState.Minimized Then BotConfig.OptionsWindow.WindowState = FormWindowState.Normal
        BotConfig.OptionsWindow.BringToFront()
        BotConfig.OptionsWindow.Activate()
    End Sub

    ''' <summary>
    ''' Tabs and dialogs of the options window pause the cycle. Minimising hides the window (under
    ''' Mono without a VisibleChanged), closing it raises FormClosed: either way the timer is
    ''' armed again.
    ''' </summary>
    Private Sub OptionsWindow_Resize(ByVal sender As Object, ByVal e As EventArgs)
        If Not CType(sender, Form).Visible Then StartTimer()
    End Sub

    Private Sub ChangeNow()
        PauseCycle()
        ChangeBackground(False)
        ResumeCycle()
    End Sub

    Private Sub TrayIcon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TrayIcon.DoubleClick
        If SettingsManager.CurrentSettings.DoubleClickChanges Then ChangeNow() Else ShowOptionsWindow()
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OptionsMenuItem.Click
        ShowOptionsWindow()
    End Sub

    Private Sub ChangeMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChangeMenuItem.Click
        ChangeNow()
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitMenuItem.Click
        Me.Close()
    End Sub

#End Region

End Class
