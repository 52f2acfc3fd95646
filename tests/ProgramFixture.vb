Imports System.IO
Imports System.Threading
Imports App.Backgrounds

''' <summary>
''' Starts the program once through Sub Main, as a user does, with its home and data folders in a
''' temporary folder and a folder of coloured pictures on the command line.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "appbg-test-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Pictures As String = Path.Combine(Root, "pictures")
    Public ReadOnly ExtraFile As String = Path.Combine(Root, "extra", "purple.png")
    Private ReadOnly uiThread As Thread

    Public Sub New()
        Environment.SetEnvironmentVariable("HOME", Root)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, ".config"))
        MakePicture(Path.Combine(Pictures, "red.png"), Color.Red, 400, 300)
        MakePicture(Path.Combine(Pictures, "green.png"), Color.Lime, 300, 400)
        MakePicture(Path.Combine(Pictures, "sub", "blue.png"), Color.Blue, 200, 200)
        MakePicture(ExtraFile, Color.Purple, 100, 100)
        Dim args As String() = {Pictures, ExtraFile, "-seconds=99999", "-minutes=120", "-idle=1000"}
        uiThread = New Thread(Sub() Program.Main(args))
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ' The window is visible while its Load still runs; Load clears _isInitialized at its end.
        Dim loading As Reflection.FieldInfo = GetType(OptionsForm).GetField("_isInitialized", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        WaitFor(Function() BotConfig.OptionsWindow IsNot Nothing AndAlso OnUi(Function() BotConfig.OptionsWindow.Visible AndAlso Not CBool(loading.GetValue(BotConfig.OptionsWindow))))
        StartSettings = SettingsManager.CurrentSettings
        Dim w As OptionsForm = BotConfig.OptionsWindow
        StartShown = OnUi(Function() {w.FirstNumeric, w.LimitInput, w.MinSizeInput, w.MaxSizeInput, w.ThreadCountInput, w.PortInput, w.RetryCountInput, w.TimeoutInput}.Select(Function(n) CInt(n.Value)).ToArray())
        With StartSettings
            StartStored = {.IntervalValue, .IdleSeconds, .Rows(0), .Columns(0), .BorderLeft(0), .BorderTop(0), .BorderRight(0), .BorderBottom(0)}
        End With
    End Sub

    ''' <summary>
    ''' Interval, idle seconds, rows, columns and borders at the start: as the window showed them,
    ''' and as the settings held them.
    ''' </summary>
    Public StartShown, StartStored As Integer()

    ''' <summary>
    ''' The settings as the start left them, before any test changed them.
    ''' </summary>
    Public StartSettings As SettingsManager.SettingsSnapshot

    Public Shared Sub MakePicture(ByVal fileName As String, ByVal colour As Color, ByVal width As Integer, ByVal height As Integer)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        Using picture As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(picture)
                g.Clear(colour)
            End Using
            picture.Save(fileName, Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' Runs f on the program's UI thread.
    ''' </summary>
    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        Return CType(BotConfig.MainWindow.Invoke(f), T)
    End Function

    Public Sub OnUi(ByVal a As Action)
        BotConfig.MainWindow.Invoke(a)
    End Sub

    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Throw New TimeoutException()
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' Waits for a modal dialog of type TForm, with the given title if one is given, to open and
    ''' returns it.
    ''' </summary>
    Public Function WaitForDialog(Of TForm As Form)(Optional ByVal title As String = Nothing) As TForm
        Dim found As TForm = Nothing
        WaitFor(Function()
                    found = OnUi(Function() Application.OpenForms.OfType(Of TForm)().FirstOrDefault(Function(f) f.Visible AndAlso (title Is Nothing OrElse f.Text = title)))
                    Return found IsNot Nothing
                End Function)
        Return found
    End Function

    ''' <summary>
    ''' Starts an action on the UI thread that opens a modal dialog, without waiting for it; the
    ''' returned event is set when the action has finished.
    ''' </summary>
    Public Function Start(ByVal a As Action) As ManualResetEvent
        Dim done As New ManualResetEvent(False)
        BotConfig.MainWindow.BeginInvoke(Sub()
                                             a()
                                             done.Set()
                                         End Sub)
        Return done
    End Function

    ''' <summary>
    ''' Raises a control's event as a user's click or double-click does, through its On method.
    ''' </summary>
    Public Sub Raise(ByVal target As Control, ByVal onMethod As String, ByVal e As EventArgs)
        OnUi(Sub() GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {e}))
    End Sub

    ''' <summary>
    ''' The data of the last program run, for the start that follows it.
    ''' </summary>
    Public Shared LastRoot As String

    ''' <summary>
    ''' Leaves the command line's gallery chosen, then exits as the tray's Exit does.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        LastRoot = Root
        Try
            OnUi(Sub() BotConfig.OptionsWindow.SecondCombo.Text = AppResources.Strings2.RecordFolders)
            Start(Sub() BotConfig.MainWindow.Close())
            uiThread.Join(10000)
        Catch
        End Try
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
