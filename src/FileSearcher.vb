' Collects file paths from one folder, and optionally from all its subfolders, into the public
' Files list. Each path is kept or dropped by case-insensitive substring tests against an include
' list and an exclude list. Search recurses by calling itself with Strings2.NestedSearchMark() in
' front of each subfolder path, so only the outermost call resets ExcludedCount, sorts with
' PathComparer and logs the count. Errors are added to Log instead of being thrown, and File and
' FileCount read the collected list.
Imports System.IO

Public Class FileSearcher

Public ExcludedCount As Integer
Private logText As String

Public ReadOnly Files As List(Of String)

Public Sub New()
	Me.Files = New List(Of String)
End Sub

''' <summary>
''' Nested calls mark themselves by putting Strings2.NestedSearchMark() in front of the path. Only the outermost
''' call resets ExcludedCount, sorts and logs. Files is never cleared, so repeated searches on one
''' instance add up.
''' </summary>
Public Function Search(ByVal path As String, Optional ByVal searchPattern As String = "*.*", Optional ByVal andsub As Boolean = False, Optional ByVal containsIsInsluded As List(Of String) = Nothing, Optional ByVal containsIsExcluded As List(Of String) = Nothing) As List(Of String)

	' True only inside a recursive call; it decides whether this call resets the counter here and
	' sorts and logs at the end.
	Dim withLongPrefix As Boolean = False
	Try
		If path.StartsWith(AppResources.Strings2.NestedSearchMark()) Then
			path = path.Substring(1)
			withLongPrefix = True
		Else
			Me.ExcludedCount = 0
		End If
	Catch ex As System.Exception
		Me.Log = AppResources.Strings2.au() & ex.Message
	End Try

	Try
		' Both alternative separators become Strings2.PatternListSeparator() before the split on
		' commas, and each piece is searched on its own, so a file matched by two pieces is added
		' once per piece.
		Dim words As String() = searchPattern.Replace(AppResources.Strings2.PatternSeparatorAlt1(), AppResources.Strings2.PatternListSeparator()).Replace(AppResources.Strings2.PatternSeparatorAlt2(), AppResources.Strings2.PatternListSeparator()).Split(","c)
		For Each word As String In words

			For Each file As String In Directory.GetFiles(path, word, SearchOption.TopDirectoryOnly)
				If (Not containsIsInsluded Is Nothing) Then
					' With Nothing the include test is skipped, and an empty list admits every
					' file; otherwise one substring hit is enough.
					Dim isIncluded As Boolean = (containsIsInsluded.Count = 0)
					For Each containsIsInsluded_ As String In containsIsInsluded
						If (file.ToUpper.IndexOf(containsIsInsluded_.ToUpper) > -1) Then
							isIncluded = True
							Exit For
						End If
					Next
					If (Not isIncluded) Then Continue For
				End If

				Dim isExcluded As Boolean = False
				If (Not containsIsExcluded Is Nothing) Then
					For Each s As String In containsIsExcluded
						If (file.ToUpper.IndexOf(s.ToUpper) > -1) Then
							isExcluded = True
							ExcludedCount += 1
							Exit For
						End If
					Next
				End If
				If (Not isExcluded) Then
					Me.Files.Add(file)
				End If
			Next

		Next

		If (andsub) Then
			For Each subdir As String In Directory.GetDirectories(path, AppResources.Strings2.AllFoldersPattern(), SearchOption.TopDirectoryOnly)
				Application.DoEvents()
				Me.Search(AppResources.Strings2.NestedSearchMark() & subdir, searchPattern, andsub, containsIsInsluded, containsIsExcluded)
			Next
		End If

		If (withLongPrefix = False) Then

			Dim FileNameComparer As New PathComparer
			Me.Files.Sort(FileNameComparer)

			Global.App.Backgrounds.Log.Write(AppResources.Strings2.bo() & Me.ExcludedCount, False)

		End If

	Catch ex As System.Exception
		Me.Log = AppResources.Strings2.aW() & ex.Message
		' A failure in a nested call ends only that call: its message goes to Log and the caller
		' carries on with the next subfolder.
		Return Nothing
	End Try

	Return Me.Files

End Function

Property Log() As String
	Get
		Return Me.logText
	End Get
	Set(ByVal Value As String)
		' Each assignment adds a new line, so Log keeps every message for the lifetime of the
		' instance.
		Me.logText &= System.Environment.NewLine & Value
	End Set
End Property

ReadOnly Property File(ByVal index As Integer) As String
	Get
		Try
			Return Me.Files(index)
		Catch ex As Exception
			Return AppResources.Strings2.H()
		End Try
	End Get
End Property

ReadOnly Property FileCount() As Integer
	Get
		Try
			Return Me.Files.Count
		Catch ex As Exception
			Return 0
		End Try
	End Get
End Property

End Class
