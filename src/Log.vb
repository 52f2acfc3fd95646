' Shared logger that puts a timestamp on each message, drops an immediate repeat of the last
' message, and sends each line to an in-memory buffer, a log file and up to two attached text
' controls. The static constructor starts the timer, creates the log folder and prunes old files,
' reading the number of days to keep from app settings; a value of 0 turns file writing off.
' LogFile resolves and caches the file path on first use. StartTimer, MarkTime and FormatElapsed
' turn elapsed time into a readable string.
Imports System.IO
Imports System.Text
Imports System.DateTime
Imports System.Configuration
Imports System.Configuration.ApplicationSettingsBase
Imports System.Windows.Forms
Imports System.Configuration.ConfigurationManager

Public Class Log

Public Shared WriteCount As Int32

''' <summary>
''' LogFile treats Strings2.H() here as not yet resolved and replaces it on first access.
''' </summary>
Private Shared logFileName As String = AppResources.Strings2.H()
Public Shared LogBuffer As New StringBuilder(10000)

''' <summary>
''' Only consecutive repeats are dropped, because lastMessage holds the raw value or separator line,
''' however far apart in time the two calls are.
''' </summary>
Public Shared SuppressDuplicates As Boolean = True

Private Shared timeStarted, timeMarked As DateTime
Private Shared logTextBox As TextBox = Nothing
Private Shared logRichTextBox As RichTextBox = Nothing
Private Shared keepDays As Int32
Private Shared lastMessage As String

Shared Sub New()
	' A failure before keepDays is set, such as a folder that cannot be created, is swallowed and
	' leaves keepDays at 0, which turns off file output.
	Try
		StartTimer()
		'- Create the log directory
		If Not (Directory.Exists(Path.GetDirectoryName(LogFile))) Then
			Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
		End If
		'- Days to keep log files
		keepDays = CInt(GetAppSetting(AppResources.Strings2.bP(), AppResources.Strings2.DefaultLogKeepDays()))
		'- Delete log files older than keepDays days
		DeleteOldLogFiles()
	Catch ex As Exception
	End Try
End Sub

Public Shared Sub SetTextBox(ByVal value As TextBox)
	logTextBox = value
End Sub

Public Shared Sub SetRichTextBox(ByVal value As RichTextBox)
	logRichTextBox = value
End Sub

Public Shared Sub Write(ByVal value As String, Optional ByVal isMessageBoxText As Boolean = False)
	Try

		Dim logMessage As String
		' A single character found in Strings2.SeparatorChars() (past index 0) becomes an 80-character
		' separator line with no timestamp.
		If value.Length = 1 AndAlso AppResources.Strings2.SeparatorChars().IndexOf(value) > 0 Then
			logMessage = New String(CChar(value), 80)

			' The check compares the built line, so two identical separators in a row give one
			' line.
			If SuppressDuplicates AndAlso logMessage = lastMessage Then Exit Sub
			lastMessage = logMessage
		Else

			If SuppressDuplicates AndAlso value = lastMessage Then Exit Sub
			lastMessage = value

			logMessage = AppResources.Strings2.Bm() & DateTime.Now.ToString(AppResources.Strings2.bq()) & AppResources.Strings2.Bn() & value
		End If

		' Only when isMessageBoxText is set does each Strings2.bR() become a line break plus 22
		' spaces, which indents the continuation lines; the one-argument overload always does
		' this.
		If (isMessageBoxText) Then
			If (logMessage.Contains(AppResources.Strings2.bR())) Then
				logMessage = logMessage.Replace(AppResources.Strings2.bR(), System.Environment.NewLine & New String(" "c, 22))
			End If
		End If

		' WriteToFile catches its own errors, so the controls still get the line; an error from a
		' control is caught below, after the buffer and the file are written.
		LogBuffer.AppendLine(logMessage)
		WriteToFile(logMessage)
		WriteToTextBoxes(logMessage)

	Catch ex As Exception
	End Try
End Sub

Public Shared Sub Write(ByVal value As String)
	Try

		' The test upper-cases the message but not Strings2.ErrorWord(), and it runs before the
		' duplicate check, so repeats are compared with the prefix already applied.
		If (Not value.ToUpper.StartsWith(AppResources.Strings2.ErrorWord())) Then
			value = (AppResources.Strings2.bS() & value)
		End If

		If SuppressDuplicates AndAlso value = lastMessage Then Exit Sub
		lastMessage = value

		Dim logMessage As String = AppResources.Strings2.Bm() & DateTime.Now.ToString(AppResources.Strings2.bq()) & AppResources.Strings2.Bn() & value
		If (logMessage.Contains(AppResources.Strings2.bR())) Then
			logMessage = logMessage.Replace(AppResources.Strings2.bR(), System.Environment.NewLine & New String(" "c, 22))
		End If
		LogBuffer.AppendLine(logMessage)
		WriteToFile(logMessage)
		WriteToTextBoxes(logMessage)
		WriteCount += 1
	Catch ex As Exception
	End Try
End Sub

Public Shared Sub Clear()
	' The log file and lastMessage are left as they are, so the message written just before
	' clearing is still dropped if it is sent again.
	LogBuffer.Clear()
	If Not logTextBox Is Nothing Then logTextBox.Clear()
	If Not logRichTextBox Is Nothing Then logRichTextBox.Clear()
End Sub

Private Shared Sub WriteToFile(ByVal Text As String)
	Try
		If keepDays = 0 Then Exit Sub
		' The file is opened in append mode for each line and closed again, so no handle stays
		' open between writes.
		Using objWriter As New IO.StreamWriter(LogFile, True)
		objWriter.WriteLine(Text)
		objWriter.Close()
		End Using
	Catch ex As Exception
	End Try
End Sub

Private Shared Sub WriteToTextBoxes(ByVal value As String)
	If Not logTextBox Is Nothing Then
		logTextBox.AppendText(value & Environment.NewLine)
		logTextBox.ScrollToCaret()
	End If
	If Not logRichTextBox Is Nothing Then
		logRichTextBox.AppendText(value & Environment.NewLine)
		logRichTextBox.ScrollToCaret()
	End If
End Sub

Private Shared Sub DeleteOldLogFiles()
	Try
		' Only files in the log folder with the same extension as the current log file are
		' considered.
		Dim di() As String = Directory.GetFiles(Path.GetDirectoryName(LogFile), "*" & Path.GetExtension(LogFile))
		For Each fi As String In di
			Dim logFileInfo As New FileInfo(fi)
			' With keepDays 7 the cutoff is midnight seven days before today, and a file last
			' written before that moment is deleted.
			If (logFileInfo.LastWriteTime < DateTime.Today.AddDays(keepDays * -1)) Then
				File.Delete(fi)
			End If
		Next
	Catch ex As Exception
	End Try
End Sub

Public Shared ReadOnly Property LogFile() As String
	Get
		' The name is resolved once and cached. A date pattern (Strings2.DatePatternMark()) is filled with the
		' time of first access, so one run keeps writing to one file.
		If logFileName = AppResources.Strings2.H() Then
			logFileName = GetAppSetting(AppResources.Strings2.LogFileSettingKey(), AppResources.Strings2.H())
			' A missing setting, or one equal to Strings2.H(), falls back to the executable path,
			' minus four characters when it ends with Strings2.I(), plus Strings2.LogFileSuffix().
			If logFileName = AppResources.Strings2.H() OrElse logFileName Is Nothing Then
				Dim FileFullpath = Application.ExecutablePath
				If FileFullpath.ToUpper.EndsWith(AppResources.Strings2.I()) Then
					FileFullpath = FileFullpath.Substring(0, FileFullpath.Length - 4)
				End If
				logFileName = FileFullpath & AppResources.Strings2.LogFileSuffix()
			End If
			If logFileName.Contains(AppResources.Strings2.DatePatternMark()) Then
				logFileName = String.Format(logFileName, DateTime.Now)
			End If
			' Names that do not start with Strings2.NetworkPathPrefix() and contain no Strings2.bL() are taken as
			' relative to the executable's folder.
			If Not logFileName.StartsWith(AppResources.Strings2.NetworkPathPrefix()) AndAlso Not logFileName.Contains(AppResources.Strings2.bL()) Then
				logFileName = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath), logFileName)
			End If
		End If

		Return logFileName
	End Get
End Property

Private Shared Function GetAppSetting(ByVal key As String, Optional ByVal defaultvalue As String = "") As String
	Try
		Dim value = ConfigurationManager.AppSettings(key)
		' The default is used only when the setting equals Strings2.H() and the default differs
		' from it; any exception returns Strings2.H().
		If value = AppResources.Strings2.H() AndAlso defaultvalue <> AppResources.Strings2.H() Then
			value = defaultvalue
		End If
		Return value
	Catch ex As Exception
	End Try
	Return AppResources.Strings2.H()
End Function

Public Shared Sub StartTimer()
	timeStarted = DateTime.Now
	timeMarked = timeStarted
End Sub

Public Shared Sub MarkTime()
	timeMarked = DateTime.Now
End Sub

''' <summary>
''' The DateTime comes back boxed as Object, so callers must cast it.
''' </summary>
Public Shared Function GetStartTime() As Object
	Return timeStarted
End Function

Public Shared Function GetMarkTime() As Object
	Return timeMarked
End Function

Public Shared Function FormatElapsed() As String

	Dim ShowString As String = AppResources.Strings2.H()

	Dim ShowDateStart = timeStarted
	Dim ShowDateEnd = timeMarked
	Dim TimesDone As Boolean = False

	' If MarkTime was not called since the start, the elapsed time runs up to now.
	If timeMarked = timeStarted Then
		ShowDateEnd = DateTime.Now
		TimesDone = True
	End If

	Dim sekundenGesamt As Long = DateDiff(DateInterval.Second, ShowDateStart, ShowDateEnd)
	Dim differenzMinuten As Long
	Dim differenzStunden As Long
	Dim differenzTage As Long

	' Because the tests use >, exactly 60 seconds or 60 minutes stay as they are. Example: 3725
	' seconds gives 62 minutes and 5 seconds, then 1 hour and 2 minutes.
	If sekundenGesamt > 60 Then
		differenzMinuten = sekundenGesamt \ 60
		sekundenGesamt = sekundenGesamt - differenzMinuten * 60
		If differenzMinuten > 60 Then
			differenzStunden = differenzMinuten \ 60
			differenzMinuten = differenzMinuten - differenzStunden * 60
			If differenzStunden > 24 Then
				differenzTage = differenzStunden \ 24
				differenzStunden = differenzStunden - differenzTage * 24
			End If
		End If
	End If

	' Each non-zero part gets Strings2.bu() in front and Strings2.bv() after it, unless its count
	' is 1.
	If differenzTage > 0 Then
		ShowString = ShowString & AppResources.Strings2.bu() & differenzTage.ToString & AppResources.Strings2.UnitDay() & IIf(differenzTage = 1, AppResources.Strings2.H(), AppResources.Strings2.bv()).ToString
	End If
	If differenzStunden > 0 Then
		ShowString = ShowString & AppResources.Strings2.bu() & differenzStunden.ToString & AppResources.Strings2.UnitHour() & IIf(differenzStunden = 1, AppResources.Strings2.H(), AppResources.Strings2.bv()).ToString
	End If
	If differenzMinuten > 0 Then
		ShowString = ShowString & AppResources.Strings2.bu() & differenzMinuten.ToString & AppResources.Strings2.bw() & IIf(differenzMinuten = 1, AppResources.Strings2.H(), AppResources.Strings2.bv()).ToString
	End If
	If sekundenGesamt > 0 Then
		ShowString = ShowString & AppResources.Strings2.bu() & sekundenGesamt.ToString & AppResources.Strings2.UnitSecond() & IIf(sekundenGesamt = 1, AppResources.Strings2.H(), AppResources.Strings2.bv()).ToString
	End If
	If ShowString.StartsWith(AppResources.Strings2.bu()) Then
		ShowString = ShowString.Substring(2)
	End If
	If ShowString = AppResources.Strings2.H() Then
		' Under one second every part is zero, so Strings2.bx() is returned.
		ShowString = AppResources.Strings2.bx()
	End If

	If TimesDone = True Then timeMarked = timeStarted

	Return ShowString

End Function

End Class
