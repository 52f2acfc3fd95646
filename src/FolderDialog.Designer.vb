Imports AppResources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FolderDialog))
        Me.AddEditRemoveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.FolderLabelCaption = New System.Windows.Forms.Label()
        Me.FolderTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.IncludeSubFoldersCheckBox = New System.Windows.Forms.CheckBox()
        Me.FolderGroupBox = New System.Windows.Forms.GroupBox()
        Me.FolderLabel = New System.Windows.Forms.Label()
        Me.ErrorLabel = New System.Windows.Forms.Label()
        Me.ErrorTemplateLabel = New System.Windows.Forms.Label()
        Me.InfoTemplateLabel = New System.Windows.Forms.Label()
        Me.FolderGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'AddEditRemoveButton
        '
        Me.AddEditRemoveButton.Location = New System.Drawing.Point(114, 99)
        Me.AddEditRemoveButton.Name = Strings2.AddEditRemoveButtonName()
        Me.AddEditRemoveButton.Size = New System.Drawing.Size(94, 26)
        Me.AddEditRemoveButton.TabIndex = 4
        Me.AddEditRemoveButton.Text = Strings2.B
        Me.AddEditRemoveButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(214, 99)
        Me.CancelButton.Name = Strings2.CancelButtonName()
        Me.CancelButton.Size = New System.Drawing.Size(94, 26)
        Me.CancelButton.TabIndex = 5
        Me.CancelButton.Text = Strings2.l
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'FolderLabelCaption
        '
        Me.FolderLabelCaption.Location = New System.Drawing.Point(8, 44)
        Me.FolderLabelCaption.Name = Strings2.FolderLabelCaptionName()
        Me.FolderLabelCaption.Size = New System.Drawing.Size(100, 13)
        Me.FolderLabelCaption.TabIndex = 0
        Me.FolderLabelCaption.Text = Strings2.m
        Me.FolderLabelCaption.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FolderTextBox
        '
        Me.FolderTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolderTextBox.Location = New System.Drawing.Point(114, 41)
        Me.FolderTextBox.Name = Strings2.FolderTextBoxName()
        Me.FolderTextBox.Size = New System.Drawing.Size(493, 20)
        Me.FolderTextBox.TabIndex = 1
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Font = New System.Drawing.Font(Strings2.n, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.Location = New System.Drawing.Point(608, 41)
        Me.BrowseButton.Name = Strings2.BrowseButtonName()
        Me.BrowseButton.Size = New System.Drawing.Size(33, 20)
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = Strings2.o
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'IncludeSubFoldersCheckBox
        '
        Me.IncludeSubFoldersCheckBox.AutoSize = True
        Me.IncludeSubFoldersCheckBox.Location = New System.Drawing.Point(114, 67)
        Me.IncludeSubFoldersCheckBox.Name = Strings2.IncludeSubFoldersCheckBoxName()
        Me.IncludeSubFoldersCheckBox.Size = New System.Drawing.Size(117, 17)
        Me.IncludeSubFoldersCheckBox.TabIndex = 3
        Me.IncludeSubFoldersCheckBox.Text = Strings2.p
        Me.IncludeSubFoldersCheckBox.UseVisualStyleBackColor = True
        '
        'FolderGroupBox
        '
        Me.FolderGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolderGroupBox.Controls.Add(Me.InfoTemplateLabel)
        Me.FolderGroupBox.Controls.Add(Me.ErrorTemplateLabel)
        Me.FolderGroupBox.Controls.Add(Me.FolderLabel)
        Me.FolderGroupBox.Controls.Add(Me.ErrorLabel)
        Me.FolderGroupBox.Controls.Add(Me.IncludeSubFoldersCheckBox)
        Me.FolderGroupBox.Controls.Add(Me.BrowseButton)
        Me.FolderGroupBox.Controls.Add(Me.FolderTextBox)
        Me.FolderGroupBox.Controls.Add(Me.FolderLabelCaption)
        Me.FolderGroupBox.Controls.Add(Me.CancelButton)
        Me.FolderGroupBox.Controls.Add(Me.AddEditRemoveButton)
        Me.FolderGroupBox.Location = New System.Drawing.Point(12, 6)
        Me.FolderGroupBox.Name = Strings2.FolderGroupBoxName()
        Me.FolderGroupBox.Size = New System.Drawing.Size(650, 157)
        Me.FolderGroupBox.TabIndex = 0
        Me.FolderGroupBox.TabStop = False
        '
        'FolderLabel
        '
        Me.FolderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FolderLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FolderLabel.Font = New System.Drawing.Font(Strings2.n, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderLabel.Location = New System.Drawing.Point(114, 128)
        Me.FolderLabel.Name = Strings2.q()
        Me.FolderLabel.Size = New System.Drawing.Size(527, 20)
        Me.FolderLabel.TabIndex = 7
        Me.FolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.FolderLabel.Visible = False
        '
        'ErrorLabel
        '
        Me.ErrorLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorLabel.Font = New System.Drawing.Font(Strings2.n, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLabel.Location = New System.Drawing.Point(114, 16)
        Me.ErrorLabel.Name = Strings2.ErrorLabelName()
        Me.ErrorLabel.Size = New System.Drawing.Size(527, 20)
        Me.ErrorLabel.TabIndex = 6
        Me.ErrorLabel.Text = Strings2.r
        Me.ErrorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ErrorLabel.Visible = False
        '
        'ErrorTemplateLabel
        '
        Me.ErrorTemplateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ErrorTemplateLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ErrorTemplateLabel.Font = New System.Drawing.Font(Strings2.n, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorTemplateLabel.Location = New System.Drawing.Point(8, 128)
        Me.ErrorTemplateLabel.Name = Strings2.ErrorTemplateLabelName()
        Me.ErrorTemplateLabel.Size = New System.Drawing.Size(88, 20)
        Me.ErrorTemplateLabel.TabIndex = 8
        Me.ErrorTemplateLabel.Text = Strings2.r
        Me.ErrorTemplateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'InfoTemplateLabel
        '
        Me.InfoTemplateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoTemplateLabel.BackColor = System.Drawing.SystemColors.Control
        Me.InfoTemplateLabel.Font = New System.Drawing.Font(Strings2.n, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InfoTemplateLabel.Location = New System.Drawing.Point(8, 108)
        Me.InfoTemplateLabel.Name = Strings2.s()
        Me.InfoTemplateLabel.Size = New System.Drawing.Size(88, 20)
        Me.InfoTemplateLabel.TabIndex = 9
        Me.InfoTemplateLabel.Text = Strings2.T()
        Me.InfoTemplateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FolderDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(674, 175)
        Me.Controls.Add(Me.FolderGroupBox)
        Me.Icon = CType(resources.GetObject(Strings2.FormIconKey), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Strings2.FolderDialogName()
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = Strings2.u
        Me.FolderGroupBox.ResumeLayout(False)
        Me.FolderGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AddEditRemoveButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents FolderLabelCaption As System.Windows.Forms.Label
    Friend WithEvents FolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents IncludeSubFoldersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FolderGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ErrorLabel As System.Windows.Forms.Label
    Friend WithEvents FolderLabel As System.Windows.Forms.Label
    Friend WithEvents InfoTemplateLabel As System.Windows.Forms.Label
    Friend WithEvents ErrorTemplateLabel As System.Windows.Forms.Label

End Class
