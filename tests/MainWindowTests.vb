Imports System.Collections.ObjectModel

''' <summary>
''' The main window's list of pictures, its buttons and menus, and the sizes.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' The main window with a way to drop files on it, as a file manager would.
    ''' </summary>
    Private Class DropTarget
        Inherits PicturePadderForm

        ''' <summary>
        ''' The event starts with every effect allowed and None chosen, so the returned value is
        ''' whatever the form's DragEnter handling set.
        ''' </summary>
        Function Drag(ByVal data As DataObject) As DragDropEffects
            Dim e As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
            OnDragEnter(e)
            Return e.Effect
        End Function

        Sub Drop(ByVal ParamArray paths() As String)
            ' Raises DragDrop directly, with the paths in the FileDrop format a file manager
            ' supplies.
            OnDragDrop(New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
        End Sub
    End Class

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a new window and a freshly
    ''' made folder of three 40 by 30 pictures.
    ''' </summary>
    Private ReadOnly form As New DropTarget
    Private ReadOnly folder As String = NewFolder("MainWindow")
    Private ReadOnly pictures() As String = {MakeJpeg(Path.Combine(folder, "a.jpg"), 40, 30), MakeJpeg(Path.Combine(folder, "b.jpg"), 40, 30), MakeJpeg(Path.Combine(folder, "c.jpg"), 40, 30)}

    Public Sub New()
        ' Settings files are reset so the form's Load reads the defaults whatever an earlier test
        ' saved.
        ResetSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Listed() As String()
        Return form.FileList.Items.Cast(Of String)().ToArray()
    End Function

    ''' <summary>
    ''' Wraps paths in the read-only collection form in which command line arguments reach the form.
    ''' </summary>
    Private Function Args(ByVal ParamArray paths() As String) As ReadOnlyCollection(Of String)
        Return New ReadOnlyCollection(Of String)(paths)
    End Function

    ''' <summary>
    ''' CenterImage is written to the settings file and then reset in memory only, so it comes back
    ''' True only if Load reads the file.
    ''' </summary>
    <Fact>
    Sub LoadReadsTheSettingsAndSetsTheDestination()
        MyPicturePadderSettings.CenterImage = True
        MyPicturePadderSettings.WriteAppSettings()
        MyPicturePadderSettings.ResetDefaultValues()
        form.Show()
        Assert.Equal("Picture Padder", form.Text)
        Assert.True(MyPicturePadderSettings.CenterImage)
        Assert.Equal(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "New folder"), form.OutFolder.Text)
        Assert.Empty(Listed())
        Assert.False(form.ProcessButton.Enabled Or form.RemoveButton.Enabled Or form.ClearButton.Enabled)
    End Sub

    <Fact>
    Sub CommandLineListsEachExistingFileOnce()
        form.Show()
        ' The duplicate padded with spaces is matched to the first entry and not listed again, and
        ' the path that doesn't exist is skipped.
        form.CheckCommandLineArgsForImages(Args(pictures(0), " " & pictures(0) & " ", Path.Combine(folder, "missing.jpg"), pictures(1)))
        Assert.Equal({pictures(0), pictures(1)}, Listed())
        Assert.True(form.ProcessButton.Enabled And form.ClearButton.Enabled)
        ' Nothing is selected yet, so Remove stays off.
        Assert.False(form.RemoveButton.Enabled)
    End Sub

    ''' <summary>
    ''' With pictures already listed, a second launch asks before adding; Cancel leaves the list as
    ''' it was and OK appends.
    ''' </summary>
    <Fact>
    Sub SecondLaunchAddsToAListOnlyWhenTheUserSaysYes()
        form.Show()
        form.AddCommandLineArgsToList(Args(pictures(0)))
        Answering(Sub() form.AddCommandLineArgsToList(Args(pictures(1))), Dismiss())
        Assert.Equal({pictures(0)}, Listed())
        ' Declining only skips the adding; the picture file itself stays on disk.
        Assert.True(File.Exists(pictures(1)))
        Answering(Sub() form.AddCommandLineArgsToList(Args(pictures(1))), Accept())
        Assert.Equal({pictures(0), pictures(1)}, Listed())
    End Sub

    ''' <summary>
    ''' The button and the menu item both open the same file dialog; choosing a.jpg twice still
    ''' lists it once, and cancelling adds nothing.
    ''' </summary>
    <Fact>
    Sub AddFilesListsTheChosenFilesOnce()
        form.Show()
        ' Presetting the dialog's folder and file name lets Accept pick a.jpg without typing.
        form.OpenFileDialog.InitialDirectory = folder
        form.OpenFileDialog.FileName = "a.jpg"
        Answering(Sub() form.AddFilesButton.PerformClick(), Accept())
        Answering(Sub() form.AddFilesToolStripMenuItem.PerformClick(), Accept())
        Assert.Equal({pictures(0)}, Listed())
        Answering(Sub() form.AddFilesButton.PerformClick(), Dismiss())
        Assert.Equal({pictures(0)}, Listed())
    End Sub

    <Fact>
    Sub DroppedFilesAreListedAndAskedAboutWhenTheListHasSome()
        form.Show()
        ' Only FileDrop data is accepted: dragging files allows every effect, and text allows
        ' none.
        Assert.Equal(DragDropEffects.All, form.Drag(New DataObject(DataFormats.FileDrop, pictures)))
        Assert.Equal(DragDropEffects.None, form.Drag(New DataObject(DataFormats.Text, "a.jpg")))
        ' A folder is listed as it is, and a drop onto an empty list asks nothing.
        form.Drop(pictures(0), folder)
        Assert.Equal({pictures(0), folder}, Listed())
        Answering(Sub() form.Drop(pictures(1)), Dismiss())
        ' After Yes only the new picture is added; pictures(0), already listed, is not repeated.
        Answering(Sub() form.Drop(pictures(1), pictures(0)), Accept())
        Assert.Equal({pictures(0), folder, pictures(1)}, Listed())
    End Sub

    ''' <summary>
    ''' Opens the menu, which sets its items' states, and clicks the item as a user would.
    ''' </summary>
    Private Sub Choose(ByVal menu As ToolStripMenuItem, ByVal item As ToolStripMenuItem)
        menu.ShowDropDown()
        item.PerformClick()
        menu.HideDropDown()
    End Sub

    <Fact>
    Sub SelectRemoveAndClearKeepTheButtonsAndMenusInStep()
        form.Show()
        form.EditToolStripMenuItem.ShowDropDown()
        ' With the list empty, every item in the Edit menu is disabled.
        Assert.False(form.SelectAllToolStripMenuItem.Enabled Or form.UnselectAllToolStripMenuItem.Enabled Or form.ClearAllToolStripMenuItem.Enabled Or form.RemoveToolStripMenuItem.Enabled)
        form.EditToolStripMenuItem.HideDropDown()
        form.CheckCommandLineArgsForImages(Args(pictures))

        Choose(form.EditToolStripMenuItem, form.SelectAllToolStripMenuItem)
        Assert.Equal(3, form.FileList.SelectedItems.Count)
        Assert.True(form.RemoveButton.Enabled)
        Choose(form.EditToolStripMenuItem, form.UnselectAllToolStripMenuItem)
        Assert.False(form.RemoveButton.Enabled)
        form.EditToolStripMenuItem.ShowDropDown()
        Assert.False(form.RemoveToolStripMenuItem.Enabled)
        form.EditToolStripMenuItem.HideDropDown()

        form.FileList.SelectedItems.Add(pictures(0))
        form.FileList.SelectedItems.Add(pictures(2))
        ' Removing the first and third pictures leaves the middle one and empties the selection,
        ' so Remove turns off again.
        form.RemoveButton.PerformClick()
        Assert.Equal({pictures(1)}, Listed())
        Assert.False(form.RemoveButton.Enabled)
        form.FileList.SelectedItems.Add(pictures(1))
        Choose(form.EditToolStripMenuItem, form.RemoveToolStripMenuItem)
        Assert.Empty(Listed())
        ' Remove only takes paths off the list; the files stay on disk.
        Assert.True(File.Exists(pictures(0)))

        form.CheckCommandLineArgsForImages(Args(pictures))
        form.ClearButton.PerformClick()
        Assert.Empty(Listed())
        ' Clear empties the list and turns Process and Clear off; the Edit menu's Clear all does
        ' the same below.
        Assert.False(form.ProcessButton.Enabled Or form.ClearButton.Enabled)
        form.CheckCommandLineArgsForImages(Args(pictures))
        form.FileToolStripMenuItem.ShowDropDown()
        ' The Process menu item follows the list: it is on with pictures listed and off after
        ' Clear all.
        Assert.True(form.ProcessToolStripMenuItem.Enabled)
        form.FileToolStripMenuItem.HideDropDown()
        Choose(form.EditToolStripMenuItem, form.ClearAllToolStripMenuItem)
        Assert.Empty(Listed())
        form.FileToolStripMenuItem.ShowDropDown()
        Assert.False(form.ProcessToolStripMenuItem.Enabled)
        form.FileToolStripMenuItem.HideDropDown()
    End Sub

    <Fact>
    Sub OtherSizeTakesTheSmallerNumberAsHeightAndFallsBackToOneByOne()
        form.Show()
        ' Choosing 5x7 first puts its text in the box, which Other then leaves open for editing.
        form.Size5x7.Checked = True
        form.SizeOther.Checked = True
        Assert.Equal("5 X 7", form.SizeText.Text)
        Assert.True(form.SizeText.Enabled)
        ' Each pair is the typed text and what Enter turns it into: 6 x 4 becomes 4 X 6, the
        ' smaller number as height, while three numbers or a zero fall back to 1 X 1.
        For Each typed As String() In {({"6 x 4", "4 X 6"}), ({"4 x 5 x 6", "1 X 1"}), ({"0 x 5", "1 X 1"})}
            form.SizeText.Text = typed(0)
            ' Enter, sent as a carriage-return KeyPress, is what makes the box read its text.
            PressKey(form.SizeText, ControlChars.Cr)
            Assert.Equal(typed(1), form.SizeText.Text)
        Next
        form.Size2x2.Checked = True
        ' Picking a fixed size locks the box again.
        Assert.False(form.SizeText.Enabled)
    End Sub

    <Fact>
    Sub ExitClosesTheWindowAndWritesTheSettings()
        form.Show()
        MyPicturePadderSettings.ShowFileName = True
        MyPicasaSettings.NameTag = "fullname"
        ' Exit writes both settings classes; resetting them in memory and reading the files back
        ' shows what was written.
        form.ExitToolStripMenuItem.PerformClick()
        Assert.False(form.Visible)
        MyPicturePadderSettings.ResetDefaultValues()
        MyPicasaSettings.ResetDefaultValues()
        MyPicturePadderSettings.ReadAppSettings()
        MyPicasaSettings.ReadAppSettings()
        Assert.True(MyPicturePadderSettings.ShowFileName)
        Assert.Equal("fullname", MyPicasaSettings.NameTag)
    End Sub

End Class
