<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PicasaOptionsDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SettingsTab = New System.Windows.Forms.TabControl()
        Me.ContactsPage = New System.Windows.Forms.TabPage()
        Me.ContactsResetButton = New System.Windows.Forms.Button()
        Me.ContactsBrowseButton = New System.Windows.Forms.Button()
        Me.ContactsTextBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LocalTextBox = New System.Windows.Forms.TextBox()
        Me.SyncTextBox = New System.Windows.Forms.TextBox()
        Me.ModifiedTextBox = New System.Windows.Forms.TextBox()
        Me.IdTextBox = New System.Windows.Forms.TextBox()
        Me.NicknameTextBox = New System.Windows.Forms.TextBox()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.IniPage = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FaceTagTextBox = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.StarTrueValueTextBox = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.IniNameTextbox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.BackupHashTextBox = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.StarTextBox = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.RotationTextBox = New System.Windows.Forms.TextBox()
        Me.CropTextBox = New System.Windows.Forms.TextBox()
        Me.FacesTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ResetDefaultsButton = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SettingsTab.SuspendLayout()
        Me.ContactsPage.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.IniPage.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(334, 340)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'SettingsTab
        '
        Me.SettingsTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SettingsTab.Controls.Add(Me.ContactsPage)
        Me.SettingsTab.Controls.Add(Me.IniPage)
        Me.SettingsTab.Location = New System.Drawing.Point(12, 12)
        Me.SettingsTab.Name = "SettingsTab"
        Me.SettingsTab.SelectedIndex = 0
        Me.SettingsTab.Size = New System.Drawing.Size(465, 322)
        Me.SettingsTab.TabIndex = 0
        '
        'ContactsPage
        '
        Me.ContactsPage.Controls.Add(Me.ContactsResetButton)
        Me.ContactsPage.Controls.Add(Me.ContactsBrowseButton)
        Me.ContactsPage.Controls.Add(Me.ContactsTextBox)
        Me.ContactsPage.Controls.Add(Me.Label7)
        Me.ContactsPage.Controls.Add(Me.GroupBox1)
        Me.ContactsPage.Location = New System.Drawing.Point(4, 22)
        Me.ContactsPage.Name = "ContactsPage"
        Me.ContactsPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ContactsPage.Size = New System.Drawing.Size(457, 296)
        Me.ContactsPage.TabIndex = 1
        Me.ContactsPage.Text = "Contacts.xml File"
        Me.ContactsPage.UseVisualStyleBackColor = True
        '
        'ContactsResetButton
        '
        Me.ContactsResetButton.Location = New System.Drawing.Point(269, 49)
        Me.ContactsResetButton.Name = "ContactsResetButton"
        Me.ContactsResetButton.Size = New System.Drawing.Size(85, 23)
        Me.ContactsResetButton.TabIndex = 2
        Me.ContactsResetButton.Text = "Reset Default"
        Me.ContactsResetButton.UseVisualStyleBackColor = True
        '
        'ContactsBrowseButton
        '
        Me.ContactsBrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactsBrowseButton.Location = New System.Drawing.Point(360, 49)
        Me.ContactsBrowseButton.Name = "ContactsBrowseButton"
        Me.ContactsBrowseButton.Size = New System.Drawing.Size(85, 23)
        Me.ContactsBrowseButton.TabIndex = 3
        Me.ContactsBrowseButton.Text = "Browse"
        Me.ContactsBrowseButton.UseVisualStyleBackColor = True
        '
        'ContactsTextBox
        '
        Me.ContactsTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContactsTextBox.Location = New System.Drawing.Point(6, 23)
        Me.ContactsTextBox.Name = "ContactsTextBox"
        Me.ContactsTextBox.Size = New System.Drawing.Size(439, 20)
        Me.ContactsTextBox.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Contacts.xml File Location"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.LocalTextBox)
        Me.GroupBox1.Controls.Add(Me.SyncTextBox)
        Me.GroupBox1.Controls.Add(Me.ModifiedTextBox)
        Me.GroupBox1.Controls.Add(Me.IdTextBox)
        Me.GroupBox1.Controls.Add(Me.NicknameTextBox)
        Me.GroupBox1.Controls.Add(Me.NameTextBox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(445, 185)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Contact Entry Property Names"
        '
        'LocalTextBox
        '
        Me.LocalTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocalTextBox.Location = New System.Drawing.Point(67, 151)
        Me.LocalTextBox.Name = "LocalTextBox"
        Me.LocalTextBox.Size = New System.Drawing.Size(372, 20)
        Me.LocalTextBox.TabIndex = 11
        '
        'SyncTextBox
        '
        Me.SyncTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SyncTextBox.Location = New System.Drawing.Point(67, 124)
        Me.SyncTextBox.Name = "SyncTextBox"
        Me.SyncTextBox.Size = New System.Drawing.Size(372, 20)
        Me.SyncTextBox.TabIndex = 9
        '
        'ModifiedTextBox
        '
        Me.ModifiedTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModifiedTextBox.Location = New System.Drawing.Point(67, 97)
        Me.ModifiedTextBox.Name = "ModifiedTextBox"
        Me.ModifiedTextBox.Size = New System.Drawing.Size(372, 20)
        Me.ModifiedTextBox.TabIndex = 7
        '
        'IdTextBox
        '
        Me.IdTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IdTextBox.Location = New System.Drawing.Point(67, 71)
        Me.IdTextBox.Name = "IdTextBox"
        Me.IdTextBox.Size = New System.Drawing.Size(372, 20)
        Me.IdTextBox.TabIndex = 5
        '
        'NicknameTextBox
        '
        Me.NicknameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NicknameTextBox.Location = New System.Drawing.Point(67, 45)
        Me.NicknameTextBox.Name = "NicknameTextBox"
        Me.NicknameTextBox.Size = New System.Drawing.Size(372, 20)
        Me.NicknameTextBox.TabIndex = 3
        '
        'NameTextBox
        '
        Me.NameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NameTextBox.Location = New System.Drawing.Point(67, 19)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(372, 20)
        Me.NameTextBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 154)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Local"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Id"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 127)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Sync"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Nickname"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Modified"
        '
        'IniPage
        '
        Me.IniPage.Controls.Add(Me.GroupBox3)
        Me.IniPage.Controls.Add(Me.IniNameTextbox)
        Me.IniPage.Controls.Add(Me.Label8)
        Me.IniPage.Controls.Add(Me.GroupBox2)
        Me.IniPage.Location = New System.Drawing.Point(4, 22)
        Me.IniPage.Name = "IniPage"
        Me.IniPage.Padding = New System.Windows.Forms.Padding(3)
        Me.IniPage.Size = New System.Drawing.Size(457, 296)
        Me.IniPage.TabIndex = 0
        Me.IniPage.Text = "Picasa INI File"
        Me.IniPage.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.FaceTagTextBox)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.StarTrueValueTextBox)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 212)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(445, 77)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Picasa INI Setting Values"
        '
        'FaceTagTextBox
        '
        Me.FaceTagTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FaceTagTextBox.Location = New System.Drawing.Point(101, 19)
        Me.FaceTagTextBox.Name = "FaceTagTextBox"
        Me.FaceTagTextBox.Size = New System.Drawing.Size(338, 20)
        Me.FaceTagTextBox.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Face Tag Marker"
        '
        'StarTrueValueTextBox
        '
        Me.StarTrueValueTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StarTrueValueTextBox.Location = New System.Drawing.Point(101, 45)
        Me.StarTrueValueTextBox.Name = "StarTrueValueTextBox"
        Me.StarTrueValueTextBox.Size = New System.Drawing.Size(338, 20)
        Me.StarTrueValueTextBox.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Star True Value"
        '
        'IniNameTextbox
        '
        Me.IniNameTextbox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IniNameTextbox.Location = New System.Drawing.Point(7, 25)
        Me.IniNameTextbox.Name = "IniNameTextbox"
        Me.IniNameTextbox.Size = New System.Drawing.Size(439, 20)
        Me.IniNameTextbox.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(4, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Picasa INI File Name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.BackupHashTextBox)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.StarTextBox)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.RotationTextBox)
        Me.GroupBox2.Controls.Add(Me.CropTextBox)
        Me.GroupBox2.Controls.Add(Me.FacesTextBox)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 51)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(445, 155)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Picasa INI Setting Names"
        '
        'BackupHashTextBox
        '
        Me.BackupHashTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BackupHashTextBox.Location = New System.Drawing.Point(84, 123)
        Me.BackupHashTextBox.Name = "BackupHashTextBox"
        Me.BackupHashTextBox.Size = New System.Drawing.Size(355, 20)
        Me.BackupHashTextBox.TabIndex = 9
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 126)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 13)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Backup Hash"
        '
        'StarTextBox
        '
        Me.StarTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StarTextBox.Location = New System.Drawing.Point(59, 97)
        Me.StarTextBox.Name = "StarTextBox"
        Me.StarTextBox.Size = New System.Drawing.Size(380, 20)
        Me.StarTextBox.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 100)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Star"
        '
        'RotationTextBox
        '
        Me.RotationTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RotationTextBox.Location = New System.Drawing.Point(59, 71)
        Me.RotationTextBox.Name = "RotationTextBox"
        Me.RotationTextBox.Size = New System.Drawing.Size(380, 20)
        Me.RotationTextBox.TabIndex = 5
        '
        'CropTextBox
        '
        Me.CropTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CropTextBox.Location = New System.Drawing.Point(59, 45)
        Me.CropTextBox.Name = "CropTextBox"
        Me.CropTextBox.Size = New System.Drawing.Size(380, 20)
        Me.CropTextBox.TabIndex = 3
        '
        'FacesTextBox
        '
        Me.FacesTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FacesTextBox.Location = New System.Drawing.Point(59, 19)
        Me.FacesTextBox.Name = "FacesTextBox"
        Me.FacesTextBox.Size = New System.Drawing.Size(380, 20)
        Me.FacesTextBox.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Faces"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 74)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Rotation"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Crop"
        '
        'ResetDefaultsButton
        '
        Me.ResetDefaultsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ResetDefaultsButton.Location = New System.Drawing.Point(12, 346)
        Me.ResetDefaultsButton.Name = "ResetDefaultsButton"
        Me.ResetDefaultsButton.Size = New System.Drawing.Size(110, 23)
        Me.ResetDefaultsButton.TabIndex = 1
        Me.ResetDefaultsButton.Text = "Reset All Defaults"
        Me.ResetDefaultsButton.UseVisualStyleBackColor = True
        '
        'PicasaOptionsDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(492, 381)
        Me.Controls.Add(Me.ResetDefaultsButton)
        Me.Controls.Add(Me.SettingsTab)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PicasaOptionsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Picasa Specific Settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SettingsTab.ResumeLayout(False)
        Me.ContactsPage.ResumeLayout(False)
        Me.ContactsPage.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.IniPage.ResumeLayout(False)
        Me.IniPage.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents SettingsTab As System.Windows.Forms.TabControl
    Friend WithEvents IniPage As System.Windows.Forms.TabPage
    Friend WithEvents ContactsPage As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ModifiedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NicknameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ContactsBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ContactsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LocalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SyncTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IniNameTextbox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FaceTagTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RotationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CropTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FacesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ContactsResetButton As System.Windows.Forms.Button
    Friend WithEvents ResetDefaultsButton As System.Windows.Forms.Button
    Friend WithEvents StarTrueValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents StarTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BackupHashTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox

End Class
