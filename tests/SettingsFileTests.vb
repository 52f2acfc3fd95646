Imports System.IO
Imports System.Xml
Imports App.Backgrounds

''' <summary>
''' The settings and gallery files when they can't be read or written, after the program's exit.
''' </summary>
<Collection("settings file")>
Public Class SettingsFileTests

    <Fact>
    Public Sub SettingsAndGalleryFilesThatCannotBeReadOrWritten()
        ' A settings file that can't be read, as a new start finds it: the next save writes a
        ' whole file in its place.
        File.WriteAllText(BotConfig.OptionsFile, "<Settings><Interval value=""7""")
        GetType(SettingsManager).GetField("xml", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, Nothing)
        SettingsManager.LoadSettings()
        SettingsManager.CurrentSettings.IntervalValue = 45
        SettingsManager.SaveSettings()
        Dim saved As New XmlDocument
        saved.Load(BotConfig.OptionsFile)
        Assert.Equal("45", saved.SelectSingleNode("/Settings/Interval/@value").Value)
        ' An INI value that can't be read comes back empty, not as the text "False".
        Using store As New SettingsStore
            Assert.Equal("", store.ReadIniValue(Path.Combine(ProgramFixture.LastRoot, "none.ini"), "Section", "Key"))
        End Using

        ' A gallery file whose folder is gone can't be written, and Save says so.
        BotConfig.GalleryFile = Path.Combine(ProgramFixture.LastRoot, "gone", "gallery.xml")
        RecordStore._changed = True
        Assert.False(RecordStore.Save())
    End Sub
End Class
