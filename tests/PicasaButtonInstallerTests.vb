Imports System.IO.Compression

''' <summary>
''' Checks that the Picasa button menu command writes a zipped button archive into Picasa's buttons
''' folder under local application data, and that cancelling its dialog writes nothing. The
''' constructor deletes any earlier archive before each test, and ButtonDescription opens the
''' archive, requires a .psd entry and returns the text of the .pbf entry for the asserts to search.
''' </summary>
Public Class PicasaButtonInstallerTests
    Inherits MainWindowFixture

    Private ReadOnly button As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Google", "Picasa2", "buttons", "PicturePadder.pbz")

    Public Sub New()
        ' Removing the archive first means the File.Exists check in CancelWritesNothing can only
        ' pass if the dialog itself wrote nothing.
        File.Delete(button)
    End Sub

    Private Function ButtonDescription() As String
        Using archive As ZipArchive = ZipFile.OpenRead(button)
            Assert.NotNull(archive.GetEntry("PicturePadder.psd"))
            Using reader As New StreamReader(archive.GetEntry("PicturePadder.pbf").Open())
                Return reader.ReadToEnd()
            End Using
        End Using
    End Function

    <Fact>
    Sub OkWritesTheChosenButtonAndReplacesTheOther()
        Answering(Sub() form.InstallPicasaButtonToolStripMenuItem.PerformClick(),
                  Sub(dialog)
                      ' Choosing the source radio button is expected to write the export parameter
                      ' as 0.
                      CType(dialog, PicasaButtonInstaller).SourceRadioButton.Checked = True
                      CType(dialog, PicasaButtonInstaller).OK_Button.PerformClick()
                  End Sub,
                  Accept())
        Assert.Contains("<param name=""export"" value=""0""/>", ButtonDescription())

        ' A second install accepted with the dialog's defaults must replace the first archive, so
        ' the description now carries export 1.
        Answering(Sub() form.InstallPicasaButtonToolStripMenuItem.PerformClick(), Accept(), Accept())
        Assert.Contains("<param name=""export"" value=""1""/>", ButtonDescription())
        Assert.Contains("<action verb=""trayexec"">", ButtonDescription())
    End Sub

    <Fact>
    Sub CancelWritesNothing()
        Answering(Sub() form.InstallPicasaButtonToolStripMenuItem.PerformClick(), Dismiss())
        Assert.False(File.Exists(button))
    End Sub

End Class
