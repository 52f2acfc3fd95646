Imports System.IO
Imports App.Backgrounds

''' <summary>
''' The include and exclude words of a gallery, set through PathFilterForm.
''' </summary>
<Collection("program")>
Public Class PathFilterFormTests
    Private ReadOnly app As ProgramFixture
    Private ReadOnly w As OptionsForm

    Public Sub New(ByVal fixture As ProgramFixture)
        app = fixture
        w = BotConfig.OptionsWindow
    End Sub

    ''' <summary>
    ''' Opens the word dialog from the second tab's help button, fills in both boxes, confirms or
    ''' cancels it, and waits for the handler to finish.
    ''' </summary>
    Private Sub EditWords(ByVal include As String, ByVal exclude As String, ByVal confirm As Boolean)
        app.OnUi(Sub() w.MainTabs.SelectedTab = w.SecondTab)
        ' Started without waiting because PathFilterForm is modal; the returned event marks the
        ' end of the click handler.
        Dim done As Threading.ManualResetEvent = app.Start(Sub() w.HelpButton.PerformClick())
        Dim dialog As PathFilterForm = app.WaitForDialog(Of PathFilterForm)()
        app.OnUi(Sub()
                     dialog.IncludeTextBox.Text = include
                     dialog.ExcludeTextBox.Text = exclude
                     If confirm Then dialog.OkButton.PerformClick() Else dialog.CancelButton.PerformClick()
                 End Sub)
        done.WaitOne(10000)
    End Sub

    <Fact>
    Public Sub WordsReachTheGalleryAreSavedAndDecideItsPictures()
        Dim folder As String = Path.Combine(app.Root, "animals")
        ' The three names cover the cases: include word only, exclude word only, and both words.
        For Each name As String In {"cat_1", "dog_1", "cat_dog"}
            ProgramFixture.MakePicture(Path.Combine(folder, name & ".png"), Color.Orange, 50, 50)
        Next
        app.OnUi(Sub()
                     RecordStore.AddRecordWithRule("Animals", Date.Now, folder, False)
                     w.SecondCombo.Items.Add("Animals")
                     w.SecondCombo.Text = "Animals"
                 End Sub)
        EditWords("cat", "dog", True)
        Dim record As RecordStore.Record = RecordStore.FindRecord("Animals")
        Assert.Equal({"cat"}, record.IncludeWords)
        Assert.Equal({"dog"}, record.ExcludeWords)
        ' The edit marks the record store as changed.
        Assert.True(RecordStore._changed)

        ' A cancelled edit leaves the saved words as they were.
        EditWords("bird", "", False)
        Assert.Equal({"cat"}, RecordStore.FindRecord("Animals").IncludeWords)

        ' Saves, empties the in-memory records and loads them again, so the words checked below
        ' must come from the file.
        app.OnUi(Sub()
                     RecordStore.Save()
                     RecordStore._records.Clear()
                     RecordStore.Load()
                 End Sub)
        record = RecordStore.FindRecord("Animals")
        Assert.Equal({"cat"}, record.IncludeWords)
        Assert.Equal({"dog"}, record.ExcludeWords)

        ' The watched files are cleared so that only the gallery's pictures are sampled; Finally
        ' puts them back for later tests.
        Dim watched As String() = SettingsManager.WatchedFiles.ToArray()
        SettingsManager.WatchedFiles.Clear()
        Try
            Dim picked As SampleLoader.SampleResult = app.OnUi(Function()
                                                                   SettingsManager.CurrentSettings.GalleryName = "Animals"
                                                                   Return New SampleLoader().LoadSample(0, 20, 20)
                                                               End Function)
            ' Only cat_1.png is picked: cat_dog.png has the include word but is dropped by the
            ' exclude word, and dog_1.png lacks the include word.
            Assert.Equal({Path.Combine(folder, "cat_1.png")}, SampleLoader.SamplePaths)
            Assert.Equal(Path.Combine(folder, "cat_1.png"), picked.Path)
        Finally
            SettingsManager.WatchedFiles.AddRange(watched)
        End Try
    End Sub

    <Fact>
    Public Sub WordAtTheVeryStartOfAPathMatches()
        Dim parent As String = Path.Combine(app.Root, "starts")
        Dim one As String = Path.Combine(parent, "one")
        ' One picture goes in folder "one" and another in its sibling folder "two", both under the
        ' gallery's folder.
        ProgramFixture.MakePicture(Path.Combine(one, "a.png"), Color.Gray, 50, 50)
        ProgramFixture.MakePicture(Path.Combine(parent, "two", "b.png"), Color.Gray, 50, 50)
        app.OnUi(Sub()
                     RecordStore.AddRecordWithRule("Starts", Date.Now, parent, True)
                     w.SecondCombo.Items.Add("Starts")
                     w.SecondCombo.Text = "Starts"
                 End Sub)
        ' Each call makes the gallery current and samples again, so it reflects the words set just
        ' before it.
        Dim pictures As Func(Of String()) = Function() app.OnUi(Function()
                                                                    SettingsManager.CurrentSettings.GalleryName = "Starts"
                                                                    Call New SampleLoader().LoadSample(0, 20, 20)
                                                                    Return SampleLoader.SamplePaths.ToArray()
                                                                End Function)
        Dim watched As String() = SettingsManager.WatchedFiles.ToArray()
        SettingsManager.WatchedFiles.Clear()
        Try
            ' The folder's own path, as an exclude word, drops its pictures; as an include word,
            ' it keeps only them.
            EditWords("", one, True)
            Assert.Equal({Path.Combine(parent, "two", "b.png")}, pictures())
            ' With the same path as the include word, only a.png in "one" is kept.
            EditWords(one, "", True)
            Assert.Equal({Path.Combine(one, "a.png")}, pictures())
        Finally
            SettingsManager.WatchedFiles.AddRange(watched)
        End Try
    End Sub
End Class
