<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PathFilterForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.IncludeLabel = New System.Windows.Forms.Label()
        Me.IncludeTextBox = New System.Windows.Forms.TextBox()
        Me.ExcludeLabel = New System.Windows.Forms.Label()
        Me.ExcludeTextBox = New System.Windows.Forms.TextBox()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'IncludeLabel
        '
        Me.IncludeLabel.Location = New System.Drawing.Point(12, 9)
        Me.IncludeLabel.Name = "IncludeLabel"
        Me.IncludeLabel.Size = New System.Drawing.Size(260, 17)
        Me.IncludeLabel.Text = "Only paths with one of these words (one a line):"
        '
        'IncludeTextBox
        '
        Me.IncludeTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IncludeTextBox.Location = New System.Drawing.Point(12, 29)
        Me.IncludeTextBox.Multiline = True
        Me.IncludeTextBox.Name = "IncludeTextBox"
        Me.IncludeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.IncludeTextBox.Size = New System.Drawing.Size(260, 140)
        Me.IncludeTextBox.TabIndex = 0
        '
        'ExcludeLabel
        '
        Me.ExcludeLabel.Location = New System.Drawing.Point(284, 9)
        Me.ExcludeLabel.Name = "ExcludeLabel"
        Me.ExcludeLabel.Size = New System.Drawing.Size(260, 17)
        Me.ExcludeLabel.Text = "Leave out paths with these words (one a line):"
        '
        'ExcludeTextBox
        '
        Me.ExcludeTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExcludeTextBox.Location = New System.Drawing.Point(284, 29)
        Me.ExcludeTextBox.Multiline = True
        Me.ExcludeTextBox.Name = "ExcludeTextBox"
        Me.ExcludeTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ExcludeTextBox.Size = New System.Drawing.Size(260, 140)
        Me.ExcludeTextBox.TabIndex = 1
        '
        'InfoLabel
        '
        Me.InfoLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InfoLabel.Location = New System.Drawing.Point(12, 180)
        Me.InfoLabel.Name = "InfoLabel"
        Me.InfoLabel.Size = New System.Drawing.Size(330, 20)
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(350, 176)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(94, 26)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(450, 176)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(94, 26)
        Me.CancelButton.TabIndex = 3
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'PathFilterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        MyBase.CancelButton = Me.CancelButton
        Me.ClientSize = New System.Drawing.Size(556, 212)
        Me.Controls.Add(Me.IncludeLabel)
        Me.Controls.Add(Me.IncludeTextBox)
        Me.Controls.Add(Me.ExcludeLabel)
        Me.Controls.Add(Me.ExcludeTextBox)
        Me.Controls.Add(Me.InfoLabel)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.CancelButton)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PathFilterForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Include and exclude words"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IncludeLabel As System.Windows.Forms.Label
    Friend WithEvents IncludeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExcludeLabel As System.Windows.Forms.Label
    Friend WithEvents ExcludeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InfoLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button

End Class
