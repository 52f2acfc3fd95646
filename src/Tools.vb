''' <summary>
''' Turns a command line into a list of name and value pairs. ParseLine splits the text at spaces
''' and passes the words to ParseArguments. That method blanks the program's own path and rejoins
''' words split inside quotes. It then strips switch prefixes, splits each word at a separator into
''' name and value, optionally removes enclosing quotes and adds each non-empty name to Arguments.
''' Arguments is never cleared, so repeated calls add up.
''' </summary>
Public Class CommandLineParser

Public Sub ParseLine(ByVal text As String, ByVal bWithoutFirstItem As Boolean)
	Dim words As String() = text.Split(" "c)
	Me.ParseArguments(words, bWithoutFirstItem)
End Sub

Public Sub ParseArguments(ByVal words As String(), ByVal bWithoutFirstItem As Boolean)
	Dim i As Integer
	Dim n As Integer = words.GetUpperBound(0)
	Dim j As Integer

	For i = 0 To n
		'Argument: Program call from command line
		If (Environment.CommandLine).Count > 0 AndAlso words(i) = Environment.GetCommandLineArgs()(0) Then
			'Delete item in array to equalize the array
			words(i) = AppResources.Strings2.H()
			Continue For
		End If

		If i > 0 Then
			If (words(i - 1)).StartsWith(AppResources.Strings2.DoubleQuote()) AndAlso Not (words(i - 1)).EndsWith(AppResources.Strings2.DoubleQuote()) Then
				' Example: a quoted pair split into "a and b" — at i = 1 the first word is joined
				' onto the second and then blanked, so the quoted group moves forward as one word.
				words(i) = words(i - 1) & AppResources.Strings2.WordJoiner() & words(i)
				words(i - 1) = AppResources.Strings2.H()
			End If
			' j counts the Strings2.DoubleQuote() marks in the previous word. An odd count means the group
			' is still open, so the current word is joined onto it.
			j = words(i - 1).Length - words(i - 1).Replace(AppResources.Strings2.DoubleQuote(), AppResources.Strings2.H()).Length
			If j Mod 2 Then
				words(i) = words(i - 1) & AppResources.Strings2.WordJoiner() & words(i)
				words(i - 1) = AppResources.Strings2.H()
			End If
		End If
	Next

	For i = 0 To n
		If words(i) <> AppResources.Strings2.H() Then
			Dim name As String = AppResources.Strings2.H()
			Dim value As String = AppResources.Strings2.H()
			Dim withParameter As Boolean = False

			If words(i).StartsWith(AppResources.Strings2.LongSwitchPrefix()) Then
				' After the first two characters are removed, the single-prefix test below still
				' runs on the rest of the word.
				words(i) = words(i).Substring(2)
			End If
			If words(i).StartsWith(AppResources.Strings2.SwitchPrefix()) OrElse words(i).StartsWith(AppResources.Strings2.ax()) Then
				words(i) = words(i).Substring(1)
				withParameter = True
				' Strings2.NameValueSeparator() is the preferred separator, and Strings2.bL() is used only when it
				' is absent. A separator at index 0 leaves the whole word as the name.
				Dim j1 = (words(i)).IndexOf(AppResources.Strings2.NameValueSeparator())
				Dim j2 = (words(i)).IndexOf(AppResources.Strings2.bL())
				If j1 = -1 And j2 <> -1 Then
					j1 = j2
				End If
				If j1 > 0 Then
					name = (words(i)).Substring(0, j1).Trim
					value = (words(i)).Substring(j1 + 1).Trim
				Else
					name = words(i)
				End If
			Else
				name = words(i)
			End If
			' bWithoutFirstItem only decides whether matching outer quotes are removed, and a name
			' loses its quotes only when its value equals Strings2.H().
			If bWithoutFirstItem Then
				If value = AppResources.Strings2.H() Then
					If name.Length > 1 AndAlso ((name.StartsWith(AppResources.Strings2.DoubleQuote()) And name.EndsWith(AppResources.Strings2.DoubleQuote())) OrElse (name.StartsWith(AppResources.Strings2.SingleQuote()) And name.EndsWith(AppResources.Strings2.SingleQuote()))) Then
						name = name.Substring(1, name.Length - 2)
					End If
				End If
				If value.Length > 1 AndAlso (value.StartsWith(AppResources.Strings2.DoubleQuote()) And value.EndsWith(AppResources.Strings2.DoubleQuote()) OrElse (value.StartsWith(AppResources.Strings2.SingleQuote()) And value.EndsWith(AppResources.Strings2.SingleQuote()))) Then
					value = value.Substring(1, value.Length - 2)
				End If
			End If

			' Blanked words, and words whose name equals Strings2.H(), add nothing.
			If name <> AppResources.Strings2.H() Then
				Dim arg As New CommandLineArgument()
				arg.Name = name
				arg.Value = value
				Me.Arguments.Add(arg)
			End If
		End If
	Next
End Sub

Public Arguments As List(Of CommandLineArgument)

Public Class CommandLineArgument
	Public Name As String
	Public Value As String
End Class

Public Sub New()
	Me.Arguments = New List(Of CommandLineArgument)
End Sub
End Class
