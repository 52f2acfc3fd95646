Imports System.IO
Imports App.Backgrounds

''' <summary>
''' The wallpaper composer, through ScreenshotCapturer.CaptureToFile with a gallery of coloured
''' rectangles and the settings in SettingsManager.CurrentSettings.
''' </summary>
<Collection("program")>
Public Class ComposerTests
    ''' <summary>
    ''' Shared fixture from the "program" collection; Compose runs the composer through its OnUi and
    ''' Folder writes under its Root.
    ''' </summary>
    Private ReadOnly app As ProgramFixture
    ''' <summary>
    ''' Distinct border colour: with BorderIsColor set, every border pixel should equal it exactly,
    ''' so tests can tell border from pictures by ARGB.
    ''' </summary>
    Private ReadOnly border As Color = Color.FromArgb(255, 10, 20, 30)

    Public Sub New(ByVal fixture As ProgramFixture)
        app = fixture
    End Sub

    ''' <summary>
    ''' Composes with a gallery of one folder and the given layout, restoring the settings after.
    ''' </summary>
    Private Function Compose(ByVal folder As String, ByVal rows As Integer, ByVal cols As Integer, ByVal scattered As Boolean, ByVal saveNew As Boolean, ByRef composite As Bitmap) As Boolean
        ' ToArray copies the element values now, because the edits below write into these arrays
        ' in place, at index 0; the Finally block puts the copies back.
        Dim saved As SettingsManager.SettingsSnapshot = SettingsManager.CurrentSettings
        Dim arrays As Integer()() = {saved.Rows.ToArray(), saved.Columns.ToArray(), saved.Spacing.ToArray(), saved.BorderLeft.ToArray(), saved.BorderTop.ToArray(), saved.BorderRight.ToArray(), saved.BorderBottom.ToArray()}
        Dim flags As Boolean()() = {saved.Scattered.ToArray(), saved.Captions.ToArray()}
        Dim galleryName As String = Path.GetFileName(folder)
        ' Only the gallery's own pictures: the file from the start's command line is left out.
        Dim watched As String() = SettingsManager.WatchedFiles.ToArray()
        ' GatherPaths adds WatchedFiles to every gallery's paths, so they are emptied for the run
        ' and re-added in the Finally block.
        SettingsManager.WatchedFiles.Clear()
        Try
            Return app.OnUi(Function()
                                ' Records are Shared and outlive a test; the scattered test
                                ' composes the same folder three times, so the record with its one
                                ' folder rule is added only once.
                                If Not RecordStore.HasRecord(galleryName) Then RecordStore.AddRecordWithRule(galleryName, Date.Now, folder, False)
                                With SettingsManager.CurrentSettings
                                    .GalleryName = galleryName
                                    .Rows(0) = rows : .Columns(0) = cols : .Spacing(0) = 20
                                    .Scattered(0) = scattered : .Captions(0) = False
                                    ' Tests rely on these numbers: a 40 px left and right border
                                    ' and a 30 px top and bottom border frame an inner area of
                                    ' width minus 80 by height minus 60.
                                    .BorderLeft(0) = 40 : .BorderTop(0) = 30 : .BorderRight(0) = 40 : .BorderBottom(0) = 30
                                    .BorderIsColor = True : .BorderColor = border : .CanvasAsBorder = True
                                    .EdgeLines = False : .CellOutlines = False : .OuterLine = False
                                    .ScatterMinPercent = 20 : .ScatterMaxPercent = 30 : .SmallestSize = 48
                                End With
                                Using capturer As New ScreenshotCapturer
                                    ' saveNew is passed straight through; the scattered test uses
                                    ' True for a fresh canvas and False to draw onto the previous
                                    ' run's canvas.
                                    Return capturer.CaptureToFile(BotConfig.WallpaperFile, saveNew)
                                End Using
                            End Function)
        Finally
            ' Runs even when composing throws. The file is read through memory so it stays
            ' unlocked for the next run; composite is Nothing only when no wallpaper file exists
            ' at all.
            composite = If(File.Exists(BotConfig.WallpaperFile), New Bitmap(New MemoryStream(File.ReadAllBytes(BotConfig.WallpaperFile))), Nothing)
            SettingsManager.WatchedFiles.AddRange(watched)
            app.OnUi(Sub()
                         Dim restored As SettingsManager.SettingsSnapshot = saved
                         ' The array fields of the restored snapshot get the copies taken before
                         ' the run, then the whole snapshot becomes the current settings again.
                         restored.Rows = arrays(0) : restored.Columns = arrays(1) : restored.Spacing = arrays(2)
                         restored.BorderLeft = arrays(3) : restored.BorderTop = arrays(4) : restored.BorderRight = arrays(5) : restored.BorderBottom = arrays(6)
                         restored.Scattered = flags(0) : restored.Captions = flags(1)
                         SettingsManager.CurrentSettings = restored
                     End Sub)
        End Try
    End Function

    ''' <summary>
    ''' Each colour becomes a 300 x 200 picture named p0.png, p1.png and so on.
    ''' </summary>
    Private Function Folder(ByVal name As String, ParamArray pictures As Color()) As String
        Dim path As String = IO.Path.Combine(app.Root, name)
        For i As Integer = 0 To pictures.Length - 1
            ProgramFixture.MakePicture(IO.Path.Combine(path, "p" & i & ".png"), pictures(i), 300, 200)
        Next
        ' Also needed when no colours are given, so the "empty" gallery still has a folder to
        ' search.
        Directory.CreateDirectory(path)
        Return path
    End Function

    ''' <summary>
    ''' Counts separate stretches of exactly the colour along the row at y = at (horizontal) or the
    ''' column at x = at. For the pixels red, red, other, red the count is 2.
    ''' </summary>
    Private Shared Function Runs(ByVal bmp As Bitmap, ByVal colour As Color, ByVal horizontal As Boolean, ByVal at As Integer) As Integer
        Dim count As Integer = 0
        Dim inside As Boolean = False
        For i As Integer = 0 To If(horizontal, bmp.Width, bmp.Height) - 1
            Dim here As Boolean = If(horizontal, bmp.GetPixel(i, at), bmp.GetPixel(at, i)).ToArgb() = colour.ToArgb()
            If here AndAlso Not inside Then count += 1
            inside = here
        Next
        Return count
    End Function

    ''' <summary>
    ''' Indexed (x, y); True where the pixel matches the colour exactly.
    ''' </summary>
    Private Shared Function Mask(ByVal bmp As Bitmap, ByVal colour As Color) As Boolean(,)
        Dim result(bmp.Width - 1, bmp.Height - 1) As Boolean
        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                result(x, y) = bmp.GetPixel(x, y).ToArgb() = colour.ToArgb()
            Next
        Next
        Return result
    End Function

    <Fact>
    Public Sub GridRunPutsRowsAndColumnsOfPicturesInsideTheBorder()
        Dim composite As Bitmap = Nothing
        Assert.True(Compose(Folder("grid", Color.Red), 2, 3, False, False, composite))
        Dim screenBounds As Rectangle = Screen.PrimaryScreen.Bounds
        Assert.Equal(screenBounds.Size, composite.Size)
        Assert.Equal(border.ToArgb(), composite.GetPixel(2, 2).ToArgb())
        Assert.Equal(border.ToArgb(), composite.GetPixel(composite.Width - 3, composite.Height - 3).ToArgb())
        ' Through the middle of the screen's height both rows are crossed, through a column three
        ' pictures side by side: the grid is 2 x 3 and lies inside the 40/30 border.
        Dim firstRow As Integer = Enumerable.Range(0, composite.Height).First(Function(y) composite.GetPixel(composite.Width \ 2, y).ToArgb() = Color.Red.ToArgb())
        ' The first red pixel down the middle column must lie below the 30 px top border and in
        ' the upper half, where the first of the two rows begins.
        Assert.InRange(firstRow, 30, composite.Height \ 2)
        Assert.Equal(3, Runs(composite, Color.Red, True, firstRow + 5))
        Assert.Equal(2, Runs(composite, Color.Red, False, composite.Width \ 2))
    End Sub

    <Fact>
    Public Sub TwoByTwoPicturesHugTheCanvasCentreWithHalfTheSpacingEachSide()
        Dim composite As Bitmap = Nothing
        Assert.True(Compose(Folder("twobytwo", Color.Blue), 2, 2, False, False, composite))
        ' The canvas centre, between the four pictures, shows the border colour; 10 px plus one
        ' away from it diagonally each picture begins.
        Dim cx As Integer = 40 + (composite.Width - 80) \ 2
        Dim cy As Integer = 30 + (composite.Height - 60) \ 2
        Assert.Equal(border.ToArgb(), composite.GetPixel(cx, cy).ToArgb())
        ' A 12 px diagonal step clears the half spacing of 10 px and lands inside each of the four
        ' pictures.
        For Each d As Point In {New Point(-12, -12), New Point(12, -12), New Point(-12, 12), New Point(12, 12)}
            Assert.Equal(Color.Blue.ToArgb(), composite.GetPixel(cx + d.X, cy + d.Y).ToArgb())
        Next
    End Sub

    <Fact>
    Public Sub ScatteredRunKeepsTheCanvasOfTheRunBeforeUnlessANewOneIsAsked()
        Dim folderPath As String = Folder("scattered", Color.Lime)
        Dim first As Bitmap = Nothing, second As Bitmap = Nothing, fresh As Bitmap = Nothing
        ' The first run starts from a new canvas, the second draws onto it.
        Assert.True(Compose(folderPath, 1, 2, True, True, first))
        Assert.True(Compose(folderPath, 1, 2, True, False, second))
        Dim before As Boolean(,) = Mask(first, Color.Lime)
        Dim after As Boolean(,) = Mask(second, Color.Lime)
        Dim kept As Boolean = True
        Dim countBefore As Integer = 0, countAfter As Integer = 0
        For x As Integer = 0 To first.Width - 1
            For y As Integer = 0 To first.Height - 1
                If before(x, y) Then countBefore += 1
                If after(x, y) Then countAfter += 1
                ' Any lime pixel of the first result lost in the second means the canvas was not
                ' kept.
                If before(x, y) AndAlso Not after(x, y) Then kept = False
            Next
        Next
        Assert.True(countBefore > 0)
        Assert.True(kept)
        Assert.True(countAfter > countBefore)
        ' Where no picture lies, the kept canvas still lets the border colour through.
        Assert.Contains(Enumerable.Range(0, 200), Function(i) second.GetPixel(60 + i * 5, 40 + i * 3).ToArgb() = border.ToArgb())
        Assert.True(Compose(folderPath, 1, 2, True, True, fresh))
        ' Asking for a new canvas again drops the earlier pictures, so fewer lime pixels remain
        ' than after the second run.
        Assert.True(Mask(fresh, Color.Lime).Cast(Of Boolean)().Count(Function(b) b) < countAfter)
    End Sub

    <Fact>
    Public Sub GalleryWithoutPicturesEndsTheRunWithFalse()
        Dim composite As Bitmap = Nothing
        ' With no pictures in the folder and WatchedFiles emptied, no picture can be loaded and
        ' the run must report False.
        Assert.False(Compose(Folder("empty"), 2, 3, False, False, composite))
    End Sub

    <Fact>
    Public Sub FindBlankRegionAvoidsTheFilledPartAndStaysOnTheCanvas()
        Using canvas As New Bitmap(200, 100), finder As New RegionFinder
            Using g As Graphics = Graphics.FromImage(canvas)
                ' A new bitmap's pixels are all zero, so only the right 50 columns stay blank.
                g.FillRectangle(Brushes.Red, 0, 0, 150, 100)
            End Using
            For i As Integer = 1 To 20
                Dim spot As Point = finder.FindBlankRegion(canvas, 40, 40)
                ' maxX = 160 and stepSize = 40 \ 8 = 5, so blank candidates have X of 150, 155 or
                ' 160 and Y from 0 to 60. Twenty calls cover several random picks.
                Assert.InRange(spot.X, 150, 160)
                Assert.InRange(spot.Y, 0, 60)
            Next
            Using g As Graphics = Graphics.FromImage(canvas)
                g.Clear(Color.Red)
            End Using
            ' With no blank pixel left, the fallback picks any place where 40 x 40 fits: X 0 to
            ' 160, Y 0 to 60.
            Dim anywhere As Point = finder.FindBlankRegion(canvas, 40, 40)
            Assert.InRange(anywhere.X, 0, 160)
            Assert.InRange(anywhere.Y, 0, 60)
        End Using
    End Sub
End Class
