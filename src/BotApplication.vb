' Hosts the program as a single-instance Windows Forms application whose lifetime ends when the
' main form closes. The first launch passes its arguments to the main form. A later launch is
' routed to the running instance: its arguments are parsed into SettingsManager, which then either
' triggers a background change or opens the options window. Unhandled exceptions are logged, with
' a message box as a fallback.
Partial Friend Class BotApplication
    Inherits Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

    Private Sub BotApplication_StartupNextInstance(ByVal sender As Object, _
                   ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) _
                   Handles Me.StartupNextInstance
        Try
            Dim parser As New CommandLineParser()
            parser.ParseArguments(e.CommandLine.ToArray, False)

            ' Entries are parsed only when the new launch supplied arguments, so a bare relaunch
            ' falls through to opening the options window.
            If parser.Arguments.Count > 0 Then SettingsManager.ParseEntries(parser)

            If SettingsManager.ChangeRequested Then
                My.Forms.MainForm.ChangeBackground(True)
                ' The flag is cleared after use so that a later relaunch without a change request
                ' does not change the background again.
                SettingsManager.ChangeRequested = False
            Else
                BotConfig.MainWindow.ShowOptionsWindow()
            End If
        Catch ex As Exception
            Global.App.Backgrounds.Log.Write(Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.LogSeparator() & ex.Message)
        End Try
    End Sub

    Private Sub BotApplication_UnhandledException(ByVal sender As Object, _
                   ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) _
                   Handles Me.UnhandledException
        Try
            Global.App.Backgrounds.Log.Write(Reflection.MethodBase.GetCurrentMethod.Name & AppResources.Strings2.LogSeparator() & e.Exception.Message)
        Catch ex As Exception
            ' Reached only when logging itself fails, so the original exception is still shown to
            ' the user.
            MessageBox.Show(e.Exception.Message, AppResources.Strings2.ErrorCaption(), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Public Sub New()
        MyBase.New(Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        ' With this set, starting the program again raises StartupNextInstance in the running
        ' process instead of opening a second copy.
        Me.IsSingleInstance = True
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = False
        Me.ShutDownStyle = Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub

    Protected Overrides Sub OnCreateMainForm()
        Me.MainForm = My.Forms.MainForm
        ' Only the first launch's arguments reach the form here; later launches arrive through
        ' StartupNextInstance.
        My.Forms.MainForm.CommandLine = Me.CommandLineArgs
    End Sub
End Class
