' Shared helpers and application-wide state. It holds shared window references and path fields,
' reads application settings from configuration, and keeps the per-user startup registry entry in
' step through SettingsStore. It also converts colors, falling back to Black or 0 on failure,
' computes the next scheduled time on a fixed interval, and rounds decimals to positive or
' negative digit counts. The file delete and copy wrappers log any exception and report it by
' returning False.
Option Explicit On
Option Strict On
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Configuration
Imports Microsoft.Win32

Public Class BotConfig
    Public Const SiteUrl As String = "http://www.evrizo.com/backgroundbot/"
    Public Const HelpUrl As String = "http://www.evrizo.com/backgroundbot/help/"

    ''' <summary>
    ''' BotApplication opens the options window through this reference, so it must be assigned
    ''' before a second launch arrives.
    ''' </summary>
    Public Shared MainWindow As MainForm
    Public Shared OptionsWindow As OptionsForm

    Public Shared DataFolder, BackgroundFolder, SettingString3, SettingString4, SettingString5, OptionsFile, GalleryFile, SettingString8 As String

    'Files
    Public Const OptionsFilePath As String = "EvriZo.com\BackgroundBot\BackgroundBotOptions.xml"
    Public Const GalleryFilePath As String = "EvriZo.com\BackgroundBot\BackgroundBotGallery.xml"

    Public Const DefaultEnabled As Boolean = True

    Public Shared BrowseStartFolder As String

    Private Const RunKeyPath As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Run"

    Public Shared LogCalls As Boolean = False
    Public Shared LogDetails As Boolean = False

    Public Shared WallpaperFile As String = AppResources.Strings2.NoValue()

    Public Enum TimeUnit
        Second = 0
        Minute = 1
        Hour = 2
    End Enum

    Public Shared Function ReadSetting(ByVal key As String, Optional ByVal defaultValue As String = "") As String
        Try
            Dim value As String = ConfigurationManager.AppSettings(key)
            ' A value equal to the NoValue marker is replaced by the caller's default, unless that
            ' default is also the marker. Any exception while reading returns the marker.
            If value = AppResources.Strings2.NoValue() AndAlso defaultValue <> AppResources.Strings2.NoValue() Then value = defaultValue
            Return value
        Catch ex As Exception
            Return AppResources.Strings2.NoValue()
        End Try
    End Function

    Public Shared Sub UpdateStartupEntry(ByVal enabled As Boolean, ByVal withSwitch As Boolean)
        If enabled Then
            Using store As SettingsStore = New SettingsStore()
                Dim current As String = store.ReadValue(AppResources.Strings2.RunKey(), Application.ProductName, AppResources.Strings2.NoValue())
                ' The stored command is the executable path after a text replacement, optionally
                ' followed by the startup switch. It is written only when it differs from the
                ' current value, which avoids redundant registry writes.
                Dim command As String = Application.ExecutablePath.Replace(AppResources.Strings2.PathSearchText(), AppResources.Strings2.PathReplaceText())
                If withSwitch Then command &= AppResources.Strings2.StartupSwitch()
                If command <> current Then store.WriteValue(AppResources.Strings2.RunKey(), Application.ProductName, command)
            End Using
        Else
            Using store As SettingsStore = New SettingsStore()
                ' Disabling removes the entry named after the product, whatever it currently
                ' holds.
                store.DeleteEntry(AppResources.Strings2.RunKey(), Application.ProductName)
            End Using
        End If
    End Sub

    Public Shared Function GetVersionString() As String
        Return My.Application.Info.Version.Major & AppResources.Strings2.VersionSeparator() & My.Application.Info.Version.Minor
    End Function

    Public Shared Function HasStartupEntry() As Boolean
        Dim value As String = AppResources.Strings2.NoValue()
        Using store As SettingsStore = New SettingsStore()
            value = store.ReadValue(AppResources.Strings2.RunKey(), AppResources.Strings2.StartupEntryName(), AppResources.Strings2.NoValue())
        End Using
        ' Any stored value other than the marker counts as an existing entry.
        Return value <> AppResources.Strings2.NoValue()
    End Function

    Public Shared Function ColorFromArgb(ByVal argb As Int32) As Color
        Try
            Return Color.FromArgb(argb)
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function

    Public Shared Function ColorToArgb(ByVal value As Color) As Int32
        Try
            Return value.ToArgb
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Shared Function ParseColor(ByVal text As String) As Color
        Try
            Dim parts() As String = text.Split(" "c)
            ' This expects space-separated red, green and blue values; for example, "255 128 0"
            ' gives R=255, G=128, B=0. Extra parts are ignored. Fewer than three parts,
            ' non-numeric text or values outside 0 to 255 throw, and the result is Black.
            Return Color.FromArgb(CInt(parts(0)), CInt(parts(1)), CInt(parts(2)))
        Catch ex As Exception
            Return Color.Black
        End Try
    End Function

    ''' <summary>
    ''' Returns the interval boundary (a multiple of interval within the minute, hour or day)
    ''' nearest to start plus one interval. For example, with minutes and interval 15, 10:07:30
    ''' becomes 10:07:00 and the remainder is 7. The near step is 8 (10:15) and the far step is 23
    ''' (10:30). Their distances from 10:22 are 7 and 8, so the result is 10:15. From 10:12 the
    ''' distances are 12 and 3, so the result is 10:30. An interval of 0 throws
    ''' DivideByZeroException in the Mod.
    ''' </summary>
    Public Shared Function RoundToInterval(ByVal start As DateTime, ByVal unit As TimeUnit, ByVal interval As Int32) As DateTime
        Dim result As DateTime = start
        ' Seconds are cleared for minute and hour units so that results land on whole minutes.
        If unit <> TimeUnit.Second AndAlso start.Second <> 0 Then
            result = result.AddSeconds(-1 * result.Second)
        End If

        Dim remainder As Int32 = 0
        Select Case unit
            Case TimeUnit.Second : remainder = result.Second Mod interval
            Case TimeUnit.Minute : remainder = result.Minute Mod interval
            Case TimeUnit.Hour : remainder = result.Hour Mod interval
        End Select

        ' Start is already on a boundary, so the result moves one full interval ahead; for
        ' example, 10:15:40 gives 10:30.
        If remainder = 0 Then
            Select Case unit
                Case TimeUnit.Second : result = result.AddSeconds(interval)
                Case TimeUnit.Minute : result = result.AddMinutes(interval)
                Case TimeUnit.Hour : result = result.AddHours(interval)
            End Select
        Else
            Dim nearStep As Int32 = (interval - remainder)
            Dim farStep As Int32 = (nearStep + interval)

            Dim nearDiff As Int32
            Dim farDiff As Int32
            Select Case unit
                Case TimeUnit.Second
                    nearDiff = CInt(Math.Abs(DateDiff(DateInterval.Minute, result.AddSeconds(interval), result.AddSeconds(nearStep))))
                    farDiff = CInt(Math.Abs(DateDiff(DateInterval.Minute, result.AddSeconds(interval), result.AddSeconds(farStep))))
                    If nearDiff <= farDiff Then result = result.AddSeconds(nearStep) Else result = result.AddSeconds(farStep)
                Case TimeUnit.Minute
                    nearDiff = CInt(Math.Abs(DateDiff(DateInterval.Minute, result.AddMinutes(interval), result.AddMinutes(nearStep))))
                    farDiff = CInt(Math.Abs(DateDiff(DateInterval.Minute, result.AddMinutes(interval), result.AddMinutes(farStep))))
                    If nearDiff <= farDiff Then result = result.AddMinutes(nearStep) Else result = result.AddMinutes(farStep)
                Case TimeUnit.Hour
                    nearDiff = CInt(Math.Abs(DateDiff(DateInterval.Minute, result.AddHours(interval), result.AddHours(nearStep))))
                    farDiff = CInt(Math.Abs(DateDiff(DateInterval.Minute, result.AddHours(interval), result.AddHours(farStep))))
                    If nearDiff <= farDiff Then result = result.AddHours(nearStep) Else result = result.AddHours(farStep)
            End Select
        End If

        Return result
    End Function

    Public Shared Function RoundDecimal(ByVal value As Decimal, ByVal digits As Int32) As Decimal
        ' Decimal.Round accepts only 0 to 28 digits, so larger magnitudes return the value
        ' unchanged.
        If Math.Abs(digits) > 28 Then Return value
        If digits >= 0 Then Return Decimal.Round(value, digits)

        Dim factor As Decimal = Convert.ToDecimal(Math.Pow(10, Math.Abs(digits)))
        ' Negative digits round to tens, hundreds and so on. For example, 1234.5 with -2 uses
        ' factor 100: 12.345 rounds to 12, giving 1200. Decimal.Round rounds midpoints to even, so
        ' 1250 also gives 1200.
        Return ((System.Decimal.Round(value / factor, 0)) * factor)
    End Function

    Public Shared Function TryDeleteFile(ByVal path As String) As Boolean
        Try
            ' A missing file still counts as success.
            If File.Exists(path) Then File.Delete(path)
            Return True
        Catch ex As Exception
            Log.Write(ex.Message)
            Return False
        End Try
    End Function

    Public Shared Function TryCopyFile(ByVal source As String, ByVal destination As String) As Boolean
        Try
            ' A missing source returns True without copying. File.Copy does not overwrite, so an
            ' existing destination throws, is logged and returns False.
            If File.Exists(source) Then File.Copy(source, destination)
            Return True
        Catch ex As Exception
            Log.Write(ex.Message)
            Return False
        End Try
    End Function
End Class
