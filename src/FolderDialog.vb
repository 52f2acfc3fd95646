' Shows a modal form for adding, editing or removing one folder rule on the record held in
' RecordStore._selected, and also serves as a locked, confirm, copy or failed notice. The caller
' picks a FolderDialogMode, and optionally a folder path, through the constructor. Load copies the
' options window's geometry and shapes the controls for that mode. The action button then
' validates the input, changes RecordStore._selected and the options window's ItemList to match,
' and sets RecordStore._changed and SettingsManager.ShowBalloonTips before closing with OK. Info
' and error text share ErrorLabel, which takes its colour from a template label.
Imports AppResources

Public Class FolderDialog
    ''' <summary>
    ''' Read by Load, BrowseButton_Click and the action handler, so one value decides both the
    ''' layout and what the action button does.
    ''' </summary>
    Public Mode As FolderDialogMode = FolderDialogMode.Add

    Public Enum FolderDialogMode
        Add = 0
        Edit = 1
        Remove = 2
        Idle = 3
        Closed = 4
        Locked = 5
        Confirm = 6
        Copy = 7
        Failed = 8
    End Enum
    ''' <summary>
    ''' Load treats the Strings2.H value as meaning no path was passed and leaves the text box as
    ''' the designer set it.
    ''' </summary>
    Public FolderPath As String = Strings2.H
    Public Sub New(ByVal newMode As FolderDialogMode)
        Mode = newMode
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Used when an existing path must be shown. Remove mode depends on it, because its handler
    ''' removes the rule named by FolderTextBox.Text, which Load fills from FolderPath.
    ''' </summary>
    Public Sub New(ByVal newMode As FolderDialogMode, ByVal folder As String)
        Mode = newMode
        FolderPath = folder
        InitializeComponent()
    End Sub
    Private Sub FolderDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Takes the options window's minimum size, location and size, so the dialog opens exactly
        ' over that window.
        Me.MinimumSize = BotConfig.OptionsWindow.MinimumSize
        Me.Location = BotConfig.OptionsWindow.Location
        Me.Size = BotConfig.OptionsWindow.Size

        If FolderPath <> Strings2.H Then
            FolderTextBox.Text = FolderPath
            FolderLabel.Text = FolderPath
        End If
        ' After this line the label always mirrors the text box, even when no path was passed.
        ' Modes that hide the text box then show the same path in the label.
        If FolderLabel.Text <> FolderTextBox.Text Then FolderLabel.Text = FolderTextBox.Text

        Try
            Select Case Mode
                Case FolderDialogMode.Add
                    ' The Add, Edit, Remove and Locked titles are all Strings2.V, then the
                    ' selected record's name, then a mode-specific suffix.
                    Me.Text = Strings2.V & RecordStore._selectedName & Strings2.AddTitleSuffix
                    FolderTextBox.Enabled = True
                    BrowseButton.Enabled = True
                    IncludeSubFoldersCheckBox.Enabled = True
                    IncludeSubFoldersCheckBox.Checked = True
                    AddEditRemoveButton.Text = Strings2.B
                    FolderTextBox.Focus()
                Case FolderDialogMode.Edit
                    Me.Text = Strings2.V & RecordStore._selectedName & Strings2.W
                    FolderLabelCaption.Text = Strings2.m
                    BrowseButton.Enabled = True
                    IncludeSubFoldersCheckBox.Enabled = True
                    AddEditRemoveButton.Text = Strings2.EditButtonText
                    FolderTextBox.Focus()
                Case FolderDialogMode.Remove
                    Me.Text = Strings2.V & RecordStore._selectedName & Strings2.X
                    FolderLabelCaption.Text = Strings2.m
                    FolderTextBox.Enabled = False
                    FolderTextBox.Visible = False
                    FolderTextBox.Visible = False
                    BrowseButton.Visible = False
                    ' The label takes the hidden text box's position, so the path appears where
                    ' the input would have been.
                    FolderLabel.Top = FolderTextBox.Top
                    FolderLabel.Visible = True
                    BrowseButton.Visible = False
                    FolderLabel.Top = FolderTextBox.Top
                    FolderLabel.Visible = True
                    BrowseButton.Enabled = False
                    IncludeSubFoldersCheckBox.Enabled = False
                    ShowInfo(Strings2.RemoveFolderInfo)
                    AddEditRemoveButton.Text = Strings2.Y
                    CancelButton.Focus()
                ' Idle and Closed keep the designer layout unchanged.
                Case FolderDialogMode.Idle
                Case FolderDialogMode.Closed
                Case FolderDialogMode.Locked
                    Me.Text = Strings2.V & RecordStore._selectedName & Strings2.LockedTitleSuffix
                    FolderLabelCaption.Text = Strings2.Z
                    FolderTextBox.Enabled = False
                    FolderTextBox.Visible = False
                    BrowseButton.Visible = False
                    FolderLabel.Top = FolderTextBox.Top
                    FolderLabel.Visible = True
                    BrowseButton.Enabled = False
                    IncludeSubFoldersCheckBox.Visible = False
                    IncludeSubFoldersCheckBox.Enabled = False
                    IncludeSubFoldersCheckBox.Checked = False
                    AddEditRemoveButton.Text = Strings2.Y
                    ShowInfo(Strings2.LockedFolderInfo)
                    CancelButton.Focus()
                    CancelButton.Focus()
                Case FolderDialogMode.Confirm
                    Me.Text = Strings2.ConfirmTitle
                    FolderLabelCaption.Text = Strings2.aa
                    FolderTextBox.Enabled = True
                    BrowseButton.Enabled = False
                    BrowseButton.Visible = False
                    IncludeSubFoldersCheckBox.Visible = False
                    IncludeSubFoldersCheckBox.Enabled = False
                    IncludeSubFoldersCheckBox.Checked = False
                    ' Moves both buttons up 22 pixels into the space left by the hidden check box
                    ' and Browse button.
                    AddEditRemoveButton.Top -= 22
                    CancelButton.Top -= 22
                    AddEditRemoveButton.Text = Strings2.B
                    Me.AcceptButton = AddEditRemoveButton
                    ' MyBase is needed here because the button field named CancelButton hides the
                    ' form's CancelButton property. Together with AcceptButton, this lets Enter
                    ' and Esc act on the dialog.
                    MyBase.CancelButton = CancelButton
                    FolderTextBox.Focus()
                Case FolderDialogMode.Copy
                    Me.Text = Strings2.CopyTitle
                    FolderLabelCaption.Text = Strings2.aa
                    FolderTextBox.Enabled = True
                    FolderTextBox.Visible = True
                    BrowseButton.Visible = False
                    BrowseButton.Enabled = False
                    BrowseButton.Visible = False
                    IncludeSubFoldersCheckBox.Visible = False
                    IncludeSubFoldersCheckBox.Enabled = False
                    IncludeSubFoldersCheckBox.Checked = False
                    AddEditRemoveButton.Top -= 22
                    CancelButton.Top -= 22
                    AddEditRemoveButton.Text = Strings2.ab
                    ClearMessage()
                    FolderTextBox.Focus()
                    ' Selects the text so the user's typing replaces the suggested name at once.
                    FolderTextBox.SelectAll()
                Case FolderDialogMode.Failed
                    Me.Text = Strings2.FailedTitle
                    FolderLabelCaption.Text = Strings2.aa
                    FolderTextBox.Enabled = False
                    FolderTextBox.Visible = False
                    BrowseButton.Visible = False
                    FolderLabel.Top = FolderTextBox.Top
                    FolderLabel.Visible = True
                    BrowseButton.Enabled = False
                    BrowseButton.Visible = False
                    IncludeSubFoldersCheckBox.Visible = False
                    IncludeSubFoldersCheckBox.Enabled = False
                    IncludeSubFoldersCheckBox.Checked = False
                    AddEditRemoveButton.Top -= 22
                    CancelButton.Top -= 22
                    AddEditRemoveButton.Text = Strings2.Y
                    ShowInfo(Strings2.ac)
                    CancelButton.Focus()
            End Select
        Catch ex As Exception
            ' A failure while laying out the form is only logged, and the form still opens with
            ' whatever was set before the exception.
            Log.Write(ex.Message)
        End Try
    End Sub

    Private Sub AddEditRemoveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddEditRemoveButton.Click
        Try
            ' Clears any earlier error so that only the result of this attempt is shown.
            ClearMessage()

            Select Case Mode
                Case FolderDialogMode.Add
                    ' The folder must exist on disk. Otherwise the dialog stays open with an error
                    ' and the text box focused.
                    If Not IO.Directory.Exists(FolderTextBox.Text) Then
                        ShowError(Strings2.aD)
                        FolderTextBox.Focus()
                        Exit Sub
                    Else
                        RecordStore._selected.UpsertRule(FolderTextBox.Text, IncludeSubFoldersCheckBox.Checked)

                        ' The new row shows the path in column 0 and the check box state in column
                        ' 1, written by CStr as "True" or "False".
                        Dim fiNewItem As New ListViewItem
                        fiNewItem.Text = FolderTextBox.Text
                        fiNewItem.SubItems.Add(CStr(IncludeSubFoldersCheckBox.Checked))
                        BotConfig.OptionsWindow.ItemList.Items.Add(fiNewItem)

                        RecordStore._changed = True
                        SettingsManager.ShowBalloonTips = True
                    End If

                Case FolderDialogMode.Edit
                    If Not IO.Directory.Exists(FolderTextBox.Text) Then
                        ShowError(Strings2.aD)
                        FolderTextBox.Focus()
                        Exit Sub
                    Else
                        ' The rule keyed by the selected row's old text is removed before the new
                        ' one is upserted. When the path is renamed, the old rule therefore does
                        ' not remain. The row is then updated in place rather than replaced.
                        RecordStore._selected.RemoveRule(BotConfig.OptionsWindow.ItemList.SelectedItems(0).Text)
                        RecordStore._selected.UpsertRule(FolderTextBox.Text, IncludeSubFoldersCheckBox.Checked)
                        Dim fiNewItem As ListViewItem = BotConfig.OptionsWindow.ItemList.SelectedItems(0)
                        fiNewItem.Text = FolderTextBox.Text
                        fiNewItem.SubItems(1).Text = CStr(IncludeSubFoldersCheckBox.Checked)
                        RecordStore._changed = True
                        SettingsManager.ShowBalloonTips = True
                    End If

                Case FolderDialogMode.Remove
                    ' The rule is found by the path Load copied into the hidden text box, for
                    ' example New(Remove, "C:\Pics") removes "C:\Pics". The list row removed is
                    ' the selected one, not one looked up by path.
                    RecordStore._selected.RemoveRule(FolderTextBox.Text)
                    Dim fiNewItem As ListViewItem = BotConfig.OptionsWindow.ItemList.SelectedItems(0)
                    fiNewItem.Remove()

                    RecordStore._changed = True
                    SettingsManager.ShowBalloonTips = True

                ' Idle, Closed, Locked and Copy make no change here but still reach the OK result
                ' below.
                Case FolderDialogMode.Idle

                Case FolderDialogMode.Closed

                Case FolderDialogMode.Locked

                Case FolderDialogMode.Confirm
                    ' Confirm only checks that the text differs from Strings2.H. It changes no
                    ' store, so the caller gets OK with the entered text still in FolderTextBox.
                    If FolderTextBox.Text = Strings2.H Then
                        ShowError(Strings2.MsgNameRequired)
                        FolderTextBox.Focus()
                        Exit Sub
                    Else
                        SettingsManager.ShowBalloonTips = True
                    End If

                Case FolderDialogMode.Failed
                    SettingsManager.ShowBalloonTips = True
            End Select

            ' Every mode that does not exit early ends here, so an OK result means the store and
            ' list changes above have already been made.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Logs the method name, the Strings2.A separator and the message. The dialog stays
            ' open, and DialogResult is not set.
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & Strings2.A & ex.Message, False)
        End Try
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        Try
            ClearMessage()
            ' Idle and Closed never open the folder browser.
            If Mode = FolderDialogMode.Idle Or Mode = FolderDialogMode.Closed Then Exit Sub

            ' The Using block disposes of the browser after the dialog closes, whether or not a
            ' folder was picked.
            Using fBFolder As New FolderBrowserDialog
            Dim fiMypics As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
            ' The starting folder is chosen in this order: the typed path if it exists, then
            ' BrowseStartFolder if it exists, then My Pictures.
            If FolderTextBox.Text <> Strings2.H AndAlso IO.Directory.Exists(FolderTextBox.Text) Then
                fiMypics = FolderTextBox.Text
            ElseIf BotConfig.BrowseStartFolder <> Strings2.H And IO.Directory.Exists(BotConfig.BrowseStartFolder) Then
                fiMypics = BotConfig.BrowseStartFolder
            End If
            With fBFolder
                .Description = Strings2.aE
                .RootFolder = Environment.SpecialFolder.MyComputer
                .ShowNewFolderButton = False
                .SelectedPath = fiMypics
            End With

            ' The text box changes only on OK. That change fires TextChanged, which clears any
            ' message.
            If fBFolder.ShowDialog(Me) = DialogResult.OK Then
                FolderTextBox.Text = fBFolder.SelectedPath
            End If
            End Using
        Catch ex As Exception
            Log.Write(System.Reflection.MethodBase.GetCurrentMethod().Name & Strings2.A & ex.Message, False)
        End Try
    End Sub
    ''' <summary>
    ''' Close without a DialogResult makes a modal ShowDialog return Cancel, so the caller can tell
    ''' this apart from the OK set by the action button.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any edit hides a stale error or info message.
    ''' </summary>
    Private Sub FolderTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FolderTextBox.TextChanged
        ClearMessage()
    End Sub
    ''' <summary>
    ''' Selecting everything on focus lets a new path replace the old one instead of being added to
    ''' it.
    ''' </summary>
    Private Sub FolderTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles FolderTextBox.GotFocus
        FolderTextBox.SelectAll()
    End Sub
    ''' <summary>
    ''' Double-click opens the browser only in modes that show an enabled Browse button, which Load
    ''' leaves that way only for Add and Edit.
    ''' </summary>
    Private Sub FolderTextBox_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FolderTextBox.DoubleClick
        If BrowseButton.Enabled AndAlso BrowseButton.Visible Then BrowseButton.PerformClick()
    End Sub

#Region "error handling"
    ''' <summary>
    ''' Empties and hides the shared label that ShowInfo and ShowError both use.
    ''' </summary>
    Private Sub ClearMessage()
        ErrorLabel.Text = Strings2.H
        ErrorLabel.Visible = False
    End Sub
    ''' <summary>
    ''' Both branches show the label. A message equal to Strings2.H still shows the label, with that
    ''' value as its text.
    ''' </summary>
    Private Sub ShowInfo(ByVal message As String)
        If message = Strings2.H Then
            ErrorLabel.Text = Strings2.H
            ErrorLabel.Visible = True
        Else
            ErrorLabel.Text = message
            ErrorLabel.Visible = True
        End If
        ' The colour comes from a hidden template label, so info styling is set in the designer.
        ErrorLabel.BackColor = InfoTemplateLabel.BackColor
    End Sub
    Private Sub ShowError(ByVal message As String)
        If message = Strings2.H Then
            ErrorLabel.Text = Strings2.H
            ErrorLabel.Visible = True
        Else
            ErrorLabel.Text = message
            ErrorLabel.Visible = True
        End If
        ' Same as ShowInfo except for the colour, which comes from ErrorTemplateLabel so errors
        ' look different from info.
        ErrorLabel.BackColor = ErrorTemplateLabel.BackColor
    End Sub
#End Region
End Class
