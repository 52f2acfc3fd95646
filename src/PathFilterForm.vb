''' <summary>
''' Edits the include and exclude words of the selected gallery: a picture's path must contain one
''' of its IncludeWords, when there are any, and none of its ExcludeWords.
''' </summary>
Public Class PathFilterForm

    Private Sub PathFilterForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The dialog takes the options window's size and position, as FolderDialog does.
        If BotConfig.OptionsWindow IsNot Nothing Then
            Me.Location = BotConfig.OptionsWindow.Location
            Me.Size = BotConfig.OptionsWindow.Size
        End If
        If RecordStore._selected Is Nothing Then
            InfoLabel.Text = "No gallery is selected."
            IncludeTextBox.Enabled = False
            ExcludeTextBox.Enabled = False
            OkButton.Enabled = False
        Else
            Me.Text = AppResources.Strings2.V & RecordStore._selected.Name & ": include and exclude words"
            IncludeTextBox.Lines = RecordStore._selected.IncludeWords.ToArray()
            ExcludeTextBox.Lines = RecordStore._selected.ExcludeWords.ToArray()
        End If
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        Dim record As RecordStore.Record = RecordStore._selected
        If record Is Nothing Then Return
        record.IncludeWords.Clear()
        record.ExcludeWords.Clear()
        For Each word As String In IncludeTextBox.Lines
            record.AddIncludeWord(word.Trim())
        Next
        For Each word As String In ExcludeTextBox.Lines
            record.AddExcludeWord(word.Trim())
        Next
        RecordStore._changed = True
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

End Class
