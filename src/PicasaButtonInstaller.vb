''' <summary>
''' Installs the button in Picasa's button bar that sends the selected pictures to this program,
''' either as temporary copies that Picasa exports with its edits applied, or as the original files.
''' The button finds the program through the exe_path value that MyApplication_Startup writes.
''' </summary>
Public Class PicasaButtonInstaller

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim button() As Byte = If(TempRadioButton.Checked, My.Resources.PicturePadderTemp, My.Resources.PicturePadderSource)
        ' The same file name for both variants, so installing one replaces the other.
        Dim buttonfolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Google", "Picasa2", "buttons")
        Try
            IO.Directory.CreateDirectory(buttonfolder)
            IO.File.WriteAllBytes(IO.Path.Combine(buttonfolder, "PicturePadder.pbz"), button)
            MsgBox("The Picture Padder button is installed in Picasa's button bar.", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            MsgBox("The Picasa button could not be installed: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End Try
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
