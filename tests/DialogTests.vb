''' <summary>
''' Options > Settings, Options > Picasa Specific Settings, Help > Contents and Help > About,
''' opened from the main window's menus.
''' </summary>
Public Class DialogTests
    Inherits MainWindowFixture


    ''' <summary>
    ''' Three rounds through Options &gt; Settings: OK stores the edited choices, a date format that
    ''' isn't usable is not stored, and Cancel leaves the stored choices alone.
    ''' </summary>
    <Fact>
    Sub SettingsOkSavesTheChoicesAndCancelDoesNot()
        ' The answer runs while the dialog is up, so what it sees there is passed out through this
        ' variable.
        Dim shown As String = Nothing
        Answering(Sub() form.SettingsToolStripMenuItem.PerformClick(),
                  Sub(window)
                      Dim dialog As SettingsDialog = CType(window, SettingsDialog)
                      shown = dialog.DateFormatComboBox.Text
                      dialog.ShowFileNameCheckBox.Checked = True
                      dialog.ShowDateTakenCheckBox.Checked = False
                      dialog.CenterPositionRadioButton.Checked = True
                      ' The fraction text is expected to be stored as 0.25.
                      dialog.TextMarginComboBox.Text = "1/4"
                      ' The surrounding spaces are expected to be trimmed before the text is
                      ' stored.
                      dialog.LeftToRightTextBox.Text = "  From the left:  "
                      ' Typing into the box leaves no item selected.
                      dialog.DateFormatComboBox.SelectedIndex = -1
                      dialog.DateFormatComboBox.Text = "d MMM yyyy"
                      Accept()(window)
                  End Sub)
        ' The box shows the current date in the default format, so only the first eight
        ' characters, the month name and the start of the day, are compared; the clock can move on
        ' between the dialog and this check.
        Assert.Equal(Date.Now.ToString("MMMM d, yyyy h:mm:ss tt").Substring(0, 8), shown.Substring(0, 8))
        Assert.True(MyPicturePadderSettings.ShowFileName And MyPicturePadderSettings.CenterImage)
        Assert.False(MyPicturePadderSettings.ShowDateTaken)
        Assert.Equal(0.25, MyPicturePadderSettings.TextMargin)
        Assert.Equal("From the left:", MyPicturePadderSettings.LeftToRightText)
        Assert.Equal("d MMM yyyy", MyPicturePadderSettings.DateFormatString)

        Answering(Sub() form.SettingsToolStripMenuItem.PerformClick(),
                  Sub(window)
                      Dim dialog As SettingsDialog = CType(window, SettingsDialog)
                      ' On reopening, the boxes show the stored format and the stored margin,
                      ' which the dialog writes with a leading space.
                      shown = dialog.DateFormatComboBox.Text & "|" & dialog.TextMarginComboBox.Text
                      dialog.DateFormatComboBox.SelectedIndex = -1
                      ' This text is not kept; the stored format stays as the first round saved
                      ' it.
                      dialog.DateFormatComboBox.Text = "not a date"
                      Accept()(window)
                  End Sub)
        Assert.Equal("d MMM yyyy| 1/4", shown)
        Assert.Equal("d MMM yyyy", MyPicturePadderSettings.DateFormatString)

        Answering(Sub() form.SettingsToolStripMenuItem.PerformClick(),
                  Sub(window)
                      CType(window, SettingsDialog).ShowFileNameCheckBox.Checked = False
                      ' Dismiss clicks the CancelButton, whose changes must not reach the
                      ' settings.
                      Dismiss()(window)
                  End Sub)
        Assert.True(MyPicturePadderSettings.ShowFileName)
    End Sub

    ''' <summary>
    ''' OK trims and stores the name tag and ini name; Reset defaults only refills the boxes, so its
    ''' values are stored only when OK follows.
    ''' </summary>
    <Fact>
    Sub PicasaSettingsOkSavesAndResetAllDefaultsIsKeptOnlyWithOk()
        Answering(Sub() form.PicasaSpecificSettingsToolStripMenuItem.PerformClick(),
                  Sub(window)
                      Dim dialog As PicasaOptionsDialog = CType(window, PicasaOptionsDialog)
                      dialog.NameTextBox.Text = " fullname "
                      dialog.IniNameTextbox.Text = "picasa.ini"
                      Accept()(window)
                  End Sub)
        Assert.Equal("fullname", MyPicasaSettings.NameTag)
        Assert.Equal("picasa.ini", MyPicasaSettings.PicasaINIFilename)
        ' Saving a changed name tag or ini name sets this flag.
        Assert.True(PicasaSettingsInterface.ContactsInfoHasChanged)

        Dim shown As String = Nothing
        Answering(Sub() form.PicasaSpecificSettingsToolStripMenuItem.PerformClick(),
                  Sub(window)
                      Dim dialog As PicasaOptionsDialog = CType(window, PicasaOptionsDialog)
                      dialog.ResetDefaultsButton.PerformClick()
                      shown = dialog.NameTextBox.Text & "|" & dialog.IniNameTextbox.Text
                      Dismiss()(window)
                  End Sub)
        ' The reset put the defaults in the boxes, yet Cancel kept the saved values.
        Assert.Equal("name|.picasa.ini", shown)
        Assert.Equal("fullname", MyPicasaSettings.NameTag)
        Assert.Equal("picasa.ini", MyPicasaSettings.PicasaINIFilename)

        Answering(Sub() form.PicasaSpecificSettingsToolStripMenuItem.PerformClick(),
                  Sub(window)
                      CType(window, PicasaOptionsDialog).ResetDefaultsButton.PerformClick()
                      Accept()(window)
                  End Sub)
        Assert.Equal("name", MyPicasaSettings.NameTag)
        Assert.Equal(".picasa.ini", MyPicasaSettings.PicasaINIFilename)
    End Sub

    ''' <summary>
    ''' About opens without blocking, so the test finds it through Application.OpenForms instead of
    ''' answering it with Answering.
    ''' </summary>
    <Fact>
    Sub AboutShowsTheAssemblyInformationAndOkClosesIt()
        form.AboutToolStripMenuItem.PerformClick()
        Dim about As AboutBox = Application.OpenForms.OfType(Of AboutBox)().Single()
        Assert.Equal("About Picture Padder", about.Text)
        ' These strings come from the assembly's attributes.
        Assert.Equal({"Picture Padder", "Version 1.0.0.0", "Copyright © ElvaVik", "ElvaVik"}, {about.LabelProductName.Text, about.LabelVersion.Text, about.LabelCopyright.Text, about.LabelCompanyName.Text})
        Assert.StartsWith("Pads photos", about.TextBoxDescription.Text)
        Assert.NotNull(about.LogoPictureBox.Image)
        about.OKButton.PerformClick()
        Assert.False(about.Visible)
    End Sub

    <Fact>
    Sub HelpContentsOpensTheHelpFileBesideTheProgram()
        ' The viewer is a shell script that writes its arguments to viewer.args, so the test can
        ' see which file the Help menu passes.
        Dim viewer As String = Path.Combine(NewFolder("Help"), "viewer")
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$@"" > """ & viewer & ".args""" & vbLf)
        ' The script needs execute permission before it can be started as a program.
        Diagnostics.Process.Start("chmod", "+x """ & viewer & """").WaitForExit()
        ' The help launch is expected to run the program named by this variable, so the Help menu
        ' runs the script instead of a real viewer.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        form.ContentsToolStripMenuItem.PerformClick()
        Dim waited As Integer = 0
        ' The script runs in its own process, so the args file is polled every 50 ms for at most
        ' 100 tries, five seconds.
        While Not File.Exists(viewer & ".args") And waited < 100
            Threading.Thread.Sleep(50)
            waited += 1
        End While
        Dim help As String = File.ReadAllText(viewer & ".args").Trim()
        Assert.Equal(Path.Combine(Path.GetDirectoryName(GetType(PicturePadderForm).Assembly.Location), "PicturePadder.chm"), help)
        ' A compiled help file begins with the ASCII signature ITSF, so this checks that the file
        ' beside the program is a real .chm.
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(help), 0, 4))
    End Sub

End Class
