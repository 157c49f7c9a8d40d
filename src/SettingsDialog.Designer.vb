<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsDialog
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
        Me.DateFormatComboBox = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextMarginComboBox = New System.Windows.Forms.ComboBox()
        Me.TextExamplePanel = New System.Windows.Forms.Panel()
        Me.BackgroundColorButton = New System.Windows.Forms.Button()
        Me.ChooseFontButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ShowFileExtensionCheckBox = New System.Windows.Forms.CheckBox()
        Me.ShowFileNameCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ShowDateTakenCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LeftToRightTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ShowPeopleNamesCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CenterPositionRadioButton = New System.Windows.Forms.RadioButton()
        Me.LeftPositionRadioButton = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(126, 407)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'DateFormatComboBox
        '
        Me.DateFormatComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateFormatComboBox.FormattingEnabled = True
        Me.DateFormatComboBox.Location = New System.Drawing.Point(6, 60)
        Me.DateFormatComboBox.Name = "DateFormatComboBox"
        Me.DateFormatComboBox.Size = New System.Drawing.Size(248, 21)
        Me.DateFormatComboBox.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextMarginComboBox)
        Me.GroupBox1.Controls.Add(Me.TextExamplePanel)
        Me.GroupBox1.Controls.Add(Me.BackgroundColorButton)
        Me.GroupBox1.Controls.Add(Me.ChooseFontButton)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 107)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Appearance"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(57, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Text Margin :"
        '
        'TextMarginComboBox
        '
        Me.TextMarginComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextMarginComboBox.FormattingEnabled = True
        Me.TextMarginComboBox.Items.AddRange(New Object() {"0", "1/16", "1/8", "3/16", "1/4", "1/2", "3/4", "1", "1 1/4", "1 1/2"})
        Me.TextMarginComboBox.Location = New System.Drawing.Point(132, 77)
        Me.TextMarginComboBox.Name = "TextMarginComboBox"
        Me.TextMarginComboBox.Size = New System.Drawing.Size(121, 21)
        Me.TextMarginComboBox.TabIndex = 3
        '
        'TextExamplePanel
        '
        Me.TextExamplePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextExamplePanel.BackColor = System.Drawing.SystemColors.Window
        Me.TextExamplePanel.Location = New System.Drawing.Point(132, 19)
        Me.TextExamplePanel.Name = "TextExamplePanel"
        Me.TextExamplePanel.Size = New System.Drawing.Size(122, 52)
        Me.TextExamplePanel.TabIndex = 2
        '
        'BackgroundColorButton
        '
        Me.BackgroundColorButton.AutoSize = True
        Me.BackgroundColorButton.Location = New System.Drawing.Point(6, 48)
        Me.BackgroundColorButton.Name = "BackgroundColorButton"
        Me.BackgroundColorButton.Size = New System.Drawing.Size(120, 23)
        Me.BackgroundColorButton.TabIndex = 1
        Me.BackgroundColorButton.Text = "Background Color...."
        Me.BackgroundColorButton.UseVisualStyleBackColor = True
        '
        'ChooseFontButton
        '
        Me.ChooseFontButton.Location = New System.Drawing.Point(6, 19)
        Me.ChooseFontButton.Name = "ChooseFontButton"
        Me.ChooseFontButton.Size = New System.Drawing.Size(120, 23)
        Me.ChooseFontButton.TabIndex = 0
        Me.ChooseFontButton.Text = "Choose Font..."
        Me.ChooseFontButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ShowFileExtensionCheckBox)
        Me.GroupBox2.Controls.Add(Me.ShowFileNameCheckBox)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 125)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(126, 71)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filename"
        '
        'ShowFileExtensionCheckBox
        '
        Me.ShowFileExtensionCheckBox.AutoSize = True
        Me.ShowFileExtensionCheckBox.Location = New System.Drawing.Point(7, 44)
        Me.ShowFileExtensionCheckBox.Name = "ShowFileExtensionCheckBox"
        Me.ShowFileExtensionCheckBox.Size = New System.Drawing.Size(119, 17)
        Me.ShowFileExtensionCheckBox.TabIndex = 1
        Me.ShowFileExtensionCheckBox.Text = "Show File Extention"
        Me.ShowFileExtensionCheckBox.UseVisualStyleBackColor = True
        '
        'ShowFileNameCheckBox
        '
        Me.ShowFileNameCheckBox.AutoSize = True
        Me.ShowFileNameCheckBox.Location = New System.Drawing.Point(7, 20)
        Me.ShowFileNameCheckBox.Name = "ShowFileNameCheckBox"
        Me.ShowFileNameCheckBox.Size = New System.Drawing.Size(98, 17)
        Me.ShowFileNameCheckBox.TabIndex = 0
        Me.ShowFileNameCheckBox.Text = "Show Filename"
        Me.ShowFileNameCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.ShowDateTakenCheckBox)
        Me.GroupBox3.Controls.Add(Me.DateFormatComboBox)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 202)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(260, 89)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Date Taken"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Date Format :"
        '
        'ShowDateTakenCheckBox
        '
        Me.ShowDateTakenCheckBox.AutoSize = True
        Me.ShowDateTakenCheckBox.Location = New System.Drawing.Point(7, 20)
        Me.ShowDateTakenCheckBox.Name = "ShowDateTakenCheckBox"
        Me.ShowDateTakenCheckBox.Size = New System.Drawing.Size(79, 17)
        Me.ShowDateTakenCheckBox.TabIndex = 0
        Me.ShowDateTakenCheckBox.Text = "Show Date"
        Me.ShowDateTakenCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.LeftToRightTextBox)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.ShowPeopleNamesCheckBox)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 297)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(260, 92)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "People"
        '
        'LeftToRightTextBox
        '
        Me.LeftToRightTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LeftToRightTextBox.Location = New System.Drawing.Point(6, 61)
        Me.LeftToRightTextBox.Name = "LeftToRightTextBox"
        Me.LeftToRightTextBox.Size = New System.Drawing.Size(248, 20)
        Me.LeftToRightTextBox.TabIndex = 2
        Me.LeftToRightTextBox.Text = "Left to Right"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Text For Multiple Names"
        '
        'ShowPeopleNamesCheckBox
        '
        Me.ShowPeopleNamesCheckBox.AutoSize = True
        Me.ShowPeopleNamesCheckBox.Location = New System.Drawing.Point(6, 20)
        Me.ShowPeopleNamesCheckBox.Name = "ShowPeopleNamesCheckBox"
        Me.ShowPeopleNamesCheckBox.Size = New System.Drawing.Size(122, 17)
        Me.ShowPeopleNamesCheckBox.TabIndex = 0
        Me.ShowPeopleNamesCheckBox.Text = "Show List Of Names"
        Me.ShowPeopleNamesCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.CenterPositionRadioButton)
        Me.GroupBox5.Controls.Add(Me.LeftPositionRadioButton)
        Me.GroupBox5.Location = New System.Drawing.Point(147, 130)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(125, 66)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Image Position"
        '
        'CenterPositionRadioButton
        '
        Me.CenterPositionRadioButton.AutoSize = True
        Me.CenterPositionRadioButton.Location = New System.Drawing.Point(7, 44)
        Me.CenterPositionRadioButton.Name = "CenterPositionRadioButton"
        Me.CenterPositionRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.CenterPositionRadioButton.TabIndex = 1
        Me.CenterPositionRadioButton.TabStop = True
        Me.CenterPositionRadioButton.Text = "Center"
        Me.CenterPositionRadioButton.UseVisualStyleBackColor = True
        '
        'LeftPositionRadioButton
        '
        Me.LeftPositionRadioButton.AutoSize = True
        Me.LeftPositionRadioButton.Location = New System.Drawing.Point(7, 20)
        Me.LeftPositionRadioButton.Name = "LeftPositionRadioButton"
        Me.LeftPositionRadioButton.Size = New System.Drawing.Size(67, 17)
        Me.LeftPositionRadioButton.TabIndex = 0
        Me.LeftPositionRadioButton.TabStop = True
        Me.LeftPositionRadioButton.Text = "Top/Left"
        Me.LeftPositionRadioButton.UseVisualStyleBackColor = True
        '
        'SettingsDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(284, 448)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingsDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Picture Padder - Settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents DateFormatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BackgroundColorButton As System.Windows.Forms.Button
    Friend WithEvents ChooseFontButton As System.Windows.Forms.Button
    Friend WithEvents TextExamplePanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ShowFileExtensionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShowFileNameCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ShowDateTakenCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LeftToRightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ShowPeopleNamesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CenterPositionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents LeftPositionRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextMarginComboBox As System.Windows.Forms.ComboBox

End Class
