<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PicturePadderForm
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
        Me.OutFolder = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.AddFilesButton = New System.Windows.Forms.Button
        Me.FolderBrowser = New System.Windows.Forms.FolderBrowserDialog
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Size4x5333 = New System.Windows.Forms.RadioButton
        Me.SizeLabel = New System.Windows.Forms.Label
        Me.SizeText = New System.Windows.Forms.TextBox
        Me.SizeOther = New System.Windows.Forms.RadioButton
        Me.Size85x11 = New System.Windows.Forms.RadioButton
        Me.Size8x10 = New System.Windows.Forms.RadioButton
        Me.Size5x7 = New System.Windows.Forms.RadioButton
        Me.Size4x6 = New System.Windows.Forms.RadioButton
        Me.Size35x5 = New System.Windows.Forms.RadioButton
        Me.Size3x4 = New System.Windows.Forms.RadioButton
        Me.SizeWallet = New System.Windows.Forms.RadioButton
        Me.Size2x2 = New System.Windows.Forms.RadioButton
        Me.FileList = New System.Windows.Forms.ListBox
        Me.ClearButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.ProcessButton = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProcessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnselectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PicasaSpecificSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintCropPatternToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StripXMPDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallPicasaButtonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OutFolder
        '
        Me.OutFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutFolder.Location = New System.Drawing.Point(12, 363)
        Me.OutFolder.Name = "OutFolder"
        Me.OutFolder.Size = New System.Drawing.Size(262, 20)
        Me.OutFolder.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 347)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Destination folder:"
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(280, 360)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseButton.TabIndex = 9
        Me.BrowseButton.Text = "Browse..."
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'AddFilesButton
        '
        Me.AddFilesButton.Location = New System.Drawing.Point(12, 37)
        Me.AddFilesButton.Name = "AddFilesButton"
        Me.AddFilesButton.Size = New System.Drawing.Size(75, 23)
        Me.AddFilesButton.TabIndex = 1
        Me.AddFilesButton.Text = "Add Files"
        Me.AddFilesButton.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Filter = "Images (*.BMP;*.JPG;*.GIF)|*.BMP;*.JPG;*.GIF;*.bmp;*.jpg;*.gif|All files (*.*)|*.*"
        Me.OpenFileDialog.Multiselect = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Size4x5333)
        Me.GroupBox1.Controls.Add(Me.SizeLabel)
        Me.GroupBox1.Controls.Add(Me.SizeText)
        Me.GroupBox1.Controls.Add(Me.SizeOther)
        Me.GroupBox1.Controls.Add(Me.Size85x11)
        Me.GroupBox1.Controls.Add(Me.Size8x10)
        Me.GroupBox1.Controls.Add(Me.Size5x7)
        Me.GroupBox1.Controls.Add(Me.Size4x6)
        Me.GroupBox1.Controls.Add(Me.Size35x5)
        Me.GroupBox1.Controls.Add(Me.Size3x4)
        Me.GroupBox1.Controls.Add(Me.SizeWallet)
        Me.GroupBox1.Controls.Add(Me.Size2x2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 228)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(343, 116)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Destination Size"
        '
        'Size4x5333
        '
        Me.Size4x5333.AutoSize = True
        Me.Size4x5333.Location = New System.Drawing.Point(124, 20)
        Me.Size4x5333.Name = "Size4x5333"
        Me.Size4x5333.Size = New System.Drawing.Size(69, 17)
        Me.Size4x5333.TabIndex = 4
        Me.Size4x5333.Text = "4 x 5.333"
        Me.Size4x5333.UseVisualStyleBackColor = True
        '
        'SizeLabel
        '
        Me.SizeLabel.AutoSize = True
        Me.SizeLabel.Enabled = False
        Me.SizeLabel.Location = New System.Drawing.Point(230, 73)
        Me.SizeLabel.Name = "SizeLabel"
        Me.SizeLabel.Size = New System.Drawing.Size(30, 13)
        Me.SizeLabel.TabIndex = 10
        Me.SizeLabel.Text = "Size:"
        '
        'SizeText
        '
        Me.SizeText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SizeText.Enabled = False
        Me.SizeText.Location = New System.Drawing.Point(233, 89)
        Me.SizeText.Name = "SizeText"
        Me.SizeText.Size = New System.Drawing.Size(104, 20)
        Me.SizeText.TabIndex = 11
        '
        'SizeOther
        '
        Me.SizeOther.AutoSize = True
        Me.SizeOther.Location = New System.Drawing.Point(233, 53)
        Me.SizeOther.Name = "SizeOther"
        Me.SizeOther.Size = New System.Drawing.Size(51, 17)
        Me.SizeOther.TabIndex = 9
        Me.SizeOther.TabStop = True
        Me.SizeOther.Text = "Other"
        Me.SizeOther.UseVisualStyleBackColor = True
        '
        'Size85x11
        '
        Me.Size85x11.AutoSize = True
        Me.Size85x11.Location = New System.Drawing.Point(233, 20)
        Me.Size85x11.Name = "Size85x11"
        Me.Size85x11.Size = New System.Drawing.Size(63, 17)
        Me.Size85x11.TabIndex = 8
        Me.Size85x11.Text = "8.5 x 11"
        Me.Size85x11.UseVisualStyleBackColor = True
        '
        'Size8x10
        '
        Me.Size8x10.AutoSize = True
        Me.Size8x10.Location = New System.Drawing.Point(124, 90)
        Me.Size8x10.Name = "Size8x10"
        Me.Size8x10.Size = New System.Drawing.Size(54, 17)
        Me.Size8x10.TabIndex = 7
        Me.Size8x10.Text = "8 x 10"
        Me.Size8x10.UseVisualStyleBackColor = True
        '
        'Size5x7
        '
        Me.Size5x7.AutoSize = True
        Me.Size5x7.Location = New System.Drawing.Point(124, 68)
        Me.Size5x7.Name = "Size5x7"
        Me.Size5x7.Size = New System.Drawing.Size(48, 17)
        Me.Size5x7.TabIndex = 6
        Me.Size5x7.Text = "5 x 7"
        Me.Size5x7.UseVisualStyleBackColor = True
        '
        'Size4x6
        '
        Me.Size4x6.AutoSize = True
        Me.Size4x6.Checked = True
        Me.Size4x6.Location = New System.Drawing.Point(124, 44)
        Me.Size4x6.Name = "Size4x6"
        Me.Size4x6.Size = New System.Drawing.Size(48, 17)
        Me.Size4x6.TabIndex = 5
        Me.Size4x6.TabStop = True
        Me.Size4x6.Text = "4 x 6"
        Me.Size4x6.UseVisualStyleBackColor = True
        '
        'Size35x5
        '
        Me.Size35x5.AutoSize = True
        Me.Size35x5.Location = New System.Drawing.Point(7, 92)
        Me.Size35x5.Name = "Size35x5"
        Me.Size35x5.Size = New System.Drawing.Size(57, 17)
        Me.Size35x5.TabIndex = 3
        Me.Size35x5.Text = "3.5 x 5"
        Me.Size35x5.UseVisualStyleBackColor = True
        '
        'Size3x4
        '
        Me.Size3x4.AutoSize = True
        Me.Size3x4.Location = New System.Drawing.Point(7, 68)
        Me.Size3x4.Name = "Size3x4"
        Me.Size3x4.Size = New System.Drawing.Size(48, 17)
        Me.Size3x4.TabIndex = 2
        Me.Size3x4.Text = "3 x 4"
        Me.Size3x4.UseVisualStyleBackColor = True
        '
        'SizeWallet
        '
        Me.SizeWallet.AutoSize = True
        Me.SizeWallet.Location = New System.Drawing.Point(7, 44)
        Me.SizeWallet.Name = "SizeWallet"
        Me.SizeWallet.Size = New System.Drawing.Size(111, 17)
        Me.SizeWallet.TabIndex = 1
        Me.SizeWallet.Text = "Wallet (2.5 x 3.25)"
        Me.SizeWallet.UseVisualStyleBackColor = True
        '
        'Size2x2
        '
        Me.Size2x2.AutoSize = True
        Me.Size2x2.Location = New System.Drawing.Point(7, 20)
        Me.Size2x2.Name = "Size2x2"
        Me.Size2x2.Size = New System.Drawing.Size(48, 17)
        Me.Size2x2.TabIndex = 0
        Me.Size2x2.Text = "2 x 2"
        Me.Size2x2.UseVisualStyleBackColor = True
        '
        'FileList
        '
        Me.FileList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileList.FormattingEnabled = True
        Me.FileList.HorizontalScrollbar = True
        Me.FileList.Location = New System.Drawing.Point(13, 66)
        Me.FileList.Name = "FileList"
        Me.FileList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.FileList.Size = New System.Drawing.Size(342, 108)
        Me.FileList.TabIndex = 4
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Location = New System.Drawing.Point(280, 37)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(75, 23)
        Me.ClearButton.TabIndex = 3
        Me.ClearButton.Text = "Clear All"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemoveButton.Location = New System.Drawing.Point(199, 37)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(75, 23)
        Me.RemoveButton.TabIndex = 2
        Me.RemoveButton.Text = "Remove"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'ProcessButton
        '
        Me.ProcessButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProcessButton.Location = New System.Drawing.Point(199, 193)
        Me.ProcessButton.Name = "ProcessButton"
        Me.ProcessButton.Size = New System.Drawing.Size(156, 23)
        Me.ProcessButton.TabIndex = 5
        Me.ProcessButton.Text = "Process Files Listed"
        Me.ProcessButton.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(367, 25)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFilesToolStripMenuItem, Me.ProcessToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(39, 21)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'AddFilesToolStripMenuItem
        '
        Me.AddFilesToolStripMenuItem.Name = "AddFilesToolStripMenuItem"
        Me.AddFilesToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.AddFilesToolStripMenuItem.Text = "Add Files..."
        '
        'ProcessToolStripMenuItem
        '
        Me.ProcessToolStripMenuItem.Name = "ProcessToolStripMenuItem"
        Me.ProcessToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.ProcessToolStripMenuItem.Text = "Process"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(135, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveToolStripMenuItem, Me.SelectAllToolStripMenuItem, Me.UnselectAllToolStripMenuItem, Me.ClearAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(42, 21)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'UnselectAllToolStripMenuItem
        '
        Me.UnselectAllToolStripMenuItem.Name = "UnselectAllToolStripMenuItem"
        Me.UnselectAllToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.UnselectAllToolStripMenuItem.Text = "Unselect All"
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear All"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.PicasaSpecificSettingsToolStripMenuItem, Me.ToolStripSeparator1, Me.PrintCropPatternToolStripMenuItem, Me.StripXMPDataToolStripMenuItem, Me.InstallPicasaButtonToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(66, 21)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings..."
        '
        'PicasaSpecificSettingsToolStripMenuItem
        '
        Me.PicasaSpecificSettingsToolStripMenuItem.Name = "PicasaSpecificSettingsToolStripMenuItem"
        Me.PicasaSpecificSettingsToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PicasaSpecificSettingsToolStripMenuItem.Text = "Picasa Specific Settings..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(216, 6)
        '
        'PrintCropPatternToolStripMenuItem
        '
        Me.PrintCropPatternToolStripMenuItem.Name = "PrintCropPatternToolStripMenuItem"
        Me.PrintCropPatternToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.PrintCropPatternToolStripMenuItem.Text = "Print Crop Pattern"
        '
        'StripXMPDataToolStripMenuItem
        '
        Me.StripXMPDataToolStripMenuItem.Name = "StripXMPDataToolStripMenuItem"
        Me.StripXMPDataToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.StripXMPDataToolStripMenuItem.Text = "Strip XMP Data"
        Me.StripXMPDataToolStripMenuItem.Visible = False
        '
        'InstallPicasaButtonToolStripMenuItem
        '
        Me.InstallPicasaButtonToolStripMenuItem.Name = "InstallPicasaButtonToolStripMenuItem"
        Me.InstallPicasaButtonToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.InstallPicasaButtonToolStripMenuItem.Text = "Install Picasa Button..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.toolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(47, 21)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SearchToolStripMenuItem.Text = "&Search"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(124, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = IO.Path.Combine(My.Application.Info.DirectoryPath, "PicturePadder.chm")
        '
        'PicturePadderForm
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(367, 394)
        Me.Controls.Add(Me.ProcessButton)
        Me.Controls.Add(Me.RemoveButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.FileList)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.AddFilesButton)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OutFolder)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(340, 435)
        Me.Name = "PicturePadderForm"
        Me.Text = "Don't Crop My Picture"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OutFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents AddFilesButton As System.Windows.Forms.Button
    Friend WithEvents FolderBrowser As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Size85x11 As System.Windows.Forms.RadioButton
    Friend WithEvents Size8x10 As System.Windows.Forms.RadioButton
    Friend WithEvents Size5x7 As System.Windows.Forms.RadioButton
    Friend WithEvents Size4x6 As System.Windows.Forms.RadioButton
    Friend WithEvents Size35x5 As System.Windows.Forms.RadioButton
    Friend WithEvents Size3x4 As System.Windows.Forms.RadioButton
    Friend WithEvents SizeWallet As System.Windows.Forms.RadioButton
    Friend WithEvents Size2x2 As System.Windows.Forms.RadioButton
    Friend WithEvents SizeText As System.Windows.Forms.TextBox
    Friend WithEvents SizeOther As System.Windows.Forms.RadioButton
    Friend WithEvents SizeLabel As System.Windows.Forms.Label
    Friend WithEvents FileList As System.Windows.Forms.ListBox
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents ProcessButton As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFilesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnselectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProcessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintCropPatternToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Size4x5333 As System.Windows.Forms.RadioButton
    Friend WithEvents StripXMPDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallPicasaButtonToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicasaSpecificSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
