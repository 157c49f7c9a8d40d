''' <summary>
''' A dialog for editing the Picasa-specific settings held in MyPicasaSettings. On load, each stored
''' value is copied into its text box. On OK, the contact-related boxes are first compared with the
''' stored values, then every trimmed box value is written back. Cancel closes the dialog without
''' writing anything back. The reset and browse buttons change only what the boxes show, so nothing
''' new is stored until OK.
''' </summary>
Public Class PicasaOptionsDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        CheckContactsForChange()
        MyPicasaSettings.PathToContacts = ContactsTextBox.Text.Trim()
        MyPicasaSettings.NameTag = NameTextBox.Text.Trim()
        MyPicasaSettings.NickNameTag = NicknameTextBox.Text.Trim()
        MyPicasaSettings.IdTag = IdTextBox.Text.Trim()
        MyPicasaSettings.ModifiedTag = ModifiedTextBox.Text.Trim()
        MyPicasaSettings.SyncTag = SyncTextBox.Text.Trim()
        MyPicasaSettings.LocalTag = LocalTextBox.Text.Trim()

        ' The INI-related values are not part of the change check, so editing only these fields
        ' leaves ContactsInfoHasChanged untouched.
        MyPicasaSettings.PicasaINIFilename = IniNameTextbox.Text.Trim()
        MyPicasaSettings.INIFaceTagName = FacesTextBox.Text.Trim()
        MyPicasaSettings.INICropTagName = CropTextBox.Text.Trim()
        MyPicasaSettings.INIRotateTagName = RotationTextBox.Text.Trim()
        MyPicasaSettings.INIFaceTagValue = FaceTagTextBox.Text.Trim()
        MyPicasaSettings.INIStarTagName = StarTextBox.Text.Trim()
        MyPicasaSettings.INIBackupHashTagName = BackupHashTextBox.Text.Trim()
        MyPicasaSettings.INIStarTrueValue = StarTrueValueTextBox.Text.Trim()

        ' Setting DialogResult returns OK to whoever called ShowDialog, which is how the caller
        ' knows the settings were updated.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Edits are simply discarded here, since MyPicasaSettings is only written in the OK
        ' handler.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OptionsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Set the text of the dialog, based on the title from the AssemblyInfo
        Me.Text = My.Application.Info.Title & " - Picasa Specific Settings"

        ' The boxes are filled in the same field order used by the OK and reset handlers, so all
        ' three stay easy to keep in step when a setting is added.
        ContactsTextBox.Text = MyPicasaSettings.PathToContacts
        NameTextBox.Text = MyPicasaSettings.NameTag
        NicknameTextBox.Text = MyPicasaSettings.NickNameTag
        IdTextBox.Text = MyPicasaSettings.IdTag
        ModifiedTextBox.Text = MyPicasaSettings.ModifiedTag
        SyncTextBox.Text = MyPicasaSettings.SyncTag
        LocalTextBox.Text = MyPicasaSettings.LocalTag

        IniNameTextbox.Text = MyPicasaSettings.PicasaINIFilename
        FacesTextBox.Text = MyPicasaSettings.INIFaceTagName
        CropTextBox.Text = MyPicasaSettings.INICropTagName
        RotationTextBox.Text = MyPicasaSettings.INIRotateTagName
        FaceTagTextBox.Text = MyPicasaSettings.INIFaceTagValue
        StarTextBox.Text = MyPicasaSettings.INIStarTagName
        BackupHashTextBox.Text = MyPicasaSettings.INIBackupHashTagName
        StarTrueValueTextBox.Text = MyPicasaSettings.INIStarTrueValue
    End Sub

    Private Sub ContactsBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactsBrowseButton.Click
        Dim OpenFileObject As New OpenFileDialog
        OpenFileObject.Title = "Locate Contacts.xml File"
        OpenFileObject.Filter = "Xml Files(*.xml)|*.xml|All Files(*.*)|*.*"
        OpenFileObject.CheckFileExists = True
        OpenFileObject.CheckPathExists = True

        ' The prefill only happens when the text is non-empty and has no invalid path characters,
        ' because the FileInfo constructor throws on invalid characters. For C:\Data\contacts.xml,
        ' the file name becomes contacts.xml if the file exists, and the start folder becomes
        ' C:\Data if that folder exists.
        If Not ContactsTextBox.Text = "" AndAlso ContactsTextBox.Text.IndexOfAny(IO.Path.GetInvalidPathChars()) < 0 Then
            Dim ContactsFileInfo As New IO.FileInfo(ContactsTextBox.Text)
            If ContactsFileInfo.Exists Then
                OpenFileObject.FileName = ContactsFileInfo.Name
            End If
            If IO.Directory.Exists(ContactsFileInfo.DirectoryName) Then
                OpenFileObject.InitialDirectory = ContactsFileInfo.DirectoryName
            End If
        End If

        ' If the user cancels the file picker, the current box text is kept, and a chosen path is
        ' only stored if this dialog is then closed with OK.
        If OpenFileObject.ShowDialog = Windows.Forms.DialogResult.OK Then
            ContactsTextBox.Text = OpenFileObject.FileName
        End If
    End Sub

    Private Sub ContactsResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactsResetButton.Click
        ' Only the box is reset. The stored path keeps its old value until OK is pressed, at which
        ' point the change check sees the difference.
        ContactsTextBox.Text = MyPicasaSettings.DefaultPathToContacts
    End Sub

    ''' <summary>
    ''' The stored settings are captured before the reset and put back after it, so the defaults
    ''' reach only the text boxes and Cancel can still discard them.
    ''' </summary>
    Private Sub ResetDefaultsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetDefaultsButton.Click

        ' Save any changed values
        Dim SaveNameList As MyNameList = PicasaSettingsInterface.GetPicasaSpecificSettings

        ' Reset the default values
        MyPicasaSettings.ResetDefaultValues()

        ' Show the defaults
        ContactsTextBox.Text = MyPicasaSettings.PathToContacts
        NameTextBox.Text = MyPicasaSettings.NameTag
        NicknameTextBox.Text = MyPicasaSettings.NickNameTag
        IdTextBox.Text = MyPicasaSettings.IdTag
        ModifiedTextBox.Text = MyPicasaSettings.ModifiedTag
        SyncTextBox.Text = MyPicasaSettings.SyncTag
        LocalTextBox.Text = MyPicasaSettings.LocalTag

        IniNameTextbox.Text = MyPicasaSettings.PicasaINIFilename
        FacesTextBox.Text = MyPicasaSettings.INIFaceTagName
        CropTextBox.Text = MyPicasaSettings.INICropTagName
        RotationTextBox.Text = MyPicasaSettings.INIRotateTagName
        FaceTagTextBox.Text = MyPicasaSettings.INIFaceTagValue
        StarTextBox.Text = MyPicasaSettings.INIStarTagName
        BackupHashTextBox.Text = MyPicasaSettings.INIBackupHashTagName
        StarTrueValueTextBox.Text = MyPicasaSettings.INIStarTrueValue

        ' Restore any changed values
        PicasaSettingsInterface.SetPicasaSpecificSettings(SaveNameList)
    End Sub

    ''' <summary>
    ''' Sets ContactsInfoHasChanged when any contact-related stored value differs from its trimmed
    ''' box text. Or evaluates every comparison. The flag is only ever set to True here, never
    ''' cleared. For example, changing only the nickname box from Bob to Rob is enough to set it.
    ''' </summary>
    Private Sub CheckContactsForChange()
        If (MyPicasaSettings.PathToContacts <> ContactsTextBox.Text.Trim) Or _
            (MyPicasaSettings.NameTag <> NameTextBox.Text.Trim) Or _
            (MyPicasaSettings.NickNameTag <> NicknameTextBox.Text.Trim) Or _
            (MyPicasaSettings.IdTag <> IdTextBox.Text.Trim) Or _
            (MyPicasaSettings.ModifiedTag <> ModifiedTextBox.Text.Trim) Or _
            (MyPicasaSettings.SyncTag <> SyncTextBox.Text.Trim) Or _
            (MyPicasaSettings.LocalTag <> LocalTextBox.Text.Trim) Then
            PicasaSettingsInterface.ContactsInfoHasChanged = True
        End If
    End Sub

End Class
