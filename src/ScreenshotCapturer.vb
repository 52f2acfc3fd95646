' Composes one wallpaper bitmap covering every attached screen and saves it as a BMP.
' CaptureToFile walks the screens in index order. For each screen it copies that screen's layout
' settings into instance fields, which mtdCalcRandomPad, mtdLoadWallpaper and the caption helpers
' then read. It loads one picture per grid cell through SampleLoader and either aligns the
' pictures in a grid or places them where RegionFinder reports free space on a canvas saved to
' disk between runs. Each screen gets its own bitmap with a border, then the canvas with pictures,
' captions and lines, and that bitmap is drawn into the desktop-wide composite.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Instances keep state across calls: rng, bmpTileOverlay and intCloneMargin survive from one
''' CaptureToFile to the next, while the layout fields are overwritten for every screen. Dispose
''' releases imgTileWallpaper if one is still held.
''' </summary>
Public Class ScreenshotCapturer
    Implements IDisposable

#Region "Declarations"

    ''' <summary>
    ''' Canvas of the screen being composed, sized intImgCentrePadX by intImgCentrePadY. It is
    ''' loaded from the saved file or created new, drawn on, optionally saved, then disposed and set
    ''' to Nothing at the end of each screen pass. mtdTextNameSizeCentre also copies pixels from it
    ''' to build its cache.
    ''' </summary>
    Private imgTileWallpaper As Bitmap = Nothing
    ''' <summary>
    ''' Patch of canvas pixels copied on the first patch-backed caption and drawn under every later
    ''' one; it is never rebuilt, so it keeps the position and source size from that first call.
    ''' </summary>
    Private bmpTileOverlay As Bitmap = Nothing
    ''' <summary>
    ''' Seeded from the current millisecond, so the seed is one of 1000 values from 0 to 999; used
    ''' only for the random picture sizes in free placement.
    ''' </summary>
    Private rng As Random = New Random(DateTime.Now.Millisecond)

    ''' <summary>
    ''' Copy of the current screen's Scattered setting; mtdCalcRandomPad branches on it, so it must
    ''' be set before that call.
    ''' </summary>
    Private bCanvasBgPicture As Boolean

    ''' <summary>
    ''' Canvas size in pixels: the screen's width or height minus the two opposite borders. A 1920 x
    ''' 1080 screen with borders of 100 left, 100 right, 50 top and 50 bottom gives a 1720 x 980
    ''' canvas.
    ''' </summary>
    Private intImgCentrePadX As Integer
    Private intImgCentrePadY As Integer

    ''' <summary>
    ''' Rows and columns of the current screen; mtdCalcRandomPad divides the canvas by them to get
    ''' the grid cell size.
    ''' </summary>
    Private intCanvasBgFreeformRows As Integer
    Private intCanvasBgFreeformCols As Integer

    ''' <summary>
    ''' Spacing between pictures and between the pictures and the canvas edge; a grid of n columns
    ''' uses n + 1 of these gaps across.
    ''' </summary>
    Private intCanvasOverlayBorderThickness As Integer
    ''' <summary>
    ''' Widest caption width measured so far by mtdTextNameSizeCentre; it only grows, so the patch
    ''' drawn under a caption is at least as wide as every caption measured before.
    ''' </summary>
    Private intCloneMargin As Integer

    ' Texts of the log and the drawing. strMsgUnknown is the value that stands for "no picture".
    Private Const strMsgUnknown As String = ""
    ''' <summary>
    ''' Placed between the method name and the exception message in every logged error.
    ''' </summary>
    Private Const strMsgExceptionMessage As String = ": "
    ''' <summary>
    ''' Name of the platform's generic sans-serif family, used as the font for every caption and for
    ''' the trial band text.
    ''' </summary>
    Private ReadOnly strMsgLayoutFont As String = FontFamily.GenericSansSerif.Name
    Private Const strMsgDivider As String = "-"
    Private Const strMsgRenderStart As String = "Composing the wallpaper"
    Private Const strMsgRenderStartDebug As String = "Composing with debug output"
    Private Const strMsgSetRenderThread As String = "Screen "
    Private Const strMsgRenderTile As String = "Picture "
    ''' <summary>
    ''' Numeric format that pads picture numbers to two digits, so picture 7 is logged as 07.
    ''' </summary>
    Private Const strMsgTileNumberFormat As String = "00"
    Private Const strMsgRenderTileSeparator As String = ": "
    Private Const strMsgRenderWidth As String = "Grid width: "
    Private Const strMsgRenderHeight As String = "Grid height: "
    Private Const strMsgRenderRemainderWidth As String = "Width left over: "
    Private Const strMsgRenderRemainderHeight As String = "Height left over: "
    Private Const strMsgRenderMaxWidth As String = "Widest picture: "
    Private Const strMsgRenderMaxHeight As String = "Tallest picture: "
    Private Const strMsgRenderCompleteMsgPreDesc As String = "Wallpaper composed in "
    Private Const strMsgRenderLoadingWallpaper As String = "Adding to the saved canvas"
    Private Const strMsgBGChoiceInvalid As String = "Background picture not found: "
    Private Const strMsgRandomPadWidth As String = "Cell width: "
    Private Const strMsgRandomPadHeight As String = "Cell height: "
    Private Const strMsgRandomPadMultipleWidth As String = "Canvas width: "
    Private Const strMsgRandomPadMultipleHeight As String = "Canvas height: "
    Private Const strMsgRandomPadMinWidth As String = "Width raised to the smallest size: "
    Private Const strMsgRandomPadMinHeight As String = "Height raised to the smallest size: "
    ''' <summary>
    ''' {0} receives TrialManager.ElapsedDays() and {1} receives TrialManager.TrialLength() when the
    ''' trial band is drawn.
    ''' </summary>
    Private Const strMsgTimeTimeTill As String = "Trial day {0} of {1}"

#End Region

    'returns True if the composite was successfully created and saved
    Public Function CaptureToFile(strFileToSaveTemp As String, Optional ByVal bSaveNew As Boolean = False) As Boolean

        ' These are declared outside the screen loop. iMaxW and iMaxH are set back to 0 for each
        ' screen, so they hold the largest sizes seen on the current screen.
        Dim intTileW, intTileH, iMaxW, iMaxH As Integer
        ' Set when a border picture has been drawn and never reset between screens, so once one
        ' screen draws it, later screens in the same call also skip the canvas colour fill.
        Dim bBgDrawn As Boolean

        ' Returns False when a picture fails to load or any exception escapes; in both cases the
        ' Using blocks release bmpComposite and its Graphics. strFileToSaveTemp is written only
        ' after every screen has been composed.
        Try
            'prep...
            Log.StartTimer()
            Log.Write(strMsgRenderStart, False)
            ' The debug marker is logged only when both LogCalls and LogDetails are on.
            If BotConfig.LogCalls Then If BotConfig.LogDetails Then Log.Write(strMsgRenderStartDebug, False)

            'get rect of all screens (starting coords plus w/h)...
            Dim rect As Rectangle = mtdGetWholeDesktopSize()

            '-
            'draw slides to composite...
            Using bmpComposite As Bitmap = New Bitmap(rect.Width, rect.Height)
                ' g draws each finished screen bitmap into the desktop-wide composite and stays
                ' open for the whole screen loop.
                Using g As Graphics = Graphics.FromImage(bmpComposite)

                    ' Parts of the desktop rectangle that no screen covers, such as the strip
                    ' beside a shorter second monitor, keep this border colour in the saved file.
                    g.Clear(SettingsManager.CurrentSettings.BorderColor)

                    ' With bSaveNew, the saved canvas file of every screen is removed first, so
                    ' free placement starts on an empty canvas instead of adding to the previous
                    ' one.
                    If bSaveNew Then ClearTileFiles()

                    Dim iScreenNumber As Integer
                    ' The index in Screen.AllScreens selects the per-screen settings, names the
                    ' per-screen canvas file and is passed to LoadSample.
                    For iScreenNumber = 0 To Screen.AllScreens.Count - 1
                        '-

                        'each loop contains: -
                        '1. positioning on composite (per each display/screen)
                        '2. photos to be chosen and positioned

                        Log.Write(strMsgDivider, False)
                        ' Screen numbers are logged starting at 1, although the index starts at 0.
                        Log.Write(strMsgSetRenderThread & CStr(iScreenNumber + 1), False)

                        'just temp vars...
                        Dim intCanvasBorderL As Integer = SettingsManager.CurrentSettings.BorderLeft(iScreenNumber)
                        Dim intCanvasBorderT As Integer = SettingsManager.CurrentSettings.BorderTop(iScreenNumber)
                        Dim intCanvasBorderR As Integer = SettingsManager.CurrentSettings.BorderRight(iScreenNumber)
                        Dim intCanvasBorderB As Integer = SettingsManager.CurrentSettings.BorderBottom(iScreenNumber)

                        ' Rows times columns is the number of pictures loaded for this screen, in
                        ' grid mode and in free placement alike.
                        Dim intImageRows As Integer = SettingsManager.CurrentSettings.Rows(iScreenNumber)
                        Dim intImageCols As Integer = SettingsManager.CurrentSettings.Columns(iScreenNumber)

                        Dim intLayoutImagePadding As Integer = SettingsManager.CurrentSettings.Spacing(iScreenNumber)
                        ' Scattered selects free placement on a persistent canvas instead of the
                        ' grid layout.
                        Dim bScattered As Boolean = SettingsManager.CurrentSettings.Scattered(iScreenNumber)

                        Dim strSaveBgTempJpg As String = strMsgUnknown
                        ' The per-screen file inserts the screen index before the extension,
                        ' so "wall.bmp" becomes "wall1.bmp" for the second screen. The value
                        ' stays strMsgUnknown when the wallpaper file does not exist.
                        If BotConfig.WallpaperFile <> strMsgUnknown Then strSaveBgTempJpg = Path.Combine(Path.GetDirectoryName(BotConfig.WallpaperFile), Path.GetFileNameWithoutExtension(BotConfig.WallpaperFile) & CStr(iScreenNumber) & Path.GetExtension(BotConfig.WallpaperFile))

                        ' In grid mode, this screen's saved canvas is deleted, so a later switch
                        ' to free placement starts from a fresh canvas.
                        If Not bScattered AndAlso File.Exists(strSaveBgTempJpg) Then BotConfig.TryDeleteFile(strSaveBgTempJpg)

                        ' Bounds are in desktop coordinates; Left and Top are negative for a
                        ' screen placed left of or above the primary one.
                        Dim scrn As Screen = Screen.AllScreens(iScreenNumber)

                        Dim intOriginLeftPrimary As Integer = scrn.Bounds.Left
                        Dim intOriginTopPrimary As Integer = scrn.Bounds.Top
                        Dim intOriginWidth As Integer = scrn.Bounds.Width
                        Dim intOriginHeight As Integer = scrn.Bounds.Height

                        '-
                        'collect all the vars and calc positioning...

                        intCanvasBgFreeformRows = intImageRows
                        ' mtdLoadWallpaper, mtdCalcRandomPad and the canvas drawing below read
                        ' these fields, so they must be set before any of them runs for this
                        ' screen.
                        intCanvasBgFreeformCols = intImageCols
                        bCanvasBgPicture = bScattered
                        intCanvasOverlayBorderThickness = intLayoutImagePadding
                        intImgCentrePadX = intOriginWidth - intCanvasBorderL - intCanvasBorderR
                        intImgCentrePadY = intOriginHeight - intCanvasBorderT - intCanvasBorderB

                        'reuse the previously saved canvas for this screen if there is one...
                        If bCanvasBgPicture Then
                            ' mtdLoadWallpaper keeps the saved canvas only if its size equals the
                            ' current canvas size; a missing, mismatched or unreadable file leads
                            ' to a blank canvas of that size.
                            If Not mtdLoadWallpaper(strSaveBgTempJpg) Then
                                imgTileWallpaper = New Bitmap(intImgCentrePadX, intImgCentrePadY)
                            End If
                        End If

                        '// start array and PER TILE loop
                        Dim alTiles As New List(Of SampleLoader.SampleResult)

                        'positions for each column and row
                        Dim arrMaxWidths(intImageCols - 1) As Integer
                        ' In grid mode, mtdCalcRandomPad fills these with the x of each column and
                        ' the y of each row; in free placement they are passed in but left at
                        ' zero.
                        Dim arrMaxHeights(intImageRows - 1) As Integer
                        ' Flat tile index, equal to r times the column count plus c; it starts at
                        ' -1 so the first increment gives 0, which matches each tile's position in
                        ' alTiles.
                        Dim intRowCounter As Integer = -1

                        Dim r As Integer
                        Dim c As Integer

                        For r = 0 To intImageRows - 1
                            For c = 0 To intImageCols - 1

                                ' Lets the UI thread process pending messages between picture
                                ' loads, since the whole composition runs inside this one call.
                                System.Windows.Forms.Application.DoEvents()

                                intRowCounter = intRowCounter + 1

                                ' VB gives And a higher precedence than Or, so the size is
                                ' recomputed for every tile when scattered. In grid mode it is
                                ' computed only at the first cell, and intTileW and intTileH then
                                ' hold the cell size for every tile of the screen.
                                Using loader As New SampleLoader

                                    'pass vars as they're returned by the random calc function...
                                    If bScattered Or (r = 0) And (c = 0) Then mtdCalcRandomPad(intTileW, intTileH, arrMaxWidths, arrMaxHeights)
                                    ' LoadSample receives the screen index and the allowed size;
                                    ' the ScaledWidth and ScaledHeight of the result are the size
                                    ' the picture is drawn at.
                                    Dim sample As SampleLoader.SampleResult = loader.LoadSample(iScreenNumber, intTileW, intTileH)

                                    ' A missing picture abandons the whole capture: the images
                                    ' already loaded for this screen are disposed and False is
                                    ' returned before anything is saved.
                                    If sample Is Nothing Then
                                        For Each loaded As SampleLoader.SampleResult In alTiles : loaded.Image.Dispose() : Next
                                        Return False
                                    End If

                                    '-
                                    With sample
                                        'for each image adjust xy pos
                                        .Index = intRowCounter
                                        ' Offset and Left record the tile's row and column.
                                        .Offset = r
                                        .Left = c

                                        ' Attempts and Margin hold the top-left corner of the
                                        ' cell, and Top and Right hold the extra offset that
                                        ' centres the picture in it; the picture is drawn at
                                        ' Attempts + Top, Margin + Right. With a 586-wide cell and
                                        ' a 400-wide picture, Top is (586 - 400) \ 2 = 93.
                                        If Not bScattered Then
                                            '// with tiles... do the default loop logic
                                            .Attempts = arrMaxWidths(c)
                                            .Margin = arrMaxHeights(r)

                                            .Top = (intTileW - .ScaledWidth) \ 2
                                            .Right = (intTileH - .ScaledHeight) \ 2
                                        Else
                                            '// no tiles: find a free place on the canvas
                                            Using finder As New RegionFinder
                                                ' The point returned for the picture's scaled size
                                                ' becomes its corner on the canvas; the search runs
                                                ' on imgTileWallpaper before any picture of this
                                                ' pass is drawn on it.
                                                Dim pt As Point = finder.FindBlankRegion(imgTileWallpaper, .ScaledWidth, .ScaledHeight)
                                                .Attempts = pt.X
                                                .Margin = pt.Y
                                            End Using

                                            ' No centring offset is used, so in free placement the
                                            ' picture is drawn exactly at the point found.
                                            .Top = 0
                                            .Right = 0
                                        End If

                                    End With
                                    '-

                                    'add to the list
                                    alTiles.Add(sample)

                                    ' Picture numbers in the log are 1-based, so the fourth tile
                                    ' logs as Picture 04 followed by its path.
                                    If SettingsManager.CurrentSettings.LogPictures Then Log.Write(strMsgRenderTile & (intRowCounter + 1).ToString(strMsgTileNumberFormat) & strMsgRenderTileSeparator & sample.Path, False)

                                End Using
                                '-
                            Next
                        Next

                        '// maxWidth each column, maxHeights each row,

                        '// arrays here to manage rows & cols
                        Dim arrColumnWidths(intImageCols) As Integer
                        ' Widest scaled picture per column and tallest per row, filled in the
                        ' second pass below; only the indexes below the column and row counts are
                        ' written.
                        Dim arrRowHeights(intImageRows) As Integer

                        ' Only a grid of exactly 2 rows by 2 columns keeps this True; that layout
                        ' packs the four pictures around the canvas centre instead of into
                        ' columns.
                        Dim bOrphanCase As Boolean = True

                        'only a 2 x 2 layout is the orphan case
                        If intImageRows <> 2 OrElse Not intImageCols = 2 Then bOrphanCase = False

                        ' In the alignment branch, intTotalImgWidth and intTotalImgHeight end up
                        ' holding the space left over, not a total.
                        Dim intTotalImgWidth As Integer
                        Dim intTotalImgHeight As Integer
                        Dim intHorizSpaceRemainder As Integer
                        Dim intVertSpaceRemainder As Integer

                        ' Free placement skips this whole re-layout and keeps the positions that
                        ' RegionFinder gave.
                        If Not bScattered Then

                            intRowCounter = -1
                            iMaxW = 0
                            ' iMaxW and iMaxH restart at 0 for each screen, so the cell outlines
                            ' drawn later use the largest picture of this screen.
                            iMaxH = 0

                            'get the max w/h for each row (and col)
                            For r = 0 To intImageRows - 1
                                For c = 0 To intImageCols - 1
                                    intRowCounter = intRowCounter + 1

                                    ' A second pass over the loaded tiles finds the overall widest
                                    ' and tallest picture plus the widest in each column and the
                                    ' tallest in each row, all from scaled sizes.
                                    If alTiles.Item(intRowCounter).ScaledWidth > iMaxW Then iMaxW = alTiles.Item(intRowCounter).ScaledWidth
                                    If alTiles.Item(intRowCounter).ScaledHeight > iMaxH Then iMaxH = alTiles.Item(intRowCounter).ScaledHeight

                                    If alTiles.Item(intRowCounter).ScaledWidth > arrColumnWidths(c) Then arrColumnWidths(c) = alTiles.Item(intRowCounter).ScaledWidth
                                    If alTiles.Item(intRowCounter).ScaledHeight > arrRowHeights(r) Then arrRowHeights(r) = alTiles.Item(intRowCounter).ScaledHeight
                                Next
                            Next

                            ' bRowColAligns starts True, so every grid other than the 2 x 2 layout
                            ' takes the column-and-row alignment branch.
                            Dim bRowColAligns As Boolean = True
                            Dim bMaxWMaxHAligns As Boolean = False

                            If bOrphanCase Then
                                ' The four pictures meet at the canvas centre with half the
                                ' spacing on each side. With a 1000 x 800 canvas, spacing 10 and a
                                ' 300 x 200 first picture, that picture sits at x = 500 - 300 - 5
                                ' = 195 and y = 400 - 200 - 5 = 195.
                                alTiles.Item(0).Attempts = intImgCentrePadX \ 2 - alTiles.Item(0).ScaledWidth - Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(0).Margin = intImgCentrePadY \ 2 - alTiles.Item(0).ScaledHeight - Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(0).Top = 0
                                ' Top and Right are zeroed so that no cell centring shifts the
                                ' pictures away from the centre cross.
                                alTiles.Item(0).Right = 0

                                ' Index 1 is the top-right picture, 2 the bottom-left and 3 the
                                ' bottom-right, following the row-by-row order of alTiles; in the
                                ' example, the right-hand pictures start at x = 505.
                                alTiles.Item(1).Attempts = intImgCentrePadX \ 2 + Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(1).Margin = intImgCentrePadY \ 2 - alTiles.Item(1).ScaledHeight - Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(1).Top = 0
                                alTiles.Item(1).Right = 0

                                alTiles.Item(2).Attempts = intImgCentrePadX \ 2 - alTiles.Item(2).ScaledWidth - Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(2).Margin = intImgCentrePadY \ 2 + Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(2).Top = 0
                                alTiles.Item(2).Right = 0

                                alTiles.Item(3).Attempts = intImgCentrePadX \ 2 + Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(3).Margin = intImgCentrePadY \ 2 + Me.intCanvasOverlayBorderThickness \ 2
                                alTiles.Item(3).Top = 0
                                alTiles.Item(3).Right = 0

                            ElseIf bRowColAligns Then
                                ' Sums the widest picture of each column and the tallest of each
                                ' row, then adds one spacing per gap, including both outer edges.
                                Dim iTotalColsWidth As Integer = 0
                                Dim iTotalRowsWidth As Integer = 0

                                For temp = 0 To intImageCols - 1
                                    iTotalColsWidth += arrColumnWidths(temp)
                                Next
                                For temp = 0 To intImageRows - 1
                                    iTotalRowsWidth += arrRowHeights(temp)
                                Next

                                ' With column widths of 300 and 400 and a spacing of 10, the width
                                ' becomes 700 + 10 x 3 = 730.
                                iTotalColsWidth += Me.intCanvasOverlayBorderThickness * (intImageCols + 1)
                                iTotalRowsWidth += Me.intCanvasOverlayBorderThickness * (intImageRows + 1)

                                If BotConfig.LogDetails Then
                                    Log.Write(strMsgRenderWidth & CStr(iTotalColsWidth), False)
                                    Log.Write(strMsgRenderHeight & CStr(iTotalRowsWidth), False)
                                End If

                                ' The canvas space the grid leaves over; half of it goes before
                                ' the first column so the block is centred. A 1000-wide canvas
                                ' with the 730 above leaves 270.
                                intTotalImgWidth = intImgCentrePadX - iTotalColsWidth
                                intTotalImgHeight = intImgCentrePadY - iTotalRowsWidth

                                If BotConfig.LogDetails Then
                                    Log.Write(strMsgRenderRemainderWidth & CStr(intTotalImgWidth), False)
                                    Log.Write(strMsgRenderRemainderHeight & CStr(intTotalImgHeight), False)
                                End If

                                ' The flat index restarts so that it walks alTiles in the same
                                ' row-by-row order as before.
                                intRowCounter = -1

                                For rr = 0 To intImageRows - 1
                                    For cc = 0 To intImageCols - 1
                                        intRowCounter = intRowCounter + 1

                                        ' When nothing is left over (0 or less), this tile keeps
                                        ' the horizontal position and centring from the first
                                        ' pass, which were based on equal cells.
                                        If intTotalImgWidth > 0 Then

                                            'so add centre lining of max width col incrementally
                                            alTiles.Item(intRowCounter).Top = (arrColumnWidths(cc) - alTiles.Item(intRowCounter).ScaledWidth) \ 2

                                            ' The x of a column is half the leftover, plus one
                                            ' spacing, plus all earlier column widths, plus one
                                            ' spacing per earlier column. In the example, column 0
                                            ' starts at 135 + 10 = 145 and column 1 at 145 + 300 +
                                            ' 10 = 455, ending at 855 with 145 spare on the right.
                                            If cc = 0 Then
                                                'must setup start spacing when first col reached
                                                alTiles.Item(intRowCounter).Attempts = intTotalImgWidth \ 2 + Me.intCanvasOverlayBorderThickness

                                            Else
                                                'we've already got the previous loop col widths in array to get the offset correct...
                                                Dim iWidthSum As Integer = 0
                                                ' The sum is recomputed for each tile from the
                                                ' widths of the columns to its left.
                                                For tempColCount = 0 To cc - 1
                                                    iWidthSum += arrColumnWidths(tempColCount)
                                                Next

                                                'so add to centre lining padding all the previous accumulative col widths.
                                                alTiles.Item(intRowCounter).Attempts = intTotalImgWidth \ 2 + Me.intCanvasOverlayBorderThickness + iWidthSum + Me.intCanvasOverlayBorderThickness * cc

                                            End If

                                        End If

                                        ' Vertical placement mirrors the horizontal one using row
                                        ' heights, and it is skipped in the same way when no
                                        ' height is left over.
                                        If intTotalImgHeight > 0 Then
                                            'so add centre lining of max row height incrementally
                                            alTiles.Item(intRowCounter).Right = (arrRowHeights(rr) - alTiles.Item(intRowCounter).ScaledHeight) \ 2

                                            If rr = 0 Then
                                                alTiles.Item(intRowCounter).Margin = intTotalImgHeight \ 2 + Me.intCanvasOverlayBorderThickness
                                            Else
                                                'we've already got the previous loop row heights in array to get the offset correct...

                                                Dim iHeightSum As Integer = 0
                                                For tempRowCount = 0 To rr - 1
                                                    iHeightSum += arrRowHeights(tempRowCount)
                                                Next

                                                'so add to centre lining padding all the previous accumulative row heights.
                                                alTiles.Item(intRowCounter).Margin = intTotalImgHeight \ 2 + Me.intCanvasOverlayBorderThickness + iHeightSum + Me.intCanvasOverlayBorderThickness * rr
                                            End If

                                        End If
                                    Next
                                Next

                            ElseIf bMaxWMaxHAligns Then

                                If BotConfig.LogDetails Then
                                    Log.Write(strMsgRenderMaxWidth & CStr(iMaxW), False)
                                    Log.Write(strMsgRenderMaxHeight & CStr(iMaxH), False)
                                End If

                                'doesnt use col/row width arrays. simply aligns to max in both directions.

                                intTotalImgWidth = iMaxW * intImageCols + Me.intCanvasOverlayBorderThickness * (intImageCols + 1)
                                intTotalImgHeight = iMaxH * intImageRows + Me.intCanvasOverlayBorderThickness * (intImageRows + 1)

                                If BotConfig.LogDetails Then
                                    Log.Write(strMsgRenderWidth & CStr(intTotalImgWidth), False)
                                    Log.Write(strMsgRenderHeight & CStr(intTotalImgHeight), False)
                                End If

                                intHorizSpaceRemainder = intImgCentrePadX - intTotalImgWidth
                                intVertSpaceRemainder = intImgCentrePadY - intTotalImgHeight

                                If BotConfig.LogDetails Then
                                    Log.Write(strMsgRenderRemainderWidth & CStr(intHorizSpaceRemainder), False)
                                    Log.Write(strMsgRenderRemainderHeight & CStr(intVertSpaceRemainder), False)
                                End If

                                intRowCounter = -1

                                For rr = 0 To intImageRows - 1
                                    For cc = 0 To intImageCols - 1
                                        intRowCounter = intRowCounter + 1

                                        'so add centre lining of max width col incrementally
                                        If intHorizSpaceRemainder > 0 Then
                                            alTiles.Item(intRowCounter).Top = (iMaxW - alTiles.Item(intRowCounter).ScaledWidth) \ 2

                                            If cc = 0 Then
                                                alTiles.Item(intRowCounter).Attempts = intHorizSpaceRemainder \ 2 + Me.intCanvasOverlayBorderThickness

                                            Else
                                                alTiles.Item(intRowCounter).Attempts = intHorizSpaceRemainder \ 2 + Me.intCanvasOverlayBorderThickness + iMaxW * cc + Me.intCanvasOverlayBorderThickness * cc
                                            End If

                                        End If

                                        'so add centre lining of max row height incrementally
                                        If intVertSpaceRemainder > 0 Then
                                            alTiles.Item(intRowCounter).Right = (iMaxH - alTiles.Item(intRowCounter).ScaledHeight) \ 2

                                            If rr = 0 Then
                                                alTiles.Item(intRowCounter).Margin = intVertSpaceRemainder \ 2 + Me.intCanvasOverlayBorderThickness
                                            Else
                                                alTiles.Item(intRowCounter).Margin = intVertSpaceRemainder \ 2 + Me.intCanvasOverlayBorderThickness + iMaxH * rr + Me.intCanvasOverlayBorderThickness * rr
                                            End If

                                        End If
                                    Next
                                Next

                            End If

                        End If
                        '// photo tile end

                        Dim imgComposite As New Bitmap(intOriginWidth, intOriginHeight)    'i.e the current iterated screen

                        '-
                        'create the single screen composite...

                        Using gSingleScreen As Graphics = Graphics.FromImage(imgComposite)

                            ' Each screen bitmap starts in the border colour, which shows wherever
                            ' neither a border picture nor the canvas covers it.
                            gSingleScreen.Clear(SettingsManager.CurrentSettings.BorderColor)
                            gSingleScreen.InterpolationMode = InterpolationMode.HighQualityBicubic

                            'only draw a background picture if the user hasn't chosen a plain colour backdrop and a picture is set...
                            If Not SettingsManager.CurrentSettings.BorderIsColor AndAlso SettingsManager.CurrentSettings.BorderPicture <> strMsgUnknown Then

                                'get a validated path
                                Dim strBg As String
                                ' mtdCalcWallpaperBg returns a path that existed when it was
                                ' checked, or strMsgUnknown after logging the bad choice.
                                strBg = mtdCalcWallpaperBg()

                                If strBg <> strMsgUnknown Then

                                    ' The border picture is stretched or tiled to the full screen
                                    ' size, not just to the border strips; the canvas drawn later
                                    ' covers the middle.
                                    Dim bmpBg As Bitmap = mtdLoadWholeDesktopHT(strBg, intOriginWidth, intOriginHeight, SettingsManager.CurrentSettings.BorderPictureTiled)

                                    ' A load failure returns Nothing, which is already logged, and
                                    ' leaves the border colour in place.
                                    If bmpBg IsNot Nothing Then
                                        gSingleScreen.DrawImage(bmpBg, 0, 0)
                                        bmpBg.Dispose()
                                        bBgDrawn = True
                                    End If
                                End If
                            End If

                            Dim bBgOverlay As Boolean = True

                            'keep the loaded canvas when placing freely, otherwise start a new one
                            If bScattered Then
                                ' In free placement, the canvas from mtdLoadWallpaper or the blank
                                ' one made earlier is kept, so earlier pictures remain; grid mode
                                ' starts a new canvas on every screen.
                                If imgTileWallpaper Is Nothing Then imgTileWallpaper = New Bitmap(intImgCentrePadX, intImgCentrePadY)
                            Else
                                imgTileWallpaper = New Bitmap(intImgCentrePadX, intImgCentrePadY)
                            End If

                            Using gCanvas As Graphics = Graphics.FromImage(imgTileWallpaper)

                                'draw a coloured canvas background only if no background picture was drawn
                                If Not SettingsManager.CurrentSettings.CanvasAsBorder AndAlso SettingsManager.CurrentSettings.CanvasIsColor AndAlso Not bScattered AndAlso Not bBgDrawn Then
                                    ' The colour fill runs only in grid mode, when the canvas is
                                    ' not set to use the border and no border picture was drawn;
                                    ' without it, the new grid canvas keeps transparent pixels,
                                    ' through which the screen background shows.
                                    gCanvas.Clear(SettingsManager.CurrentSettings.CanvasColor)
                                End If

                                'canvas background picture
                                Dim bCentreBgDrawn As Boolean
                                ' A canvas picture is used only when the canvas is neither a
                                ' colour nor the border, and a picture is set.
                                If Not SettingsManager.CurrentSettings.CanvasIsColor AndAlso Not SettingsManager.CurrentSettings.CanvasAsBorder AndAlso SettingsManager.CurrentSettings.CanvasPicture <> strMsgUnknown Then

                                    Dim strBgCentre As String = mtdCalcWallpaperBgCentre()

                                    If strBgCentre <> strMsgUnknown Then

                                        ' The canvas picture is stretched or tiled to the canvas
                                        ' size and drawn at its origin, underneath the pictures
                                        ' that follow.
                                        Dim bmpBgCentre As Bitmap = mtdLoadWholeDesktopHT(strBgCentre, intImgCentrePadX, intImgCentrePadY, SettingsManager.CurrentSettings.CanvasPictureTiled)

                                        If bmpBgCentre IsNot Nothing Then
                                            gCanvas.DrawImage(bmpBgCentre, 0, 0)
                                            bmpBgCentre.Dispose()
                                            bCentreBgDrawn = True
                                        End If
                                    End If
                                End If

                                gCanvas.InterpolationMode = InterpolationMode.HighQualityBilinear

                                Dim q As Integer
                                ' Pictures are drawn in alTiles order, row by row, so later tiles
                                ' overlap earlier ones wherever they meet.
                                For q = 0 To alTiles.Count - 1
                                    Dim eachImg As SampleLoader.SampleResult = alTiles.Item(q)

                                    With eachImg
                                        ' Each picture is drawn at its cell corner plus its
                                        ' centring offset, at its scaled size.
                                        gCanvas.DrawImage(.Image, .Attempts + .Top, .Margin + .Right, .ScaledWidth, .ScaledHeight)
                                    End With

                                    ' Each image is released right after it is drawn and its
                                    ' reference cleared, so the cleanup loop after the screen
                                    ' skips it; the steps that remain for this tile use only its
                                    ' numbers and Path.
                                    alTiles.Item(q).Image.Dispose()
                                    alTiles.Item(q).Image = Nothing

                                    ' Forces a full garbage collection after every picture.
                                    GC.Collect()

                                    With eachImg
                                        If SettingsManager.CurrentSettings.Captions(iScreenNumber) Then
                                            ' The caption goes at the picture's bottom-left
                                            ' corner, just below it, in 10-point text, drawn
                                            ' through a separate Graphics on the same canvas
                                            ' bitmap.
                                            mtdTextNameSizeLayoutCentre(imgTileWallpaper, .Attempts + .Top, .Margin + .Right + .ScaledHeight, strMsgLayoutFont, 10, Color.Gainsboro, Path.GetFileName(alTiles.Item(q).Path))
                                        End If

                                        If SettingsManager.CurrentSettings.EdgeLines Then
                                            ' Width and height are reduced by 1 so the right and
                                            ' bottom lines fall on the picture's last pixel column
                                            ' and row rather than one past them.
                                            mtdDrawEdgeBorderClone(gCanvas, SettingsManager.CurrentSettings.EdgeLineLight, SettingsManager.CurrentSettings.EdgeLineDark, SettingsManager.CurrentSettings.EdgeLineWidth, .Attempts + .Top, .Margin + .Right, .ScaledWidth - 1, .ScaledHeight - 1)
                                        End If

                                        'draw clone margin
                                        If Not bScattered AndAlso SettingsManager.CurrentSettings.CellOutlines Then
                                            ' In the 2 x 2 layout, the outline follows each
                                            ' picture's own size at its corner; otherwise it marks
                                            ' a box the size of the screen's largest picture from
                                            ' the cell corner.
                                            If bOrphanCase AndAlso intImageRows * intImageCols = 4 Then
                                                mtdDrawEdgeBorderClone(gCanvas, Color.DarkGray, Color.DarkGray, 1, .Attempts, .Margin, .ScaledWidth, .ScaledHeight)
                                            Else
                                                mtdDrawEdgeBorderClone(gCanvas, Color.DarkGray, Color.DarkGray, 1,
                                                                     .Attempts,
                                                                     .Margin,
                                                                     iMaxW,
                                                                     iMaxH)
                                            End If
                                        End If
                                    End With

                                Next

                                ' Free placement writes one caption for the whole screen, the last
                                ' picture's file name, and mtdTextNameSizeCentre first draws its
                                ' cached patch at that spot and then the text.
                                If bScattered AndAlso SettingsManager.CurrentSettings.Captions(iScreenNumber) Then
                                    ' The y is the canvas height minus 25, measured from the top
                                    ' of the screen bitmap, while x is the left border.
                                    mtdTextNameSizeCentre(imgComposite, intCanvasBorderL, intImgCentrePadY - 20 - 5, strMsgLayoutFont, 10, Color.Gainsboro, Path.GetFileName(alTiles.Item(alTiles.Count - 1).Path))
                                End If

                                'save the canvas so the next run can add to it
                                If bScattered Then imgTileWallpaper.Save(strSaveBgTempJpg, ImageFormat.Png)

                                ' The trial band is drawn only when the program is unlicensed and
                                ' the trial has expired.
                                If Not TrialManager.IsLicensed() AndAlso TrialManager.IsExpired() Then

                                    Dim strTxt As String = strMsgLayoutFont
                                    Dim hx As Integer = 12
                                    Dim cForeColour As Color = Color.White
                                    ' An alpha of 64 out of 255 makes the black band about one
                                    ' quarter opaque over the canvas.
                                    Dim cBgColour As Color = Color.FromArgb(64, 0, 0, 0)

                                    ' The band is twice the text size tall, 24 pixels for hx = 12,
                                    ' and spans the full canvas width at its bottom edge.
                                    Dim hf As Integer = hx * 2

                                    Dim rj As Rectangle = New Rectangle(0, intImgCentrePadY - hf, intImgCentrePadX, hf)

                                    gCanvas.FillRectangle(New SolidBrush(cBgColour), rj)

                                    Dim idt As String = String.Format(strMsgTimeTimeTill, TrialManager.ElapsedDays(), TrialManager.TrialLength())

                                    ' Any Chr(176) character in the formatted text is replaced by
                                    ' strMsgUnknown.
                                    If idt.Contains(Chr(176)) Then idt = idt.Replace(Chr(176), strMsgUnknown)

                                    Dim gg As Graphics = gCanvas
                                    ' The text starts 5 pixels from the left at the top of the
                                    ' band; strTxt holds the font name, not the message.
                                    mtdTextNameSizeLayoutCentre(gg, 5, intImgCentrePadY - hf, strTxt, hx, cForeColour, idt)

                                End If

                                ' The finished canvas is placed inside the borders at its own
                                ' size, so the border area of the screen bitmap stays as drawn
                                ' above.
                                gSingleScreen.DrawImage(imgTileWallpaper, intCanvasBorderL, intCanvasBorderT, intImgCentrePadX, intImgCentrePadY)

                            End Using

                            ' The outer line frames the canvas rectangle, with its right and
                            ' bottom lines on the far edge of the canvas.
                            If SettingsManager.CurrentSettings.OuterLine Then
                                '//add an outer border around the canvas
                                mtdDrawEdgeBorderClone(gSingleScreen, SettingsManager.CurrentSettings.OuterLineLight, SettingsManager.CurrentSettings.OuterLineDark, SettingsManager.CurrentSettings.OuterLineWidth, intCanvasBorderL, intCanvasBorderT, intImgCentrePadX, intImgCentrePadY)
                            End If
                        End Using
                        '-

                        'draw the screen composite onto the whole desktop composite...
                        ' A screen left of or above the primary one is wrapped round to the far
                        ' side, where the desktop's tiling from 0,0 shows it.
                        g.DrawImage(imgComposite, New Rectangle((intOriginLeftPrimary + rect.Width) Mod rect.Width, (intOriginTopPrimary + rect.Height) Mod rect.Height, intOriginWidth, intOriginHeight))

                        ' Adds rows times columns for each screen, which is the number of pictures
                        ' loaded for it.
                        SettingsManager.CurrentSettings.PicturesShown += CLng(intImageRows * intImageCols)

                        Dim i As Integer
                        ' Only images not already released during drawing are disposed here.
                        For i = 0 To alTiles.Count - 1
                            If Not alTiles.Item(i).Image Is Nothing Then
                                alTiles.Item(i).Image.Dispose()
                                alTiles.Item(i).Image = Nothing
                            End If
                        Next
                        alTiles = Nothing

                        ' The canvas and the screen bitmap are released at the end of every screen
                        ' pass, so the next screen starts with imgTileWallpaper set to Nothing.
                        imgTileWallpaper.Dispose()
                        imgTileWallpaper = Nothing

                        imgComposite.Dispose()
                        imgComposite = Nothing

                        'screen iteration loop END
                    Next

                    'so when everything is collected and rendered to a composite, save composite to path.
                    bmpComposite.Save(strFileToSaveTemp, ImageFormat.Bmp)

                    ' Elapsed time is measured from the Log.StartTimer call at the start of this
                    ' method.
                    Log.Write(strMsgDivider, False)
                    Log.Write(strMsgRenderCompleteMsgPreDesc & Log.FormatElapsed(), False)
                End Using
            End Using

            Return True

        Catch ex As Exception
            ' Any exception from composing, drawing or saving ends here: the method name and
            ' message are logged and False is returned, and files already deleted stay deleted.
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & strMsgExceptionMessage & ex.Message, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Resolves the border picture setting to an existing file. Path.Combine returns its second
    ''' part when that part is rooted, so a full path also passes the first test. A name containing
    ''' &lt;Previous&gt; skips the folder lookup and must exist as given; otherwise the bad value is
    ''' logged and strMsgUnknown is returned.
    ''' </summary>
    Private Function mtdCalcWallpaperBg() As String

        'look in the app's BG folder first, then use the path as given

        Dim strReturnVar As String = strMsgUnknown

        If Not SettingsManager.CurrentSettings.BorderPicture.Contains("<Previous>") AndAlso File.Exists(Path.Combine(BotConfig.BackgroundFolder, SettingsManager.CurrentSettings.BorderPicture)) Then
            strReturnVar = Path.Combine(BotConfig.BackgroundFolder, SettingsManager.CurrentSettings.BorderPicture)
        ElseIf File.Exists(SettingsManager.CurrentSettings.BorderPicture) Then
            strReturnVar = SettingsManager.CurrentSettings.BorderPicture
        Else
            Log.Write(strMsgBGChoiceInvalid & SettingsManager.CurrentSettings.BorderPicture)
        End If

        Return strReturnVar

    End Function
    ''' <summary>
    ''' Performs the same lookup as mtdCalcWallpaperBg, applied to the canvas picture setting.
    ''' </summary>
    Private Function mtdCalcWallpaperBgCentre() As String

        'look in the app's BG folder first, then use the path as given

        Dim strReturnVar As String = strMsgUnknown

        If Not SettingsManager.CurrentSettings.CanvasPicture.Contains("<Previous>") AndAlso File.Exists(Path.Combine(BotConfig.BackgroundFolder, SettingsManager.CurrentSettings.CanvasPicture)) Then
            strReturnVar = Path.Combine(BotConfig.BackgroundFolder, SettingsManager.CurrentSettings.CanvasPicture)
        ElseIf File.Exists(SettingsManager.CurrentSettings.CanvasPicture) Then
            strReturnVar = SettingsManager.CurrentSettings.CanvasPicture
        Else
            Log.Write(strMsgBGChoiceInvalid & SettingsManager.CurrentSettings.CanvasPicture)
        End If

        Return strReturnVar

    End Function

    '-
    Private Function mtdGetWholeDesktopSize() As Rectangle
        'passes back a rect that includes the top/left and right/bottom extents of all desktops

        Dim intLeft = Screen.PrimaryScreen.Bounds.Left
        Dim intTop = Screen.PrimaryScreen.Bounds.Top
        Dim intRight = Screen.PrimaryScreen.Bounds.Right
        Dim intBottom = Screen.PrimaryScreen.Bounds.Bottom
        Dim i As Integer
        ' Starts from the primary screen's bounds and widens them to the outermost edges of all
        ' screens. Left and Top may be negative; CaptureToFile uses only Width and Height for the
        ' bitmap and wraps each screen's position with Mod. With a 1920-wide primary screen at x 0
        ' and a second screen at x -1920, the rectangle is 3840 wide and the second screen lands
        ' at (-1920 + 3840) Mod 3840 = 1920.
        For i = 0 To Screen.AllScreens.Count - 1
            Dim scrn As Screen = Screen.AllScreens(i)
            If scrn.Bounds.Left < intLeft Then intLeft = scrn.Bounds.Left
            If scrn.Bounds.Top < intTop Then intTop = scrn.Bounds.Top
            If scrn.Bounds.Right > intRight Then intRight = scrn.Bounds.Right
            If scrn.Bounds.Bottom > intBottom Then intBottom = scrn.Bounds.Bottom
        Next

        ' Width and height span from the leftmost and topmost screen edge to the furthest one, so
        ' bmpComposite covers every screen. Two 1920 x 1080 screens side by side give 3840 x
        ' 1080, whichever of them is the primary one.
        Return New Rectangle(intLeft, intTop, intRight - intLeft, intBottom - intTop)

    End Function
    ''' <summary>
    ''' Requires intImgCentrePadX and intImgCentrePadY to be set for the current screen, and returns
    ''' True only when the file exists and matches that size. The copy made by New Bitmap(bgFile) is
    ''' needed because bgFile is disposed at the end of its Using. A size mismatch leaves
    ''' imgTileWallpaper as it was, a missing file sets it to Nothing, and an exception, such as
    ''' from an unreadable image, returns False.
    ''' </summary>
    Private Function mtdLoadWallpaper(strBgTempFile As String) As Boolean
        Try
            'load the previously saved canvas if it matches the current canvas size

            If File.Exists(strBgTempFile) Then
                Using bgFile As Bitmap = New Bitmap(strBgTempFile)
                    If bgFile.Width = intImgCentrePadX AndAlso bgFile.Height = intImgCentrePadY Then
                        If BotConfig.LogDetails Then Log.Write(strMsgRenderLoadingWallpaper, False)
                        imgTileWallpaper = New Bitmap(bgFile)
                    End If
                End Using

                If Not imgTileWallpaper Is Nothing Then
                    Return True
                End If

            Else
                imgTileWallpaper = Nothing
            End If

            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Computes the size a picture may take. Grid mode divides the canvas, minus cols + 1 or rows +
    ''' 1 spacings, evenly into cells and writes each column's x and each row's y into the arrays;
    ''' intMaxH fills the caller's array even though it is ByVal, because arrays are reference
    ''' types. For an 1800 x 1000 canvas with 3 x 2 cells and a spacing of 10, the width is (1800 -
    ''' 40) \ 3 = 586 and the height (1000 - 30) \ 2 = 485.
    ''' </summary>
    Private Sub mtdCalcRandomPad(ByRef canvasW As Integer, ByRef canvasH As Integer, ByRef intMaxW() As Integer, intMaxH() As Integer)

        Dim intFullWidthNoMargin As Integer = (intCanvasBgFreeformCols + 1) * intCanvasOverlayBorderThickness
        Dim intFullHeightNoMargin As Integer = (intCanvasBgFreeformRows + 1) * intCanvasOverlayBorderThickness

        If Not bCanvasBgPicture Then

            ' Grid mode deletes the wallpaper file.
            If File.Exists(BotConfig.WallpaperFile) Then BotConfig.TryDeleteFile(BotConfig.WallpaperFile)

            canvasW = (intImgCentrePadX - intFullWidthNoMargin) \ intCanvasBgFreeformCols
            canvasH = (intImgCentrePadY - intFullHeightNoMargin) \ intCanvasBgFreeformRows

            If BotConfig.LogDetails Then
                Log.Write(strMsgRandomPadWidth & CStr(canvasW), False)
                Log.Write(strMsgRandomPadHeight & CStr(canvasH), False)
            End If

            Dim m As Integer
            ' A column's x is m + 1 spacings plus m cells, giving 10, 606 and 1202 in the example;
            ' the last cell ends at 1788, which leaves one spacing plus the 2 pixels lost to
            ' integer division.
            For m = 0 To intCanvasBgFreeformCols - 1
                intMaxW(m) = intCanvasOverlayBorderThickness * (m + 1) + canvasW * m
            Next

            Dim p As Integer
            For p = 0 To intCanvasBgFreeformRows - 1
                'position of each row: spacing plus the heights of the rows before it
                intMaxH(p) = intCanvasOverlayBorderThickness * (p + 1) + canvasH * p
            Next

            If BotConfig.LogDetails Then
                Log.Write(strMsgRandomPadMultipleWidth & CStr(intImgCentrePadX), False)
                Log.Write(strMsgRandomPadMultipleHeight & CStr(intImgCentrePadY), False)
            End If

            '-
        Else

            'free placement: random size within the configured percentages

            canvasW = Convert.ToInt32(BotConfig.RoundDecimal(New Decimal(rng.Next(CInt(intImgCentrePadX * (SettingsManager.CurrentSettings.ScatterMinPercent * 0.01)), CInt(intImgCentrePadX * (SettingsManager.CurrentSettings.ScatterMaxPercent * 0.01)))), -1))
            ' Width and height are drawn independently, between ScatterMinPercent and
            ' ScatterMaxPercent of the canvas width or height, and passed through
            ' BotConfig.RoundDecimal. Random.Next excludes the upper bound and throws
            ' ArgumentOutOfRangeException when the lower bound exceeds it; CaptureToFile catches
            ' that exception and returns False.
            canvasH = Convert.ToInt32(BotConfig.RoundDecimal(New Decimal(rng.Next(CInt(intImgCentrePadY * (SettingsManager.CurrentSettings.ScatterMinPercent * 0.01)), CInt(intImgCentrePadY * (SettingsManager.CurrentSettings.ScatterMaxPercent * 0.01)))), -1))

            ' SmallestSize is a floor applied after rounding, so on a small canvas it can exceed
            ' the maximum percentage.
            If canvasW < SettingsManager.CurrentSettings.SmallestSize Then
                canvasW = SettingsManager.CurrentSettings.SmallestSize
                If BotConfig.LogDetails Then Log.Write(strMsgRandomPadMinWidth & CStr(SettingsManager.CurrentSettings.SmallestSize), False)
            End If

            If canvasH < SettingsManager.CurrentSettings.SmallestSize Then
                canvasH = SettingsManager.CurrentSettings.SmallestSize
                If BotConfig.LogDetails Then Log.Write(strMsgRandomPadMinHeight & CStr(SettingsManager.CurrentSettings.SmallestSize), False)
            End If

        End If
        '-
    End Sub

    ''' <summary>
    ''' Shrinks or enlarges the size by the smaller of the two ratios, which keeps the aspect and
    ''' fits both limits. With limits of 400 x 300, a picture of 800 x 400 gives ratios 0.5 and 0.75
    ''' and becomes 400 x 200, and a picture of 200 x 100 gives 2 and 3 and becomes 400 x 200. Being
    ''' Shared, it needs no instance.
    ''' </summary>
    Friend Shared Function mtdCalcScale(intMaxW As Integer, intMaxH As Integer, ByRef intActualW As Integer, ByRef intActualH As Integer, bEnlarge As Boolean, bCaching As Boolean) As Boolean

        'scales the size by the smaller of the width and height ratios

        Try

            ' This is Single division, so a zero current size produces an infinite ratio instead
            ' of raising an error, and the other ratio is then chosen.
            Dim RatioMaxWidth As Single = CType(intMaxW, Single) / CType(intActualW, Single)
            Dim RatioMaxHeight As Single = CType(intMaxH, Single) / CType(intActualH, Single)
            Dim nRatio As Single = If(RatioMaxWidth < RatioMaxHeight, RatioMaxWidth, RatioMaxHeight)

            ' CType to Integer rounds to the nearest integer, with halves going to the even one.
            intActualW = CType(intActualW * nRatio, Integer)
            intActualH = CType(intActualH * nRatio, Integer)

            Return True

        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & strMsgExceptionMessage & ex.Message, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This overload opens a Graphics on bmp for one caption and disposes it afterwards; the
    ''' Graphics overload does the drawing.
    ''' </summary>
    Private Sub mtdTextNameSizeLayoutCentre(ByRef bmp As Bitmap, x As Integer, y As Integer, strTextNameSizeLayoutFont As String, intTextNameSizeLayoutFontSize As Integer, cTextNameSizeLayoutColour As Color, strTextNameSizeLayoutText As String)
        Using g As Graphics = Graphics.FromImage(bmp)
            mtdTextNameSizeLayoutCentre(g, x, y, strTextNameSizeLayoutFont, intTextNameSizeLayoutFontSize, cTextNameSizeLayoutColour, strTextNameSizeLayoutText)
        End Using
    End Sub

    ''' <summary>
    ''' Draws the text with its top-left corner at x, y, using the named font at the given point
    ''' size; failures are logged and swallowed, so a bad caption does not stop the capture.
    ''' </summary>
    Private Sub mtdTextNameSizeLayoutCentre(ByRef g As Graphics, x As Integer, y As Integer, strTextNameSizeLayoutFont As String, intTextNameSizeLayoutFontSize As Integer, cTextNameSizeLayoutColour As Color, strTextNameSizeLayoutText As String)
        Try
            Using f As New Font(strTextNameSizeLayoutFont, intTextNameSizeLayoutFontSize), b As New SolidBrush(cTextNameSizeLayoutColour)
            g.DrawString(strTextNameSizeLayoutText, f, b, x, y)
            End Using
        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & strMsgExceptionMessage & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' This overload opens a Graphics on bmp for one patch-backed caption and disposes it after the
    ''' Graphics overload has drawn.
    ''' </summary>
    Private Sub mtdTextNameSizeCentre(ByRef bmp As Bitmap, x As Integer, y As Integer, strTextNameSizeLayoutFont As String, intTextNameSizeLayoutFontSize As Integer, cTextNameSizeLayoutColour As Color, strTextNameSizeLayoutText As String)
        Using g As Graphics = Graphics.FromImage(bmp)
            mtdTextNameSizeCentre(g, x, y, strTextNameSizeLayoutFont, intTextNameSizeLayoutFontSize, cTextNameSizeLayoutColour, strTextNameSizeLayoutText)
        End Using
    End Sub

    ''' <summary>
    ''' Draws a caption over a cached patch of canvas pixels. The patch is copied from
    ''' imgTileWallpaper at x, y on the first call only, at the caption width known then. Every call
    ''' stretches that patch to the current width and height before drawing the text, so it covers
    ''' whatever lies beneath.
    ''' </summary>
    Private Sub mtdTextNameSizeCentre(ByRef g As Graphics, x As Integer, y As Integer, strTextNameSizeLayoutFont As String, intTextNameSizeLayoutFontSize As Integer, cTextNameSizeLayoutColour As Color, strTextNameSizeLayoutText As String)
        Try
            Using f As New Font(strTextNameSizeLayoutFont, intTextNameSizeLayoutFontSize), b As New SolidBrush(cTextNameSizeLayoutColour)

            Dim sizeF As SizeF = g.MeasureString(strTextNameSizeLayoutText, f)
            ' intCloneMargin only grows: with captions measuring 180 and then 120 pixels wide,
            ' both are drawn over a 180-wide patch.
            If sizeF.Width > intCloneMargin Then intCloneMargin = CInt(sizeF.Width)

            Dim w As Integer = intCloneMargin
            Dim h As Integer = CInt(sizeF.Height)

            If bmpTileOverlay Is Nothing Then
                Dim rect As Rectangle = New Rectangle(x, y, w, h)

                'cache the part of the canvas behind the text
                Dim bmpCache As New Bitmap(rect.Width, rect.Height)

                Using gCache As Graphics = Graphics.FromImage(bmpCache)
                    ' SourceCopy copies the canvas pixels, alpha included, into the cache rather
                    ' than blending them onto its empty pixels.
                    gCache.CompositingMode = CompositingMode.SourceCopy

                    'draw to target
                    gCache.DrawImage(imgTileWallpaper, New Rectangle(0, 0, rect.Width, rect.Height), rect, GraphicsUnit.Pixel)

                    'cache the target
                    bmpTileOverlay = bmpCache

                End Using

            End If

            g.DrawImage(bmpTileOverlay, New Rectangle(x, y, w, h))

            g.DrawString(strTextNameSizeLayoutText, f, b, x, y)
            End Using

        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & strMsgExceptionMessage & ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a bitmap of the given size cleared to the canvas colour, then tiles the picture from
    ''' 0, 0 or stretches it over the whole area. The caller owns and disposes the result, and any
    ''' failure is logged and returns Nothing. For example, a 300-wide picture on a 1000-wide area
    ''' is drawn at x 0, 300, 600 and 900, with the last copy clipped at 1000.
    ''' </summary>
    Private Function mtdLoadWholeDesktopHT(strFileSourcePath As String, WholeDesktopWidth As Integer, WholeDesktopHeight As Integer, bTile As Boolean) As Bitmap
        Try

            Dim imgBg As Bitmap
            imgBg = New Bitmap(WholeDesktopWidth, WholeDesktopHeight)

            Dim b As New Bitmap(strFileSourcePath)

            Using g As Graphics = Graphics.FromImage(imgBg)
                ' The bitmap is cleared to CanvasColor even when it holds the border picture; that
                ' colour shows only where the picture leaves gaps or transparent pixels.
                g.Clear(SettingsManager.CurrentSettings.CanvasColor)

                If bTile Then
                    'tile the image across the whole area
                    For w = 0 To WholeDesktopWidth Step b.Width
                        For h = 0 To WholeDesktopHeight Step b.Height
                            g.DrawImage(b, w, h)
                        Next
                    Next

                Else
                    'stretched wallpaper logic
                    g.DrawImage(b, New Rectangle(0, 0, WholeDesktopWidth, WholeDesktopHeight))
                End If

                g.Save()
            End Using

            b.Dispose()
            Return imgBg
        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & strMsgExceptionMessage & ex.Message, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Deletes the saved canvas file of each screen, named as in CaptureToFile with the screen
    ''' index before the extension, and drops the in-memory canvas reference. Only the indexes of
    ''' screens attached now are checked. Exceptions are logged and not rethrown.
    ''' </summary>
    Public Sub ClearTileFiles()

        Try

            'get rid of all temp files if happened to be any
            imgTileWallpaper = Nothing

            Dim i As Integer
            For i = 0 To Screen.AllScreens.Count - 1
                Dim strSaveBgTempJpg As String = Path.Combine(Path.GetDirectoryName(BotConfig.WallpaperFile), Path.GetFileNameWithoutExtension(BotConfig.WallpaperFile) & CStr(i) & Path.GetExtension(BotConfig.WallpaperFile))

                If File.Exists(strSaveBgTempJpg) Then BotConfig.TryDeleteFile(strSaveBgTempJpg)
            Next

        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & strMsgExceptionMessage & ex.Message, False)
        End Try

    End Sub

    ''' <summary>
    ''' Draws a bevel-style frame from x, y to x + w, y + h. The right and bottom lines are drawn
    ''' first in the dark colour, then the top and left lines in the light colour, so the light
    ''' lines cover the dark ones at the top-right and bottom-left corners where they meet.
    ''' </summary>
    Private Sub mtdDrawEdgeBorderClone(gScreen As Graphics, cLightColour As Color, cDarkColour As Color, intBorderThickness As Integer, x As Integer, y As Integer, w As Integer, h As Integer)

        Try

            'dark lines on the right and bottom, light lines on the top and left

            Dim penToolTipBorderDark As New Pen(cDarkColour, intBorderThickness)

            Dim xc As Integer = x
            Dim yc As Integer = y
            Dim wc As Integer = x + w
            Dim hc As Integer = y + h

            'bottom dark
            gScreen.DrawLine(penToolTipBorderDark, wc, yc, wc, hc)
            gScreen.DrawLine(penToolTipBorderDark, xc, hc, wc, hc)

            Dim penToolTipBorderLight As New Pen(cLightColour, intBorderThickness)

            gScreen.DrawLine(penToolTipBorderLight, xc, yc, wc, yc)
            gScreen.DrawLine(penToolTipBorderLight, xc, yc, xc, hc)
            penToolTipBorderDark.Dispose()
            penToolTipBorderLight.Dispose()

        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & strMsgExceptionMessage & ex.Message, False)
        End Try

    End Sub

#Region "IDisposable Support"

    ''' <summary>
    ''' Guards Dispose(Boolean) so that repeated calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only imgTileWallpaper is released here, and only when disposing is True.
        If Not Me.disposedValue Then
            If disposing Then
                'dispose managed state (managed objects).
                If Not imgTileWallpaper Is Nothing Then imgTileWallpaper.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' The class has no finalizer, so imgTileWallpaper is released only when a caller calls this
    ''' method.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
#End Region
End Class
