Imports System.IO

''' <summary>
''' Supplies the pictures of the current gallery: the files its folder rules find, filtered by its
''' include and exclude words, plus the picture files given on the command line. The list is
''' gathered again only when the gallery or its folders change.
''' </summary>
Public Class SampleLoader
    Implements IDisposable

    Public Shared SamplePaths As New List(Of String)

    Private Shared ReadOnly picker As New NonRepeatingRandom
    Private Shared gatheredFor As String

    Public Class SampleResult
        Public Image As Bitmap
        Public Path As String
        Public ScaledWidth As Integer
        Public ScaledHeight As Integer
        Public Index As Integer
        Public Offset As Integer
        Public Left As Integer
        Public Attempts As Integer
        Public Margin As Integer
        Public Top As Integer
        Public Right As Integer
    End Class

    ''' <summary>
    ''' Picks the next picture, no repeats until all were shown, scaled to fit width x height. A
    ''' picture that can't be read is logged and skipped; Nothing means none could be read.
    ''' </summary>
    Public Function LoadSample(ByVal screenIndex As Integer, ByVal width As Integer, ByVal height As Integer) As SampleResult
        GatherPaths()
        Dim failed As New HashSet(Of Integer)
        For attempt As Integer = 1 To 2 * SamplePaths.Count
            If failed.Count = SamplePaths.Count Then Exit For
            Dim index As Integer = picker.NextNonRepeating(0, SamplePaths.Count - 1)
            If failed.Contains(index) Then Continue For
            Try
                ' Read through memory so the file is not kept locked.
                Using stream As New MemoryStream(File.ReadAllBytes(SamplePaths(index))), source As Image = Image.FromStream(stream)
                    Dim scaledWidth As Integer = source.Width
                    Dim scaledHeight As Integer = source.Height
                    ScreenshotCapturer.mtdCalcScale(width, height, scaledWidth, scaledHeight, True, False)
                    Dim result As New SampleResult
                    result.Image = New Bitmap(source, scaledWidth, scaledHeight)
                    result.Path = SamplePaths(index)
                    result.ScaledWidth = scaledWidth
                    result.ScaledHeight = scaledHeight
                    SettingsManager.CurrentSettings.PictureIndex = index
                    Return result
                End Using
            Catch ex As Exception
                failed.Add(index)
                Log.Write(SamplePaths(index) & AppResources.Strings2.ErrorSeparator & ex.Message)
            End Try
        Next
        Log.Write("No picture of the gallery could be read: " & SettingsManager.CurrentSettings.GalleryName)
        Return Nothing
    End Function

    Private Shared Sub GatherPaths()
        Dim record As RecordStore.Record = RecordStore.FindRecord(SettingsManager.CurrentSettings.GalleryName)
        Dim key As String = String.Join(vbLf, SettingsManager.WatchedFiles)
        If record IsNot Nothing Then
            key &= vbLf & record.Name & vbLf & String.Join(vbLf, record.IncludeWords) & vbLf & String.Join(vbLf, record.ExcludeWords)
            For Each rule As RecordStore.Record.Rule In record.Rules
                key &= vbLf & rule.Name & rule.Enabled
            Next
        End If
        If key = gatheredFor Then Return

        Dim found As New List(Of String)
        If record IsNot Nothing Then
            Dim searcher As New FileSearcher
            For Each rule As RecordStore.Record.Rule In record.Rules
                searcher.Search(rule.Name, "*.*", rule.Enabled, record.IncludeWords, record.ExcludeWords)
            Next
            found.AddRange(searcher.Files)
        End If
        found.AddRange(SettingsManager.WatchedFiles)
        SamplePaths = found.FindAll(AddressOf IsPicture)
        gatheredFor = key
    End Sub

    Private Shared Function IsPicture(ByVal filePath As String) As Boolean
        Dim extension As String = Path.GetExtension(filePath).ToLower()
        Return extension <> AppResources.Strings2.EmptyText AndAlso AppResources.Strings2.ImageExtensions.IndexOf(extension, StringComparison.Ordinal) > -1
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
