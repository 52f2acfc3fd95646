' Keeps the program's settings in one shared XML document that is cached in memory, with typed
' helpers that read and write strings, booleans stored as 0 or 1, and colors stored as integers.
' LoadSettings sizes the per-screen arrays, builds DefaultSettings and copies them into
' CurrentSettings, then overrides each field from the file. SaveSettings sends every field back
' through the write helpers, which store only values that differ from their defaults. The write
' helpers change the in-memory document and then save the whole file through writesettings;
' SaveSettings holds those saves back with initLock until every field is in, then saves once.
' ParseEntries applies command-line entries to CurrentSettings, to the watched folder and file
' lists and to the start flags, and further helpers read, write and delete values in a
' SettingsStore and save or restore form bounds.
Imports AppResources

Public Class SettingsManager

    ''' <summary>
    ''' Holds one complete set of settings. The class keeps two shared copies, DefaultSettings and
    ''' CurrentSettings. Each array field holds one value per screen, indexed by the screen's
    ''' position in Screen.AllScreens.
    ''' </summary>
    Public Structure SettingsSnapshot
        Public GalleryName As String
        Public PictureIndex As Integer
        Public TimeUnit As String
        Public IntervalValue As Integer
        ''' <summary>
        ''' Rows through BorderBottom are Nothing until allocatearrays runs. Every loop over screens
        ''' indexes them, so they must be allocated before initialise, copydefaults or the reads in
        ''' LoadSettings run.
        ''' </summary>
        Public Rows() As Integer
        Public Columns() As Integer
        Public Spacing() As Integer
        Public Scattered() As Boolean
        Public Captions() As Boolean
        Public BorderLeft() As Integer
        Public BorderTop() As Integer
        Public BorderRight() As Integer
        Public BorderBottom() As Integer
        Public BorderIsColor As Boolean
        Public BorderPicture As String
        Public BorderColor As Color
        Public BorderPictureTiled As Boolean
        Public BorderPictureStretched As Boolean
        Public CanvasIsColor As Boolean
        Public CanvasPicture As String
        Public CanvasColor As Color
        Public CanvasPictureTiled As Boolean
        Public CanvasPictureStretched As Boolean
        Public CanvasAsBorder As Boolean
        Public IsActive As Boolean
        Public OuterLine As Boolean
        Public OuterLineWidth As Integer
        Public OuterLineLight As Color
        Public OuterLineDark As Color
        Public EdgeLines As Boolean
        Public EdgeLineWidth As Integer
        Public EdgeLineLight As Color
        Public EdgeLineDark As Color
        Public CellOutlines As Boolean
        Public PlayAudio As Boolean
        Public TimedChange As Boolean
        Public RunAtStart As Boolean
        Public StartMinimized As Boolean
        Public ErrorReporter As Boolean
        Public IdleSeconds As Integer
        Public EnableHotkeys As Boolean
        Public ConfirmExit As Boolean
        Public ShowLog As Boolean
        Public AutoHide As Boolean
        Public DarkMode As Boolean
        Public HighContrast As Boolean
        Public SmallestSize As Integer
        Public LogPictures As Boolean
        Public ReduceMotion As Boolean
        Public ShowPreview As Boolean
        Public ScatterMinPercent As Integer
        Public ScatterMaxPercent As Integer
        Public HideOnClose As Boolean
        Public DoubleClickChanges As Boolean
        ''' <summary>
        ''' PicturesShown and LastTicks are Long, so LoadSettings reads them with CLng and accepts
        ''' values beyond the Int32 range.
        ''' </summary>
        Public PicturesShown As Long
        Public LastTicks As Long
        ''' <summary>
        ''' SaveSettings stores the options window position only while this is True. LoadSettings
        ''' and copydefaults reset it to False.
        ''' </summary>
        Public IsDirty As Boolean
        ''' <summary>
        ''' These four are set only when BotConfig.OptionsWindow exists. Otherwise they keep their
        ''' earlier values, which are 0 before any window exists.
        ''' </summary>
        Public DefaultX As Integer
        Public DefaultY As Integer
        Public DefaultWidth As Integer
        Public DefaultHeight As Integer
    End Structure

    ''' <summary>
    ''' The single settings document that every read and write uses. Once it is set it is reused, so
    ''' a value written in memory is seen by later reads before the file is saved.
    ''' </summary>
    Private Shared xml As System.Xml.XmlDocument = Nothing
    Private Const singlepathway As String = "HKEY_CURRENT_USER\Software\EvriZo.com\BackgroundBot"
    Private Const singleuser As Boolean = True

    ''' <summary>
    ''' Set by allocatearrays once the arrays exist. LoadSettings checks it so the arrays are
    ''' allocated only once, and reloads do not replace them with zeroed arrays.
    ''' </summary>
    Private Shared initPrg As Boolean
    ''' <summary>
    ''' Set at the end of initialise once the defaults are built. If initialise throws, it stays
    ''' False, and the next LoadSettings or SaveSettings builds the defaults again.
    ''' </summary>
    Private Shared initSet As Boolean

    ''' <summary>
    ''' Changed only by the one-entry lookahead in ParseEntries. It keeps its value from one entry
    ''' to the next and is recorded as text with each folder rule.
    ''' </summary>
    Public Shared IncludeSubfolders As Boolean
    ''' <summary>
    ''' MinimizeOnStart, ChangeRequested, StartInTray and AutoStartEnabled are only ever set to
    ''' True, each by one ParseEntries branch. Nothing in this class clears them.
    ''' </summary>
    Public Shared MinimizeOnStart As Boolean
    Public Shared ChangeRequested As Boolean
    Public Shared StartInTray As Boolean
    Public Shared AutoStartEnabled As Boolean

    ''' <summary>
    ''' The file's last write time, taken when TryLoadDocument parses the file.
    ''' </summary>
    Private Shared lastRead As DateTime
    ''' <summary>
    ''' While this is True, writesettings returns without saving. SaveSettings raises it around its
    ''' batch of writes so the file is saved once instead of once per key.
    ''' </summary>
    Private Shared initLock As Boolean = False

    Public Shared ShowBalloonTips As Boolean = True
    Public Shared PlaySounds As Boolean = True

    ''' <summary>
    ''' Filled by ParseEntries with paths that existed when they were checked. Duplicates are not
    ''' filtered.
    ''' </summary>
    Public Shared WatchedFolders As New List(Of String)
    Public Shared WatchedFiles As New List(Of String)

    ''' <summary>
    ''' Built-in colors copied into DefaultSettings by initialise. Two of them serve as the light
    ''' and dark colors of both line sets, in swapped roles for outer and edge lines.
    ''' </summary>
    Private Shared bkdefincolour As Color = Color.FromArgb(0, 50, 75)
    Private Shared scdefincolour As Color = Color.FromArgb(0, 100, 150)
    Private Shared cfdefincolour As Color = Color.FromArgb(64, 64, 64)
    Private Shared caefcolour As Color = Color.FromArgb(224, 224, 224)
    ''' <summary>
    ''' CurrentSettings holds the live values. DefaultSettings is the baseline every write compares
    ''' against, so a value equal to its default is removed from the file instead of being stored.
    ''' </summary>
    Public Shared CurrentSettings As SettingsSnapshot = Nothing
    Public Shared DefaultSettings As SettingsSnapshot = Nothing
    Public Shared DefaultText As String = Strings2.NullString()

    ''' <summary>
    ''' Makes sure xml is set before any read or write. An existing document is reused at once; a
    ''' missing file gives a new document with only a declaration and a root; otherwise the file is
    ''' parsed. It returns False only when loading throws, e.g. on malformed XML. By then xml is
    ''' already a fresh XmlDocument, so later calls reuse that empty document.
    ''' </summary>
    Public Shared Function TryLoadDocument() As Boolean


        Try
            'if the object is already created, don't reload the file
            If Not xml Is Nothing Then
                Return True
            Else
                'if we can't see the file for any reason, start from an empty document
                If Not System.IO.File.Exists(BotConfig.OptionsFile) Then
                    If xml Is Nothing Then
                        xml = settingbase()
                    End If
                    Return True
                End If


                ' The write time is recorded before parsing, and xml is replaced with a freshly
                ' parsed document.
                Dim fi As New System.IO.FileInfo(BotConfig.OptionsFile)

                If xml Is Nothing OrElse fi.LastWriteTime <> lastRead Then
                    lastRead = fi.LastWriteTime
                    xml = New System.Xml.XmlDocument
                    xml.Load(BotConfig.OptionsFile)
                End If
                Return True
            End If


        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds a document that holds only an XML declaration and an empty root element, taking the
    ''' version, encoding, standalone flag and root name from Strings2. It assigns the shared xml
    ''' field directly as well as returning the document.
    ''' </summary>
    Private Shared Function settingbase() As System.Xml.XmlDocument
        ' Create the root node.
        xml = New System.Xml.XmlDocument

        Dim docNode As System.Xml.XmlDeclaration = xml.CreateXmlDeclaration(Strings2.XmlVersion(), Strings2.XmlEncoding(), Strings2.XmlStandalone())
        Dim rootNode As System.Xml.XmlElement = xml.CreateElement(Strings2.XmlRootName())

        'Insert the new elements into the document.
        xml.InsertBefore(docNode, xml.DocumentElement)
        ' The declaration has to come first. Because the document has no element yet,
        ' DocumentElement is Nothing and InsertBefore appends the declaration; the root then goes
        ' after it.
        xml.InsertAfter(rootNode, docNode)

        Return xml
    End Function

    ''' <summary>
    ''' Gives every per-screen array in both snapshots a new array sized from the current screen
    ''' count, then sets initPrg. Any earlier per-screen values are discarded. It returns False if
    ''' anything throws, and LoadSettings does not check the result.
    ''' </summary>
    Private Shared Function allocatearrays() As Boolean

        Try

            DefaultSettings.Rows = New Integer(Screen.AllScreens.Count) {}
            DefaultSettings.Columns = New Integer(Screen.AllScreens.Count) {}
            DefaultSettings.Spacing = New Integer(Screen.AllScreens.Count) {}
            DefaultSettings.Scattered = New Boolean(Screen.AllScreens.Count) {}
            DefaultSettings.Captions = New Boolean(Screen.AllScreens.Count) {}
            DefaultSettings.BorderLeft = New Integer(Screen.AllScreens.Count) {}
            DefaultSettings.BorderTop = New Integer(Screen.AllScreens.Count) {}
            DefaultSettings.BorderRight = New Integer(Screen.AllScreens.Count) {}
            DefaultSettings.BorderBottom = New Integer(Screen.AllScreens.Count) {}

            CurrentSettings.Rows = New Integer(Screen.AllScreens.Count) {}
            CurrentSettings.Columns = New Integer(Screen.AllScreens.Count) {}
            CurrentSettings.Spacing = New Integer(Screen.AllScreens.Count) {}
            CurrentSettings.Scattered = New Boolean(Screen.AllScreens.Count) {}
            CurrentSettings.Captions = New Boolean(Screen.AllScreens.Count) {}
            CurrentSettings.BorderLeft = New Integer(Screen.AllScreens.Count) {}
            CurrentSettings.BorderTop = New Integer(Screen.AllScreens.Count) {}
            CurrentSettings.BorderRight = New Integer(Screen.AllScreens.Count) {}
            CurrentSettings.BorderBottom = New Integer(Screen.AllScreens.Count) {}

            initPrg = True
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills DefaultSettings with built-in values and writes nothing to the file. The default
    ''' position puts the options window in the bottom-right corner of the primary working area. For
    ''' example, a working area ending at x 1920 and y 1040 with a 400 by 300 window gives DefaultX
    ''' 1520 and DefaultY 740.
    ''' </summary>
    Private Shared Sub initialise()

        Try

            With DefaultSettings
                'set the default values
                .GalleryName = Strings2.DefaultLayoutName()
                .PictureIndex = -1
                .TimeUnit = Strings2.UnitMinutes()
                .IntervalValue = 30

                ' Every screen gets the same defaults. The arrays must already be allocated, or
                ' this throws and initSet stays False.
                For i As Integer = 0 To Screen.AllScreens.Count - 1
                    .Rows(i) = 3
                    .Columns(i) = 4
                    .Spacing(i) = 20
                    .Scattered(i) = False
                    .Captions(i) = False
                    .BorderLeft(i) = 80
                    .BorderTop(i) = 40
                    .BorderRight(i) = 80
                    .BorderBottom(i) = 40
                Next

                .BorderIsColor = True
                .BorderPicture = Strings2.NullString()
                .BorderColor = bkdefincolour
                .BorderPictureTiled = True
                .BorderPictureStretched = False
                .CanvasIsColor = True
                .CanvasPicture = Strings2.NullString()
                .CanvasColor = scdefincolour
                .CanvasPictureTiled = True
                .CanvasPictureStretched = False
                .CanvasAsBorder = True
                .PlayAudio = False
                .TimedChange = True
                .RunAtStart = False
                .StartMinimized = False
                .ErrorReporter = True
                ' The default of 0 lies outside the 1 to 3600 range that ParseEntries accepts, so
                ' 0 comes only from here or from the file.
                .IdleSeconds = 0
                .EnableHotkeys = True
                .ConfirmExit = False
                .ShowLog = False
                .AutoHide = False
                .DarkMode = False
                .HighContrast = False
                .SmallestSize = 48
                .LogPictures = True
                .ReduceMotion = False
                .ShowPreview = True
                .ScatterMinPercent = 20
                .ScatterMaxPercent = 40
                .HideOnClose = False
                .DoubleClickChanges = False
                .PicturesShown = 0
                .LastTicks = 0
                .OuterLine = False
                .OuterLineWidth = 1
                .OuterLineLight = cfdefincolour
                .OuterLineDark = caefcolour
                .EdgeLines = True
                .EdgeLineWidth = 1
                .EdgeLineLight = caefcolour
                .EdgeLineDark = cfdefincolour
                .CellOutlines = False
                .IsDirty = False

                'set the default position at the bottom right of the working area
                If Not BotConfig.OptionsWindow Is Nothing Then
                    .DefaultX = Screen.PrimaryScreen.WorkingArea.Right - BotConfig.OptionsWindow.Width
                    .DefaultY = Screen.PrimaryScreen.WorkingArea.Bottom - BotConfig.OptionsWindow.Height
                    .DefaultWidth = BotConfig.OptionsWindow.Width
                    .DefaultHeight = BotConfig.OptionsWindow.Height
                End If


            End With

            initSet = True

        Catch ex As Exception
            ' The error is only logged. initSet stays False, so the defaults are rebuilt on the
            ' next load or save.
            Log.Write(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies DefaultSettings into CurrentSettings field by field. Every screen takes index 0 of
    ''' each default array, so all screens start alike. PicturesShown and LastTicks are not copied,
    ''' so a forced reset keeps their current values.
    ''' </summary>
    Private Shared Sub copydefaults()
        Try
            With CurrentSettings
                .GalleryName = DefaultSettings.GalleryName
                .PictureIndex = DefaultSettings.PictureIndex
                .TimeUnit = DefaultSettings.TimeUnit
                .IntervalValue = DefaultSettings.IntervalValue

                For i As Integer = 0 To Screen.AllScreens.Count - 1
                    .Rows(i) = DefaultSettings.Rows(0)
                    .Columns(i) = DefaultSettings.Columns(0)
                    .Spacing(i) = DefaultSettings.Spacing(0)
                    .Scattered(i) = DefaultSettings.Scattered(0)
                    .Captions(i) = DefaultSettings.Captions(0)
                    .BorderLeft(i) = DefaultSettings.BorderLeft(0)
                    .BorderTop(i) = DefaultSettings.BorderTop(0)
                    .BorderRight(i) = DefaultSettings.BorderRight(0)
                    .BorderBottom(i) = DefaultSettings.BorderBottom(0)
                Next

                .BorderIsColor = DefaultSettings.BorderIsColor
                .BorderPicture = DefaultSettings.BorderPicture
                .BorderColor = DefaultSettings.BorderColor
                .BorderPictureTiled = DefaultSettings.BorderPictureTiled
                .BorderPictureStretched = DefaultSettings.BorderPictureStretched
                .CanvasIsColor = DefaultSettings.CanvasIsColor
                .CanvasPicture = DefaultSettings.CanvasPicture
                .CanvasColor = DefaultSettings.CanvasColor
                .CanvasPictureTiled = DefaultSettings.CanvasPictureTiled
                .CanvasPictureStretched = DefaultSettings.CanvasPictureStretched
                .CanvasAsBorder = DefaultSettings.CanvasAsBorder
                .PlayAudio = DefaultSettings.PlayAudio
                .TimedChange = DefaultSettings.TimedChange
                .RunAtStart = DefaultSettings.RunAtStart
                .StartMinimized = DefaultSettings.StartMinimized
                .ErrorReporter = DefaultSettings.ErrorReporter
                .IdleSeconds = DefaultSettings.IdleSeconds
                .EnableHotkeys = DefaultSettings.EnableHotkeys
                .ConfirmExit = DefaultSettings.ConfirmExit
                .ShowLog = DefaultSettings.ShowLog
                .AutoHide = DefaultSettings.AutoHide
                .DarkMode = DefaultSettings.DarkMode
                .HighContrast = DefaultSettings.HighContrast
                .SmallestSize = DefaultSettings.SmallestSize
                .LogPictures = DefaultSettings.LogPictures
                .ReduceMotion = DefaultSettings.ReduceMotion
                .ShowPreview = DefaultSettings.ShowPreview
                .ScatterMinPercent = DefaultSettings.ScatterMinPercent
                .ScatterMaxPercent = DefaultSettings.ScatterMaxPercent
                .HideOnClose = DefaultSettings.HideOnClose
                .DoubleClickChanges = DefaultSettings.DoubleClickChanges
                .OuterLine = DefaultSettings.OuterLine
                .OuterLineWidth = DefaultSettings.OuterLineWidth
                .OuterLineLight = DefaultSettings.OuterLineLight
                .OuterLineDark = DefaultSettings.OuterLineDark
                .EdgeLines = DefaultSettings.EdgeLines
                .EdgeLineWidth = DefaultSettings.EdgeLineWidth
                .EdgeLineLight = DefaultSettings.EdgeLineLight
                .EdgeLineDark = DefaultSettings.EdgeLineDark
                .CellOutlines = DefaultSettings.CellOutlines
                .IsDirty = False

                ' The position is recomputed from the live window, not copied from the defaults.
                ' While the window size is unchanged, this gives the same numbers initialise
                ' produced.
                If BotConfig.OptionsWindow IsNot Nothing Then
                    .DefaultX = Screen.PrimaryScreen.WorkingArea.Right - BotConfig.OptionsWindow.Width
                    .DefaultY = Screen.PrimaryScreen.WorkingArea.Bottom - BotConfig.OptionsWindow.Height
                    .DefaultWidth = BotConfig.OptionsWindow.Width
                    .DefaultHeight = BotConfig.OptionsWindow.Height
                End If

            End With


        Catch ex As Exception
            Log.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds CurrentSettings in three steps: allocate the arrays once, build the defaults and copy
    ''' them in, then read each field from the file with its default as fallback. A forced call
    ''' rebuilds the defaults and returns before reading the file, which resets CurrentSettings in
    ''' memory only. The file keeps its values until the next SaveSettings, which removes them
    ''' because they now equal their defaults.
    ''' </summary>
    Public Shared Sub LoadSettings(Optional forced As Boolean = False)

        Try

            ' This runs first because initialise, copydefaults and the read loop below all index
            ' the per-screen arrays.
            If Not initPrg Then allocatearrays()

            'load the defaults only if not already loaded
            'or forced (for resetting)
            If Not initSet Or forced Then
                initialise()
                copydefaults()
                If forced Then Return
            End If

            With CurrentSettings

                ' IsDirty is taken from the defaults, which is always False, so a fresh load
                ' starts clean.
                .IsDirty = DefaultSettings.IsDirty
                .GalleryName = ReadString(Strings2.KeyLayoutName(), Strings2.DefaultLayoutName())
                ' CInt throws on stored text that is not a number. The catch at the end logs it,
                ' and every field after the failing one keeps its earlier value, which on a first
                ' load is the default copied above.
                .PictureIndex = CInt(ReadString(Strings2.KeySortOrder(), CStr(DefaultSettings.PictureIndex)))
                .TimeUnit = ReadString(Strings2.KeyTimeUnit(), DefaultSettings.TimeUnit)
                .IntervalValue = CInt(ReadString(Strings2.KeyInterval(), CStr(DefaultSettings.IntervalValue)))
                ' A unit other than seconds, minutes or hours falls back to minutes, and
                ' IntervalValue is kept as read. For example, an unknown unit with a value of 30
                ' becomes 30 minutes.
                If .TimeUnit <> Strings2.UnitSeconds() And .TimeUnit <> Strings2.UnitMinutes() And .TimeUnit <> Strings2.UnitHours() Then
                    .TimeUnit = Strings2.UnitMinutes()
                End If

                ' Each per-screen key has the screen index appended, e.g. the base key followed by
                ' "0" for the first screen and "2" for the third. A missing key falls back to
                ' index 0 of the default arrays. Keys for screens beyond the current count stay in
                ' the file unread.
                For v As Integer = 0 To Screen.AllScreens.Count - 1
                    .Rows(v) = CInt(ReadString(Strings2.KeyTopMargin() & CStr(v), CStr(DefaultSettings.Rows(0))))
                    .Columns(v) = CInt(ReadString(Strings2.KeyBottomMargin() & CStr(v), CStr(DefaultSettings.Columns(0))))
                    .Spacing(v) = CInt(ReadString(Strings2.KeyLeftMargin() & CStr(v), CStr(DefaultSettings.Spacing(0))))
                    .Scattered(v) = ReadBool(Strings2.KeyScreenEnabled() & CStr(v), DefaultSettings.Scattered(0))
                    .Captions(v) = ReadBool(Strings2.KeyScreenMuted() & CStr(v), DefaultSettings.Captions(0))
                    .BorderLeft(v) = CInt(ReadString(Strings2.KeyWidthLimit() & CStr(v), CStr(DefaultSettings.BorderLeft(0))))
                    .BorderTop(v) = CInt(ReadString(Strings2.KeyHeightLimit() & CStr(v), CStr(DefaultSettings.BorderTop(0))))
                    .BorderRight(v) = CInt(ReadString(Strings2.KeyLeftLimit() & CStr(v), CStr(DefaultSettings.BorderRight(0))))
                    .BorderBottom(v) = CInt(ReadString(Strings2.KeyRightLimit() & CStr(v), CStr(DefaultSettings.BorderBottom(0))))
                Next

                ' Each field is paired with one Strings2 key here. SaveSettings must pair it with
                ' the same key, or a value would be written under one key and read from another.
                .BorderIsColor = ReadBool(Strings2.KeyShowClock(), DefaultSettings.BorderIsColor)
                .BorderPicture = ReadString(Strings2.KeyClockFormat(), DefaultSettings.BorderPicture)
                .BorderColor = ReadColor(Strings2.KeyClockColor(), DefaultSettings.BorderColor)
                .BorderPictureTiled = ReadBool(Strings2.KeyShowSeconds(), DefaultSettings.BorderPictureTiled)
                .BorderPictureStretched = ReadBool(Strings2.KeyShowDate(), DefaultSettings.BorderPictureStretched)
                .CanvasIsColor = ReadBool(Strings2.KeyShowBorder(), DefaultSettings.CanvasIsColor)
                .CanvasPicture = ReadString(Strings2.KeyFontName(), DefaultSettings.CanvasPicture)
                .CanvasColor = ReadColor(Strings2.KeyBorderColor(), DefaultSettings.CanvasColor)
                .CanvasPictureTiled = ReadBool(Strings2.KeyAllowDrag(), DefaultSettings.CanvasPictureTiled)
                .CanvasPictureStretched = ReadBool(Strings2.KeyKeepOnTop(), DefaultSettings.CanvasPictureStretched)
                .CanvasAsBorder = ReadBool(Strings2.KeyShowStatus(), DefaultSettings.CanvasAsBorder)
                .OuterLine = ReadBool(Strings2.KeyUseAltMode(), DefaultSettings.OuterLine)
                .OuterLineWidth = CInt(ReadString(Strings2.KeyOpacityLevel(), CStr(DefaultSettings.OuterLineWidth)))
                .OuterLineLight = ReadColor(Strings2.KeyBackgroundColor(), DefaultSettings.OuterLineLight)
                .OuterLineDark = ReadColor(Strings2.KeyForegroundColor(), DefaultSettings.OuterLineDark)
                .EdgeLines = ReadBool(Strings2.KeyShowTitle(), DefaultSettings.EdgeLines)
                .EdgeLineWidth = CInt(ReadString(Strings2.KeyScaleLevel(), CStr(DefaultSettings.EdgeLineWidth)))
                .EdgeLineLight = ReadColor(Strings2.KeyGridColor(), DefaultSettings.EdgeLineLight)
                .EdgeLineDark = ReadColor(Strings2.KeyGridLineColor(), DefaultSettings.EdgeLineDark)
                .CellOutlines = ReadBool(Strings2.KeyUseGrid(), DefaultSettings.CellOutlines)
                .PlayAudio = ReadBool(Strings2.KeyPlayAudio(), DefaultSettings.PlayAudio)
                .TimedChange = ReadBool(Strings2.KeyLoopAudio(), DefaultSettings.TimedChange)
                .RunAtStart = ReadBool(Strings2.KeyMuteAudio(), DefaultSettings.RunAtStart)
                .StartMinimized = ReadBool(Strings2.KeyShowCursor(), DefaultSettings.StartMinimized)
                .ErrorReporter = ReadBool(Strings2.KeyErrorReporter(), DefaultSettings.ErrorReporter)
                .IdleSeconds = CInt(ReadString(Strings2.KeyIdleSeconds(), CStr(DefaultSettings.IdleSeconds)))
                .EnableHotkeys = ReadBool(Strings2.KeyEnableHotkeys(), DefaultSettings.EnableHotkeys)
                .ConfirmExit = ReadBool(Strings2.KeyConfirmExit(), DefaultSettings.ConfirmExit)
                .ShowLog = ReadBool(Strings2.KeyStartMinimized(), DefaultSettings.ShowLog)
                .AutoHide = ReadBool(Strings2.KeyAutoHide(), DefaultSettings.AutoHide)
                .DarkMode = ReadBool(Strings2.KeyDarkMode(), DefaultSettings.DarkMode)
                .HighContrast = ReadBool(Strings2.KeyHighContrast(), DefaultSettings.HighContrast)
                .SmallestSize = CInt(ReadString(Strings2.KeyFadeDuration(), CStr(DefaultSettings.SmallestSize)))
                .LogPictures = ReadBool(Strings2.KeyUseAnimation(), DefaultSettings.LogPictures)
                .ReduceMotion = ReadBool(Strings2.KeyReduceMotion(), DefaultSettings.ReduceMotion)
                .ShowPreview = ReadBool(Strings2.KeyShowPreview(), DefaultSettings.ShowPreview)
                .ScatterMinPercent = CInt(ReadString(Strings2.KeyPreviewWidth(), CStr(DefaultSettings.ScatterMinPercent)))
                .ScatterMaxPercent = CInt(ReadString(Strings2.KeyPreviewHeight(), CStr(DefaultSettings.ScatterMaxPercent)))
                .HideOnClose = ReadBool(Strings2.KeyLockPosition(), DefaultSettings.HideOnClose)
                .DoubleClickChanges = ReadBool(Strings2.KeyShowHelp(), DefaultSettings.DoubleClickChanges)
                .PicturesShown = CLng(ReadString(Strings2.KeyElapsedTicks(), CStr(DefaultSettings.PicturesShown)))
                .LastTicks = CLng(ReadString(Strings2.KeyLastTicks(), CStr(DefaultSettings.LastTicks)))

            End With


        Catch ex As Exception
            ' Errors are logged and not rethrown, so the caller cannot tell that a load stopped
            ' partway.
            Log.Write(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Applies parsed command-line entries in order, each a name and a value. The name is
    ''' normalised to one canonical command, and plain or bare paths are classed as a folder or a
    ''' file. One branch then acts on the entry: it adds to WatchedFolders or WatchedFiles, sets the
    ''' interval or idle time in CurrentSettings, or raises a start flag. Nothing here saves the
    ''' file; changes to CurrentSettings stay in memory until SaveSettings runs.
    ''' </summary>
    Public Shared Sub ParseEntries(ByRef parser As CommandLineParser)
        Try

            Dim strCMD As String
            Dim strArg As String
            Dim strNxtCMD As String
            Dim strNxtArg As String

            For i As Integer = 0 To parser.Arguments.Count - 1
                Dim isFile As Boolean = False
                Dim isFolder As Boolean = False

                strCMD = parser.Arguments(i).Name
                strArg = parser.Arguments(i).Value

                ' On the last entry the next name and value stay NullString, so the lookahead
                ' below finds no on, yes or off command.
                strNxtCMD = Strings2.NullString()
                strNxtArg = Strings2.NullString()
                If i < parser.Arguments.Count - 1 Then
                    strNxtCMD = parser.Arguments(i + 1).Name
                    strNxtArg = parser.Arguments(i + 1).Value
                End If

                ' Aliases collapse to one canonical name, so each branch below tests a single
                ' value. A name that matches no Case keeps its original text and casing. Because
                ' the tests below compare exactly, such a name acts only if it already equals a
                ' canonical command or names an existing path.
                Select Case strCMD.ToLower

                    Case Strings2.CmdRenamedOld()
                        strCMD = Strings2.CmdRenamedNew()

                    Case Strings2.CmdSeconds(),
                        Strings2.CmdSecondsAlt1(),
                        Strings2.CmdSecondsAlt2()
                        strCMD = Strings2.CmdSeconds()

                    Case Strings2.CmdMinutes(),
                        Strings2.CmdMinutesAlt1(),
                        Strings2.CmdMinutesAlt2()
                        strCMD = Strings2.CmdMinutes()

                    Case Strings2.CmdHours(),
                        Strings2.CmdHoursAlt1(),
                        Strings2.CmdHoursAlt2()
                        strCMD = Strings2.CmdHours()

                    ' These names stay as given, only lower-cased.
                    Case Strings2.CmdPath(),
                        Strings2.CmdFile(),
                        Strings2.CmdFolder(),
                        Strings2.CmdOn(),
                        Strings2.CmdYes(),
                        Strings2.CmdOff(),
                        Strings2.CmdIdle()
                        strCMD = strCMD.ToLower

                    Case Strings2.CmdMinimizedAlt(),
                        Strings2.CmdMinimized()
                        strCMD = Strings2.CmdMinimized()

                    Case Strings2.CmdPauseFullscreen(),
                        Strings2.CmdPauseFullscreenAlt()
                        strCMD = Strings2.CmdPauseFullscreen()

                    Case Strings2.CmdAutoStart()
                        strCMD = Strings2.CmdAutoStart()

                    Case Strings2.CmdTray(),
                        Strings2.CmdTrayAlt()
                        strCMD = Strings2.CmdTray()

                End Select

                'a plain path is either a folder or a file
                If strCMD.ToLower = Strings2.CmdPath() Then
                    If IO.Directory.Exists(strArg) Then
                        isFolder = True
                        strCMD = Strings2.CmdFolder()
                    ElseIf IO.File.Exists(strArg) Then
                        isFile = True
                        strCMD = Strings2.CmdFile()
                    End If
                End If

                ' An entry with no value whose name is an existing folder or file is treated as
                ' that folder or file, so a path given on its own works. The folder test runs
                ' first, so a matching folder takes precedence over a file.
                If strArg = Strings2.NullString() AndAlso IO.Directory.Exists(strCMD) Then
                    strArg = strCMD
                    strCMD = Strings2.CmdFolder()
                    isFolder = True
                End If

                If strArg = Strings2.NullString() AndAlso IO.File.Exists(strCMD) Then
                    strArg = strCMD
                    strCMD = Strings2.CmdFile()
                    isFile = True
                End If

                ' This looks ahead one entry. An on, yes or off command right after this one sets
                ' IncludeSubfolders before this entry is handled, so a folder followed by on
                ' records its rule as enabled. The flag then holds for every later entry until
                ' another on, yes or off appears. The next command is compared as typed, without
                ' lowering.
                If strNxtCMD = Strings2.CmdOn() OrElse strNxtCMD = Strings2.CmdYes() Then
                    IncludeSubfolders = True
                ElseIf strNxtCMD = Strings2.CmdOff() Then
                    IncludeSubfolders = False
                End If

                ' The folder is checked on disk again unless it was already confirmed above. A
                ' folder command whose path does not exist is logged and skipped.
                If strCMD = Strings2.CmdFolder() Then
                    If isFolder OrElse IO.Directory.Exists(strArg) Then
                        WatchedFolders.Add(strArg)

                        ' The folder is recorded with IncludeSubfolders as "True" or "False", the
                        ' CStr text of the Boolean at this point, which already includes any on,
                        ' yes or off command that follows.
                        RecordStore.AddRecord(Strings2.RecordFolders())
                        RecordStore.SetRuleEnabled(Strings2.RecordFolders(), strArg, CStr(IncludeSubfolders))

                    Else
                        Log.Write(Strings2.MsgFolderNotFound() & strArg)
                    End If

                ElseIf strCMD = Strings2.CmdFile() Then
                    ' A missing file is dropped without a log entry, unlike a missing folder.
                    If isFile OrElse IO.File.Exists(strArg) Then
                        WatchedFiles.Add(strArg)
                    End If

                ElseIf strCMD = Strings2.CmdSeconds() Then
                    ' Only a whole number that fits an Int32 is taken, so "1.5" or a too large
                    ' number is logged like one out of range. The accepted range is 1 to 86400
                    ' seconds, one day.
                    If Integer.TryParse(strArg, Nothing) AndAlso Convert.ToInt32(strArg) >= 1 AndAlso Convert.ToInt32(strArg) <= 86400 Then
                        CurrentSettings.TimeUnit = Strings2.UnitSeconds()
                        CurrentSettings.IntervalValue = Convert.ToInt32(strArg)
                    Else
                        Log.Write(Strings2.MsgInvalidSeconds())
                    End If

                ElseIf strCMD = Strings2.CmdMinutes() Then
                    ' Uses the same whole-number test as seconds with a limit of 1440 minutes, one
                    ' day. For example, 90 sets a 90 minute interval, while 0 or 2000 only logs.
                    If Integer.TryParse(strArg, Nothing) AndAlso Convert.ToInt32(strArg) >= 1 AndAlso Convert.ToInt32(strArg) <= 1440 Then
                        CurrentSettings.TimeUnit = Strings2.UnitMinutes()
                        CurrentSettings.IntervalValue = Convert.ToInt32(strArg)
                    Else
                        Log.Write(Strings2.MsgInvalidMinutes())
                    End If

                ElseIf strCMD = Strings2.CmdHours() Then
                    ' The limit is 168 hours, seven days. A valid value replaces both the unit and
                    ' the interval, so the last valid interval entry of any unit wins.
                    If Integer.TryParse(strArg, Nothing) AndAlso Convert.ToInt32(strArg) >= 1 AndAlso Convert.ToInt32(strArg) <= 168 Then
                        CurrentSettings.TimeUnit = Strings2.UnitHours()
                        CurrentSettings.IntervalValue = Convert.ToInt32(strArg)
                    Else
                        Log.Write(Strings2.MsgInvalidHours())
                    End If

                ElseIf strCMD = Strings2.CmdIdle() Then
                    ' Accepts 1 to 3600 seconds, one hour. A value outside that range is ignored
                    ' without logging and the previous idle time stays.
                    If Integer.TryParse(strArg, Nothing) AndAlso Convert.ToInt32(strArg) >= 1 AndAlso Convert.ToInt32(strArg) <= 3600 Then
                        CurrentSettings.IdleSeconds = CInt(strArg)
                    End If

                ElseIf strCMD = Strings2.CmdMinimized() Then
                    MinimizeOnStart = True

                ElseIf strCMD = Strings2.CmdTray() Then
                    StartInTray = True

                ElseIf strCMD = Strings2.CmdPauseFullscreen() Then
                    ChangeRequested = True

                ElseIf strCMD = Strings2.CmdAutoStart() Then
                    AutoStartEnabled = True

                End If

            Next

        Catch ex As Exception
            ' An exception ends the loop, so entries after the failing one are not applied.
            Log.Write(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sends every CurrentSettings field through WriteString, WriteBool or WriteColor with its
    ''' default. A field equal to its default is removed from the document, and a changed one is
    ''' added or updated. With initLock raised, each write changes only memory, and the single
    ''' writesettings call at the end saves the file once.
    ''' </summary>
    Public Shared Sub SaveSettings()
        Try
            ' The defaults must exist because every write below compares against them.
            If Not initSet Then initialise()

            'hold the file writes until all values are in the memory object
            initLock = True

            WriteString(Strings2.KeyLayoutName(), CurrentSettings.GalleryName, DefaultSettings.GalleryName)
            WriteString(Strings2.KeySortOrder(), CStr(CurrentSettings.PictureIndex), CStr(DefaultSettings.PictureIndex))
            WriteString(Strings2.KeyTimeUnit(), CurrentSettings.TimeUnit, DefaultSettings.TimeUnit)
            WriteString(Strings2.KeyInterval(), CStr(CurrentSettings.IntervalValue), CStr(DefaultSettings.IntervalValue))

            ' Uses the same per-screen keys as LoadSettings, with each screen's index appended and
            ' index 0 of the defaults as the comparison.
            For i As Integer = 0 To Screen.AllScreens.Count - 1
                WriteString(Strings2.KeyTopMargin() & CStr(i), CStr(CurrentSettings.Rows(i)), CStr(DefaultSettings.Rows(0)))
                WriteString(Strings2.KeyBottomMargin() & CStr(i), CStr(CurrentSettings.Columns(i)), CStr(DefaultSettings.Columns(0)))
                WriteString(Strings2.KeyLeftMargin() & CStr(i), CStr(CurrentSettings.Spacing(i)), CStr(DefaultSettings.Spacing(0)))
                WriteBool(Strings2.KeyScreenEnabled() & CStr(i), CurrentSettings.Scattered(i), DefaultSettings.Scattered(0))
                WriteBool(Strings2.KeyScreenMuted() & CStr(i), CurrentSettings.Captions(i), DefaultSettings.Captions(0))
                WriteString(Strings2.KeyWidthLimit() & CStr(i), CStr(CurrentSettings.BorderLeft(i)), CStr(DefaultSettings.BorderLeft(0)))
                WriteString(Strings2.KeyHeightLimit() & CStr(i), CStr(CurrentSettings.BorderTop(i)), CStr(DefaultSettings.BorderTop(0)))
                WriteString(Strings2.KeyLeftLimit() & CStr(i), CStr(CurrentSettings.BorderRight(i)), CStr(DefaultSettings.BorderRight(0)))
                WriteString(Strings2.KeyRightLimit() & CStr(i), CStr(CurrentSettings.BorderBottom(i)), CStr(DefaultSettings.BorderBottom(0)))
            Next

            WriteBool(Strings2.KeyShowClock(), CurrentSettings.BorderIsColor, DefaultSettings.BorderIsColor)
            WriteString(Strings2.KeyClockFormat(), CurrentSettings.BorderPicture, DefaultSettings.BorderPicture)
            WriteColor(Strings2.KeyClockColor(), CurrentSettings.BorderColor, DefaultSettings.BorderColor)
            WriteBool(Strings2.KeyShowSeconds(), CurrentSettings.BorderPictureTiled, DefaultSettings.BorderPictureTiled)
            WriteBool(Strings2.KeyShowDate(), CurrentSettings.BorderPictureStretched, DefaultSettings.BorderPictureStretched)
            WriteBool(Strings2.KeyShowBorder(), CurrentSettings.CanvasIsColor, DefaultSettings.CanvasIsColor)
            WriteString(Strings2.KeyFontName(), CurrentSettings.CanvasPicture, DefaultSettings.CanvasPicture)
            WriteColor(Strings2.KeyBorderColor(), CurrentSettings.CanvasColor, DefaultSettings.CanvasColor)
            WriteBool(Strings2.KeyAllowDrag(), CurrentSettings.CanvasPictureTiled, DefaultSettings.CanvasPictureTiled)
            WriteBool(Strings2.KeyKeepOnTop(), CurrentSettings.CanvasPictureStretched, DefaultSettings.CanvasPictureStretched)
            WriteBool(Strings2.KeyShowStatus(), CurrentSettings.CanvasAsBorder, DefaultSettings.CanvasAsBorder)
            WriteBool(Strings2.KeyUseAltMode(), CurrentSettings.OuterLine, DefaultSettings.OuterLine)
            WriteString(Strings2.KeyOpacityLevel(), CStr(CurrentSettings.OuterLineWidth), CStr(DefaultSettings.OuterLineWidth))
            WriteColor(Strings2.KeyBackgroundColor(), CurrentSettings.OuterLineLight, DefaultSettings.OuterLineLight)
            WriteColor(Strings2.KeyForegroundColor(), CurrentSettings.OuterLineDark, DefaultSettings.OuterLineDark)
            WriteBool(Strings2.KeyShowTitle(), CurrentSettings.EdgeLines, DefaultSettings.EdgeLines)
            WriteString(Strings2.KeyScaleLevel(), CStr(CurrentSettings.EdgeLineWidth), CStr(DefaultSettings.EdgeLineWidth))
            WriteColor(Strings2.KeyGridColor(), CurrentSettings.EdgeLineLight, DefaultSettings.EdgeLineLight)
            WriteColor(Strings2.KeyGridLineColor(), CurrentSettings.EdgeLineDark, DefaultSettings.EdgeLineDark)
            WriteBool(Strings2.KeyUseGrid(), CurrentSettings.CellOutlines, DefaultSettings.CellOutlines)
            WriteBool(Strings2.KeyPlayAudio(), CurrentSettings.PlayAudio, DefaultSettings.PlayAudio)
            WriteBool(Strings2.KeyLoopAudio(), CurrentSettings.TimedChange, DefaultSettings.TimedChange)
            WriteBool(Strings2.KeyMuteAudio(), CurrentSettings.RunAtStart, DefaultSettings.RunAtStart)
            WriteBool(Strings2.KeyShowCursor(), CurrentSettings.StartMinimized, DefaultSettings.StartMinimized)
            WriteBool(Strings2.KeyErrorReporter(), CurrentSettings.ErrorReporter, DefaultSettings.ErrorReporter)
            WriteString(Strings2.KeyIdleSeconds(), CStr(CurrentSettings.IdleSeconds), CStr(DefaultSettings.IdleSeconds))
            WriteBool(Strings2.KeyEnableHotkeys(), CurrentSettings.EnableHotkeys, DefaultSettings.EnableHotkeys)
            WriteBool(Strings2.KeyConfirmExit(), CurrentSettings.ConfirmExit, DefaultSettings.ConfirmExit)
            WriteBool(Strings2.KeyStartMinimized(), CurrentSettings.ShowLog, DefaultSettings.ShowLog)
            WriteBool(Strings2.KeyAutoHide(), CurrentSettings.AutoHide, DefaultSettings.AutoHide)
            WriteBool(Strings2.KeyDarkMode(), CurrentSettings.DarkMode, DefaultSettings.DarkMode)
            WriteBool(Strings2.KeyHighContrast(), CurrentSettings.HighContrast, DefaultSettings.HighContrast)
            WriteString(Strings2.KeyFadeDuration(), CStr(CurrentSettings.SmallestSize), CStr(DefaultSettings.SmallestSize))
            WriteBool(Strings2.KeyUseAnimation(), CurrentSettings.LogPictures, DefaultSettings.LogPictures)
            WriteBool(Strings2.KeyReduceMotion(), CurrentSettings.ReduceMotion, DefaultSettings.ReduceMotion)
            WriteBool(Strings2.KeyShowPreview(), CurrentSettings.ShowPreview, DefaultSettings.ShowPreview)
            WriteString(Strings2.KeyPreviewWidth(), CStr(CurrentSettings.ScatterMinPercent), CStr(DefaultSettings.ScatterMinPercent))
            WriteString(Strings2.KeyPreviewHeight(), CStr(CurrentSettings.ScatterMaxPercent), CStr(DefaultSettings.ScatterMaxPercent))
            WriteBool(Strings2.KeyLockPosition(), CurrentSettings.HideOnClose, DefaultSettings.HideOnClose)
            WriteBool(Strings2.KeyShowHelp(), CurrentSettings.DoubleClickChanges, DefaultSettings.DoubleClickChanges)
            WriteString(Strings2.KeyElapsedTicks(), CStr(CurrentSettings.PicturesShown), CStr(DefaultSettings.PicturesShown))
            WriteString(Strings2.KeyLastTicks(), CStr(CurrentSettings.LastTicks), CStr(DefaultSettings.LastTicks))

            ' excludeSize is False, so the window's size is stored along with its position, under
            ' keys that begin with KeyOptionsWindow.
            If CurrentSettings.IsDirty AndAlso BotConfig.OptionsWindow IsNot Nothing Then
                'save the options window screen position
                SaveFormPosition(BotConfig.OptionsWindow, Strings2.KeyOptionsWindow(), False)
            End If

            ' The lock has to drop before this call, because writesettings returns at once while
            ' it is True.
            initLock = False
            writesettings()

        Catch ex As Exception
            Log.Write(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Formats a summary with Strings2.SummaryFormat. Its placeholders {0} to {8} receive, in
    ''' order, the gallery name, the Scattered, Captions, Rows and Columns arrays, the two line
    ''' flags and the two outer line colors as text. String.Format throws if the format uses a
    ''' placeholder above {8}.
    ''' </summary>
    Public Shared Function BuildSummary() As String

        Dim strSummary As String = String.Format(Strings2.SummaryFormat(), CurrentSettings.GalleryName, CurrentSettings.Scattered, CurrentSettings.Captions, CurrentSettings.Rows, CurrentSettings.Columns, CurrentSettings.EdgeLines, CurrentSettings.OuterLine, CurrentSettings.OuterLineLight.ToString, CurrentSettings.OuterLineDark.ToString)

        Return strSummary

    End Function

    ''' <summary>
    ''' Saves the whole document to BotConfig.OptionsFile and creates the folder if it is missing.
    ''' It does nothing while initLock is set or while xml is Nothing.
    ''' </summary>
    Private Shared Sub writesettings()
        Try
            'do not write the file if making changes to the memory object
            'otherwise it will trigger a file reload - negative overhead

            If initLock = True Then Exit Sub
            'write the xml memory file to disk
            If Not xml Is Nothing Then
                If Not IO.Directory.Exists(IO.Path.GetDirectoryName(BotConfig.OptionsFile)) Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(BotConfig.OptionsFile))
                End If
                xml.Save(BotConfig.OptionsFile)
            End If
        Catch ex As Exception
            ' The log entry begins with this method's name, found by reflection, followed by
            ' Strings2.LogSeparator and the message.
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod.Name + Strings2.LogSeparator() + ex.Message, False)
        End Try
    End Sub
    '
    'read a string value from the XML settings file
    '
    Public Shared Function ReadString(ByVal strKeyName As String,
                                strDefault As String) As String


        ' TryLoadDocument runs first. After the first call it returns the cached document at once,
        ' so repeated reads do not touch the disk.
        Try


            'read the settings file from the disk
            TryLoadDocument()

            Dim n As System.Xml.XmlNode
            Dim strResult As String = Strings2.NullString()

            ' The key is joined to Strings2.XmlNodePath to form the XPath. A missing node, or a
            ' node without the value attribute, gives strDefault.
            n = xml.SelectSingleNode(Strings2.XmlNodePath() & strKeyName)

            'if the key does not exist in the file then use the input as a default
            If IsNothing(n) Then
                strResult = strDefault

            Else
                'the key exists, read the value
                If Not (IsNothing(n.Attributes(Strings2.XmlValueAttribute()))) Then

                    strResult = n.Attributes(Strings2.XmlValueAttribute()).Value
                Else
                    strResult = strDefault
                End If
            End If

            Return strResult
        Catch ex As Exception
            Log.Write(ex.Message)
            Return Strings2.NullString()
        End Try

    End Function

    'read a boolean value stored as a number from the XML settings file
    Public Shared Function ReadBool(ByVal strKeyName As String,
                                    intDefault As Boolean) As Boolean

        ' A key that is missing, has no value attribute or holds text that IsNumeric rejects
        ' returns intDefault. An exception returns False, not the default.
        Try

            'read the settings file from the disk
            TryLoadDocument()

            Dim strResult As Boolean = False

            Dim n As System.Xml.XmlNode = xml.SelectSingleNode(Strings2.XmlNodePath() & strKeyName)

            'if the key does not exist in the file then use the input as a default
            If IsNothing(n) Then
                strResult = intDefault
            Else
                If Not (IsNothing(n.Attributes(Strings2.XmlValueAttribute()))) Then
                    ' The value is parsed as Int32 and then converted, so 0 is False and any other
                    ' whole number is True; e.g. "2" reads as True. Text that IsNumeric accepts
                    ' but Int32 parsing rejects, such as "1.5", throws and the method returns
                    ' False.
                    If IsNumeric(n.Attributes(Strings2.XmlValueAttribute()).Value) Then

                        'it's numeric, convert it
                        strResult = Convert.ToBoolean(Convert.ToInt32(n.Attributes(Strings2.XmlValueAttribute()).Value))
                    Else
                        strResult = intDefault
                    End If
                Else
                    strResult = intDefault
                End If
            End If

            Return strResult

        Catch ex As Exception
            Log.Write(ex.Message)
            Return False
        End Try
    End Function

    'read a boolean value stored as a number from the XML settings file
    Public Shared Function ReadBoolFromNumber(ByVal strKeyName As String,
                                    intDefault As Double,
                                    ByVal intMin As Double,
                                    ByVal intMax As Double) As Boolean
        ' Follows the same steps as ReadBool, but the default is a number and only its test
        ' against zero is used. A stored value is parsed as Int32, with 0 giving False and
        ' non-zero giving True. Any exception returns False whatever intDefault is.
        Try
            'read the settings file from the disk
            TryLoadDocument()

            Dim strResult As Boolean = False

            Dim n As System.Xml.XmlNode = xml.SelectSingleNode(Strings2.XmlNodePath() & strKeyName)

            'if the key does not exist in the file then use the input as a default
            If IsNothing(n) Then
                ' The fallback for a missing key, a missing value or a non-numeric value is
                ' intDefault <> 0, e.g. intDefault 1 gives True and 0 gives False.
                strResult = (intDefault <> 0)
            Else
                If Not (IsNothing(n.Attributes(Strings2.XmlValueAttribute()))) Then
                    If IsNumeric(n.Attributes(Strings2.XmlValueAttribute()).Value) Then

                        'it's numeric, convert it
                        strResult = Convert.ToBoolean(Convert.ToInt32(n.Attributes(Strings2.XmlValueAttribute()).Value))
                    Else
                        strResult = (intDefault <> 0)
                    End If
                Else
                    strResult = (intDefault <> 0)
                End If
            End If

            Return strResult

        Catch ex As Exception
            Log.Write(ex.Message)
            Return False
        End Try
    End Function

    'read color value from the XML settings file
    Public Shared Function ReadColor(ByVal strKeyName As String, ByVal defColour As Color) As Color
        ' A missing key or a missing value attribute returns defColour. Any exception returns
        ' Color.Black instead.
        Try

            Dim col As Color = Color.Black

            'read the settings file from the disk
            TryLoadDocument()

            Dim n As System.Xml.XmlNode = xml.SelectSingleNode(Strings2.XmlNodePath() & strKeyName)

            'if the key does not exist in the file then use the input as a default
            If IsNothing(n) Then
                col = defColour
            Else
                'the key exists, read the value
                If Not (IsNothing(n.Attributes(Strings2.XmlValueAttribute()))) Then
                    ' The stored text is parsed as Int32 and passed to BotConfig.ColorFromArgb.
                    ' Text that is not a whole number throws, and the catch returns Black, not
                    ' defColour.
                    col = BotConfig.ColorFromArgb(Convert.ToInt32(n.Attributes(Strings2.XmlValueAttribute()).Value))
                Else
                    col = defColour
                End If
            End If


            Return col
        Catch ex As Exception
            Log.Write(ex.Message)
            Return Color.Black
        End Try

    End Function
    ''' <summary>
    ''' Reads a value from a SettingsStore under Strings2.RegistryBase. If k contains the delimiter,
    ''' the part before the first delimiter picks a subkey and the rest is the value name. v is the
    ''' fallback, and with validate set, any result other than ValueEnabled or ValueDisabled is
    ''' replaced by v.
    ''' </summary>
    Public Shared Function ReadStoredString(k As String, v As String, Optional validate As Boolean = False) As String

        Try
            Dim keyMain As String = Strings2.NullString()
            Dim strResult As String = Strings2.NullString()

            ' Splitting stops at the first delimiter. For k made of "A", the delimiter and "B",
            ' the path is RegistryBase plus the delimiter plus "A", and the name is "B".
            If k.IndexOf(Strings2.KeyDelimiter()) > -1 Then
                keyMain = Strings2.KeyDelimiter() + k.Substring(0, k.IndexOf(Strings2.KeyDelimiter()))
                k = k.Substring(k.IndexOf(Strings2.KeyDelimiter()) + 1)
            End If

            ' The store is disposed by Using even when ReadValue throws.
            Using store As New SettingsStore
                strResult = store.ReadValue(Strings2.RegistryBase() + keyMain, k, v)
            End Using

            If validate Then
                If strResult <> Strings2.ValueEnabled() And strResult <> Strings2.ValueDisabled() Then
                    strResult = v
                End If

            End If

            Return strResult

        Catch ex As Exception
            Log.Write(ex.Message)
            Return Strings2.NullString()
        End Try

    End Function

    ''' <summary>
    ''' Stores a string under a key and saves. The node exists only while its value differs from
    ''' strDefault. For example, with a default of "30", writing "45" creates the node and saves;
    ''' writing "45" again leaves before saving; writing "30" removes the node.
    ''' </summary>
    Public Shared Sub WriteString(ByVal strKeyName As String, ByVal strValue As String, strDefault As String)

        Try

            Dim nodeRoot As System.Xml.XmlNode
            Dim nodeKey As System.Xml.XmlNode
            Dim strResult As String

            'read the settings file from the disk
            TryLoadDocument()

            ' If the document has no root yet, one is appended so the key nodes have a parent.
            nodeRoot = xml.SelectSingleNode(Strings2.XmlRootPath())
            If IsNothing(nodeRoot) Then
                xml.CreateXmlDeclaration(Strings2.XmlVersion(), Strings2.XmlEncoding(), Strings2.XmlStandalone())
                nodeRoot = xml.AppendChild(xml.CreateElement(Strings2.XmlRootName()))
            End If

            ' Each call stamps the root with the current time. Append replaces an attribute of the
            ' same name, so the root keeps one stamp. When the call leaves early, the stamp is
            ' saved only by a later write.
            Dim attrModified As System.Xml.XmlAttribute = xml.CreateAttribute(Strings2.XmlModifiedAttribute())
            attrModified.Value = CStr(Now)
            nodeRoot.Attributes.Append(attrModified)

            nodeKey = nodeRoot.SelectSingleNode(Strings2.XmlChildPath() & strKeyName)
            ' A missing node is created only for a non-default value. Writing a default to a
            ' missing key leaves without saving anything.
            If IsNothing(nodeKey) Then
                'a default value is not stored
                If strDefault = strValue Then Exit Sub
                nodeKey = xml.CreateElement(strKeyName)
                nodeRoot.AppendChild(nodeKey)
            End If

            ' A node without the value attribute counts as holding the default.
            If Not IsNothing(nodeKey.Attributes(Strings2.XmlValueAttribute())) Then
                strResult = nodeKey.Attributes(Strings2.XmlValueAttribute()).Value
            Else
                strResult = strDefault
            End If

            If strValue = strDefault Then
                nodeKey.ParentNode.RemoveChild(nodeKey)
            Else
                ' An unchanged value leaves before saving, so writing the same value repeatedly
                ' does not touch the file.
                If strResult = strValue Then Exit Sub
                Dim attrValue As System.Xml.XmlAttribute = xml.CreateAttribute(Strings2.XmlValueAttribute())
                attrValue.Value = strValue
                ' Append replaces any existing value attribute, so the node keeps one value.
                nodeKey.Attributes.Append(attrValue)
            End If

            ' writesettings also creates this folder when it is missing.
            If Not IO.Directory.Exists(IO.Path.GetDirectoryName(BotConfig.OptionsFile)) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(BotConfig.OptionsFile))
            End If
            writesettings()

        Catch ex As Exception
            Log.Write(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Stores a Boolean as "1" or "0" and follows WriteString's steps. Convert.ToInt32 gives 1 for
    ''' True, so ReadBool reads the text back as the same value. A stored value that is missing or
    ''' not numeric counts as the default when the two are compared.
    ''' </summary>
    Private Shared Sub WriteBool(ByVal strKeyName As String, ByVal boolValue As Boolean, ByVal boolDefault As Boolean)
        Try

            Dim nodeRoot As System.Xml.XmlNode
            Dim nodeKey As System.Xml.XmlNode
            Dim boolResult As Boolean = False

            'read the settings file from the disk
            TryLoadDocument()

            nodeRoot = xml.SelectSingleNode(Strings2.XmlRootPath())
            If IsNothing(nodeRoot) Then
                xml.CreateXmlDeclaration(Strings2.XmlVersion(), Strings2.XmlEncoding(), Strings2.XmlStandalone())
                nodeRoot = xml.AppendChild(xml.CreateElement(Strings2.XmlRootName()))
            End If

            Dim attrModified As System.Xml.XmlAttribute = xml.CreateAttribute(Strings2.XmlModifiedAttribute())
            attrModified.Value = CStr(Now)
            nodeRoot.Attributes.Append(attrModified)

            nodeKey = nodeRoot.SelectSingleNode(Strings2.XmlChildPath() & strKeyName)
            If IsNothing(nodeKey) Then
                'a default value is not stored
                If boolDefault = boolValue Then Exit Sub
                nodeKey = xml.CreateElement(strKeyName)
                nodeRoot.AppendChild(nodeKey)
            End If

            ' A value that IsNumeric accepts but Int32 parsing rejects throws here. The catch logs
            ' it and the file is not saved.
            If Not IsNothing(nodeKey.Attributes(Strings2.XmlValueAttribute())) AndAlso IsNumeric(nodeKey.Attributes(Strings2.XmlValueAttribute()).InnerText) Then
                boolResult = Convert.ToBoolean(Convert.ToInt32(nodeKey.Attributes(Strings2.XmlValueAttribute()).InnerText))
            Else
                boolResult = boolDefault
            End If

            If boolValue = boolDefault Then
                nodeKey.ParentNode.RemoveChild(nodeKey)
            Else
                If boolResult = boolValue Then Exit Sub
                Dim attrValue As System.Xml.XmlAttribute = xml.CreateAttribute(Strings2.XmlValueAttribute())
                attrValue.Value = CStr(Convert.ToInt32(boolValue))
                nodeKey.Attributes.Append(attrValue)
            End If

            writesettings()

        Catch ex As Exception
            Log.Write(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Stores a color as the CStr of BotConfig.ColorToArgb and follows WriteString's steps. The
    ''' stored text is parsed through Int32 and BotConfig.ColorFromArgb before it is compared.
    ''' Colors are compared with =, which also compares the known-color name, not only the ARGB
    ''' value.
    ''' </summary>
    Private Shared Sub WriteColor(ByVal strKeyName As String, ByVal colValue As Color, ByVal colDefault As Color)
        Try

            Dim nodeRoot As System.Xml.XmlNode
            Dim nodeKey As System.Xml.XmlNode
            Dim colResult As Color = Color.Black

            'read the settings file from the disk
            TryLoadDocument()

            nodeRoot = xml.SelectSingleNode(Strings2.XmlRootPath())
            If IsNothing(nodeRoot) Then
                xml.CreateXmlDeclaration(Strings2.XmlVersion(), Strings2.XmlEncoding(), Strings2.XmlStandalone())
                nodeRoot = xml.AppendChild(xml.CreateElement(Strings2.XmlRootName()))
            End If

            Dim attrModified As System.Xml.XmlAttribute = xml.CreateAttribute(Strings2.XmlModifiedAttribute())
            attrModified.Value = CStr(Now)
            nodeRoot.Attributes.Append(attrModified)

            nodeKey = nodeRoot.SelectSingleNode(Strings2.XmlChildPath() & strKeyName)
            If IsNothing(nodeKey) Then
                'a default value is not stored
                If colDefault = colValue Then Exit Sub
                nodeKey = xml.CreateElement(strKeyName)
                nodeRoot.AppendChild(nodeKey)
            End If

            If Not IsNothing(nodeKey.Attributes(Strings2.XmlValueAttribute())) Then
                ' A stored value that is not a whole number throws here. The catch logs it, the
                ' key keeps its old text and the file is not saved.
                colResult = BotConfig.ColorFromArgb(Convert.ToInt32(nodeKey.Attributes(Strings2.XmlValueAttribute()).InnerText))
            Else
                colResult = colDefault
            End If

            If colValue = colDefault Then
                nodeKey.ParentNode.RemoveChild(nodeKey)
            Else
                If colResult = colValue Then Exit Sub
                Dim attrValue As System.Xml.XmlAttribute = xml.CreateAttribute(Strings2.XmlValueAttribute())
                attrValue.Value = CStr(BotConfig.ColorToArgb(colValue))
                nodeKey.Attributes.Append(attrValue)
            End If

            writesettings()

        Catch ex As Exception
            Log.Write(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Writes v to the SettingsStore, splitting k at the first delimiter as ReadStoredString does.
    ''' The current value is read with p as its fallback, and v is written only when it differs. For
    ''' example, with p "0" and nothing stored, writing "0" does nothing and writing "1" writes.
    ''' </summary>
    Public Shared Sub WriteStoredString(k As String, v As String, p As String)

        Try

            Dim strResult As String = Strings2.NullString()
            Dim keyMain As String = Strings2.NullString()

            If k.IndexOf(Strings2.KeyDelimiter()) > -1 Then
                keyMain = Strings2.KeyDelimiter() + k.Substring(0, k.IndexOf(Strings2.KeyDelimiter()))
                k = k.Substring(k.IndexOf(Strings2.KeyDelimiter()) + 1)
            End If

            Using store As New SettingsStore
                strResult = store.ReadValue(Strings2.RegistryBase() + keyMain, k, p)
                If strResult <> v Then
                    store.WriteValue(Strings2.RegistryBase() + keyMain, k, v)
                End If
            End Using

        Catch ex As Exception
            Log.Write(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Stores the form's left and top edges and, unless excludeSize is set, its width and height,
    ''' each under key plus a Strings2 suffix. Each WriteString saves at once unless initLock is
    ''' raised, as it is during SaveSettings. Exceptions are ignored without logging.
    ''' </summary>
    Public Shared Sub SaveFormPosition(ByRef frm As Form, ByVal key As String, Optional excludeSize As Boolean = False)

        Try
            If IsNothing(frm) Then Exit Sub

            Dim l As Integer = frm.Left, t As Integer = frm.Top, w As Integer = frm.Width, ht As Integer = frm.Height

            'update settings file
            'exclude minimized form
            If (l = -32000 And t = -32000) OrElse frm.WindowState = FormWindowState.Minimized Then
                Exit Sub
            End If

            WriteString(key + Strings2.KeyWindowX(), CStr(l), Strings2.NullString())
            WriteString(key + Strings2.KeyWindowY(), CStr(t), Strings2.NullString())

            If Not excludeSize Then

                WriteString(key + Strings2.KeyWindowWidth(), CStr(w), Strings2.NullString())
                WriteString(key + Strings2.KeyWindowHeight(), CStr(ht), Strings2.NullString())

            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Places the form at its stored bounds, with the form centered on the primary screen as the
    ''' fallback. A left or top edge below 0 is clamped to 0. One past the screen edge is pulled
    ''' back so the form's far side meets that edge. Exceptions are ignored without logging.
    ''' </summary>
    Public Shared Sub CenterFormPosition(ByRef frm As Form, ByVal key As String, Optional excludeSize As Boolean = False)

        Dim w As Integer
        Dim h As Integer

        Try
            If IsNothing(frm) Then Exit Sub


            ' The centered fallback uses integer division. For example, a 1920 wide screen and a
            ' 400 wide form give 760, which a stored value then replaces.
            Dim l As Integer = (Screen.PrimaryScreen.Bounds.Width - frm.Width) \ 2
            l = CInt(ReadString(key + Strings2.KeyWindowX(), CStr(l)))
            Dim t As Integer = (Screen.PrimaryScreen.Bounds.Height - frm.Height) \ 2
            t = CInt(ReadString(key + Strings2.KeyWindowY(), CStr(t)))

            If Not excludeSize Then
                w = frm.Width
                w = CInt(ReadString(key + Strings2.KeyWindowWidth(), CStr(w)))
            End If

            If Not excludeSize Then
                h = frm.Height
                h = CInt(ReadString(key + Strings2.KeyWindowHeight(), CStr(h)))
            End If


            ' A stored left edge of 2500 on a 1920 wide screen with a 400 wide form becomes 1520,
            ' and a stored -50 becomes 0. Only values below 0 or above the full screen width are
            ' changed.
            If l < 0 Then
                l = 0
            ElseIf l > Screen.PrimaryScreen.Bounds.Width Then
                l = Screen.PrimaryScreen.Bounds.Width - frm.Width
            End If

            If t < 0 Then
                t = 0
            ElseIf t > Screen.PrimaryScreen.Bounds.Height Then
                t = Screen.PrimaryScreen.Bounds.Height - frm.Height
            End If

            ' With excludeSize set, w and h are never read, so only the location is applied and
            ' the form keeps its size.
            If excludeSize Then
                frm.SetBounds(l, t, 0, 0, BoundsSpecified.Location)
            Else
                frm.SetBounds(l, t, w, h, BoundsSpecified.All)
            End If

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Removes a key's node so later reads of that key return their defaults, then saves. A key
    ''' that does not exist makes n Nothing; the call then throws, the error is logged and nothing
    ''' is saved.
    ''' </summary>
    Public Shared Sub DeleteSetting(ByVal strKeyName As String)

        Try


            'read the settings file from the disk
            TryLoadDocument()


            Dim n As System.Xml.XmlNode = xml.SelectSingleNode(Strings2.XmlNodePath() & strKeyName)

            'remove the node
            n.ParentNode.RemoveChild(n)

            'save the xml with the deletion
            writesettings()

        Catch ex As Exception
            Log.Write(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes k directly under Strings2.RegistryBase. k is passed whole, without the split at the
    ''' delimiter that ReadStoredString and WriteStoredString apply. Errors are logged.
    ''' </summary>
    Public Shared Sub DeleteStoredSetting(k As String)

        Try
            Using store As New SettingsStore
                store.DeleteEntry(Strings2.RegistryBase(), k)
            End Using
        Catch ex As Exception
            Log.Write(ex.Message)
        End Try

    End Sub

End Class
