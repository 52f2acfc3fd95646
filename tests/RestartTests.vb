Imports System.IO
Imports App.Backgrounds
Imports Xunit.Abstractions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestCollectionOrderer("App.Backgrounds.Tests.CollectionsByName", "AppBackgrounds.Tests")>

''' <summary>
''' Runs the collection "program" before "restart", so the restart follows the program's exit.
''' </summary>
Public Class CollectionsByName
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function
End Class

<Collection("restart")>
Public Class RestartTests

    <Fact>
    Public Sub ExitWritesTheFilesThatANewStartReadsBack()
        Dim root As String = ProgramFixture.LastRoot
        Assert.True(File.Exists(BotConfig.OptionsFile))
        Assert.True(File.Exists(BotConfig.GalleryFile))
        ' Closing saved what the window showed: the start's -minutes=120 and -idle=1000.
        SettingsManager.LoadSettings()
        Assert.Equal(120, SettingsManager.CurrentSettings.IntervalValue)
        Assert.Equal(AppResources.Strings2.UnitMinutes, SettingsManager.CurrentSettings.TimeUnit)
        Assert.Equal(1000, SettingsManager.CurrentSettings.IdleSeconds)
        File.Delete(BotConfig.WallpaperFile)
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AppBackgrounds.exe")
        Dim logFile As String = Path.ChangeExtension(exe, ".log")
        File.Delete(logFile)

        ' A new start, minimized, changes the wallpaper from what the files hold: no folder is
        ' given, so its pictures can only come from the saved gallery named in the saved settings.
        Dim start As New ProcessStartInfo("mono", """" & exe & """ -change -minimized")
        start.UseShellExecute = False
        start.EnvironmentVariables("HOME") = root
        start.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(root, ".config")
        Using newStart As Process = Process.Start(start)
            Try
                ProgramFixture.WaitFor(Function() File.Exists(BotConfig.WallpaperFile))
                Threading.Thread.Sleep(500)
            Finally
                newStart.Kill()
            End Try
        End Using
        Dim log As String = File.ReadAllText(logFile)
        Assert.Contains(": " & Path.Combine(root, "pictures") & Path.DirectorySeparatorChar, log)
        Assert.DoesNotContain(AppResources.Strings2.OptionsOpenedMessage, log)
    End Sub
End Class
