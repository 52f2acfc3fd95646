Imports App.Backgrounds

''' <summary>
''' Ordinal ordering puts "program" before "restart", so these checks run against the live program
''' before the restart test reads the files its exit wrote.
''' </summary>
<Collection("program")>
Public Class StartTests
    Private ReadOnly app As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        app = fixture
    End Sub

    <Fact>
    Public Sub MainFormStartsAndOpensTheOptionsWindowWithItsTabs()
        Assert.False(app.OnUi(Function() BotConfig.MainWindow.Visible))
        Dim tabs As String() = app.OnUi(Function() BotConfig.OptionsWindow.MainTabs.TabPages.Cast(Of TabPage)().Select(Function(p) p.Name).ToArray())
        Assert.Equal(6, tabs.Length)
        Assert.NotEqual("", app.OnUi(Function() BotConfig.OptionsWindow.CopyrightLabel.Text))
        ' Any exception text written to the log buffer during start fails the test.
        Assert.DoesNotContain("Exception", Log.LogBuffer.ToString())
    End Sub
End Class
