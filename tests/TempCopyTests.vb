Imports System.Collections.ObjectModel

''' <summary>
''' The temporary copies that Picasa's button exports are deleted when they leave the list; other
''' listed files never are.
''' </summary>
Public Class TempCopyTests
    Inherits MainWindowFixture

    Private ReadOnly picasa As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Temp", "Picasa3")
    Private ReadOnly own As String = MakeJpeg(Path.Combine(NewFolder("TempCopies"), "own.jpg"), 40, 30)

    ''' <summary>
    ''' Exports copies as Picasa does, into a folder of their own, and lists them with own.
    ''' </summary>
    Private Function Export(ByVal subfolder As String, ByVal ParamArray names() As String) As String()
        Dim folder As String = Path.Combine(picasa, subfolder)
        Directory.CreateDirectory(folder)
        Dim copies() As String = names.Select(Function(n) MakeJpeg(Path.Combine(folder, n), 40, 30)).ToArray()
        form.CheckCommandLineArgsForImages(New ReadOnlyCollection(Of String)(copies.Concat({own}).ToArray()))
        Return copies
    End Function

    <Fact>
    Sub RemoveClearAllAndExitDeleteOnlyTheCopies()
        Dim copies() As String = Export("export1", "a.jpg", "b.jpg")
        form.FileList.SelectedItems.Add(copies(0))
        form.FileList.SelectedItems.Add(own)
        form.RemoveButton.PerformClick()
        Assert.False(File.Exists(copies(0)))
        Assert.True(File.Exists(copies(1)))
        Assert.True(File.Exists(own))
        form.ClearButton.PerformClick()
        Assert.False(Directory.Exists(Path.Combine(picasa, "export1")))
        Assert.True(File.Exists(own))

        copies = Export("export2", "c.jpg")
        Answering(Sub() form.AddCommandLineArgsToList(New ReadOnlyCollection(Of String)({MakeJpeg(Path.Combine(picasa, "export2", "d.jpg"), 40, 30)})), Dismiss())
        Assert.False(File.Exists(Path.Combine(picasa, "export2", "d.jpg")))
        Assert.True(File.Exists(copies(0)))
        form.ExitToolStripMenuItem.PerformClick()
        Assert.False(Directory.Exists(Path.Combine(picasa, "export2")))
        Assert.True(File.Exists(own))
    End Sub

End Class
