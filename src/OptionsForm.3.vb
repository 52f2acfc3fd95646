Partial Public Class OptionsForm
    Inherits System.Windows.Forms.Form
#Region "Components"
    ''' <summary>
    ''' Friend keeps these controls visible only within this assembly. WithEvents lets methods bind
    ''' with Handles clauses, and assigning a different control to a field moves those handlers to
    ''' the new instance.
    ''' </summary>
    Friend WithEvents _chkDoNotGrowImages As System.Windows.Forms.CheckBox
    Friend WithEvents _chkUseTaskScheduler As System.Windows.Forms.CheckBox
    Friend WithEvents _lblSkipSmallImagesPixels As System.Windows.Forms.Label
    ''' <summary>
    ''' The minimum size is typed as free text, so code that reads it must parse the string and deal
    ''' with empty or non-numeric input itself.
    ''' </summary>
    Friend WithEvents _txtSkipSmallImagesSize As System.Windows.Forms.TextBox
    Friend WithEvents _chkSkipSmallImages As System.Windows.Forms.CheckBox
    Friend WithEvents _chkSaveOptionsOnClose As System.Windows.Forms.CheckBox
    Friend WithEvents _btnSaveOptionsNow As System.Windows.Forms.Button
    Friend WithEvents _lblCopyBorderColor As System.Windows.Forms.Label
    Friend WithEvents _lblBorderEdgeLinesSwapColors As System.Windows.Forms.Label
    Friend WithEvents _lblImageEdgeLinesSwapColors As System.Windows.Forms.Label
    Friend WithEvents _chkRememberLastImage As System.Windows.Forms.CheckBox
    Friend WithEvents _btnTransparency As System.Windows.Forms.Button
    Friend WithEvents _grpBorderWidth As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal held between the control's Minimum and Maximum, so border
    ''' widths need converting before use as whole pixel counts.
    ''' </summary>
    Friend WithEvents _numBorderBottom As System.Windows.Forms.NumericUpDown
    Friend WithEvents _lblBorderBottom As System.Windows.Forms.Label
    Friend WithEvents _numBorderRight As System.Windows.Forms.NumericUpDown
    Friend WithEvents _lblBorderRight As System.Windows.Forms.Label
    Friend WithEvents _numBorderTop As System.Windows.Forms.NumericUpDown
    Friend WithEvents _lblBorderTop As System.Windows.Forms.Label
    Friend WithEvents _numBorderLeft As System.Windows.Forms.NumericUpDown
    Friend WithEvents _lblBorderLeft As System.Windows.Forms.Label
    Friend WithEvents _tabBackground As System.Windows.Forms.TabPage
    Friend WithEvents _btnBestFit As System.Windows.Forms.Button
    Friend WithEvents _chkDisplayFileNames As System.Windows.Forms.CheckBox
    Friend WithEvents _chkChangeBackgroundOnOpen As System.Windows.Forms.CheckBox
    Friend WithEvents _numImageColumns As System.Windows.Forms.NumericUpDown
    Friend WithEvents _numImageRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents _cboNumberOfImages As System.Windows.Forms.ComboBox
    Friend WithEvents _grpLayout As System.Windows.Forms.GroupBox
    Friend WithEvents _lblImageColumns As System.Windows.Forms.Label
    Friend WithEvents _lblImageRows As System.Windows.Forms.Label
    Friend WithEvents _chkScattered As System.Windows.Forms.CheckBox
    Friend WithEvents _rbBorderImageTile As System.Windows.Forms.RadioButton
    Friend WithEvents _rbBorderImageStretch As System.Windows.Forms.RadioButton
    Friend WithEvents _picBorder As System.Windows.Forms.PictureBox
    Friend WithEvents _lstBorderImage As System.Windows.Forms.ListBox
    Friend WithEvents _chkDoNotShrinkImages As System.Windows.Forms.CheckBox
    Friend WithEvents _grpScreen As System.Windows.Forms.GroupBox
    Friend WithEvents _lblInfo As System.Windows.Forms.Label
    Friend WithEvents _lblFileName As System.Windows.Forms.Label
    Friend WithEvents _lblChangeBackgroundOnOpenDelaySeconds As System.Windows.Forms.Label
    Friend WithEvents _numChangeBackgroundOnOpenDelaySeconds As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' This field is typed as a CheckBox, not a Label, so it has a Checked state and raises
    ''' CheckedChanged like the other check boxes.
    ''' </summary>
    Friend WithEvents _lblImageEdgeLinesOuterBorder As System.Windows.Forms.CheckBox
    Friend WithEvents _lblImageCount As System.Windows.Forms.Label
    Friend WithEvents _lstScreens As System.Windows.Forms.ListBox
    Friend WithEvents _pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents _tabControlBackground As System.Windows.Forms.TabControl
    Friend WithEvents _tabBorderBackground As System.Windows.Forms.TabPage
    Friend WithEvents _grpBorderTileStretch As System.Windows.Forms.GroupBox
    Friend WithEvents _listBox1 As System.Windows.Forms.ListBox
    Friend WithEvents _borderImageRadio As System.Windows.Forms.RadioButton
#End Region
End Class
