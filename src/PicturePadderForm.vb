' A Windows Forms window that gathers a list of image paths, lets the user choose a print size in
' inches, and passes the list, an output folder and that size to PadderDialog. Paths arrive by
' drag and drop, the open-file dialog, or command-line argument lists handed to the public
' methods. Any listed file under a Temp subfolder of local application data is deleted when it
' leaves the list, and the form clears its list on closing. The fields pictureheight and
' picturewidth hold the shared size: the size controls write them, and processing and the
' crop-pattern generator read them. Button states follow the list through UpdateButtons, while
' menu items are set only as their menus open.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.ComponentModel
Public Class PicturePadderForm
    ''' <summary>
    ''' Print height in inches. Every preset and SetOtherSize keep it no larger than picturewidth,
    ''' but the 6 by 4 starting pair here does not.
    ''' </summary>
    Private pictureheight As Double = 6
    Private picturewidth As Double = 4
    ''' <summary>
    ''' When False, DeleteTemporaryFiles does nothing. Nothing in this form sets it to False.
    ''' </summary>
    Private deletetempfiles As Boolean = True
#Region "Form Support"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Settings are read before any command-line images are added. UpdateButtons runs last so the
    ''' buttons match whatever the arguments put into the list.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Text = My.Application.Info.ProductName
        End With
        MyPicturePadderSettings.ReadAppSettings()
        MyPicasaSettings.ReadAppSettings()
        CheckCommandLineArgsForImages(My.Application.CommandLineArgs)
        OutFolder.Text = IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "New folder")
        UpdateButtons()

    End Sub
    ''' <summary>
    ''' ClearAllFiles runs before the settings are saved, so temporary files still in the list are
    ''' deleted on exit.
    ''' </summary>
    Private Sub PicturePadderForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ClearAllFiles()
        MyPicturePadderSettings.WriteAppSettings()
        MyPicasaSettings.WriteAppSettings()
    End Sub
#End Region
#Region "Command Line Interface"
    ''' <summary>
    ''' Only arguments that name an existing file are added, after trimming. Duplicates are skipped
    ''' by exact string match, so the same file spelled differently is added twice.
    ''' </summary>
    Public Sub CheckCommandLineArgsForImages(ByVal args As System.Collections.ObjectModel.ReadOnlyCollection(Of String))
        If args.Count > 0 Then
            Dim filepath As String
            For i As Integer = 0 To args.Count - 1
                filepath = args(i).Trim()
                If My.Computer.FileSystem.FileExists(filepath) Then
                    If FileList.Items.Contains(filepath) = False Then
                        FileList.Items.Add(filepath)
                    End If
                End If
            Next
            UpdateButtons()
            FileList.SelectedItems.Clear()
            ' The warning depends on the number of arguments received, not on how many were added.
            ' Exactly 120 arguments shows it even if some were missing or duplicates.
            If args.Count = 120 Then
                MsgBox("There were 120 images added to the current list. This is the limit that Picasa can send. If you were trying to export more, only the first 120 images were recieved. You can add the rest of the images 120 at a time or clear the present list and drag and drop the entire list at one time.", MsgBoxStyle.OkOnly, "Picture Padder")
            End If
        End If
    End Sub
    ''' <summary>
    ''' With an empty list the files are added without asking. On any answer other than Yes, the
    ''' incoming paths are not added; they go to DeleteTemporaryFiles, which removes only those
    ''' under the temp folder.
    ''' </summary>
    Public Sub AddCommandLineArgsToList(ByVal args As System.Collections.ObjectModel.ReadOnlyCollection(Of String))
        If FileList.Items.Count > 0 Then
            Dim result As New MyMessageBox("Do you want to add these files to the current list of images?", "Picture Padder", MsgBoxStyle.YesNo)
            result.ShowDialog()

            If result.DialogResult <> Windows.Forms.DialogResult.Yes Then
                Dim delfiles As New List(Of String)
                Dim filepath As String
                For i As Integer = 0 To args.Count - 1
                    filepath = args(i).Trim()

                    If My.Computer.FileSystem.FileExists(filepath) Then
                        delfiles.Add(filepath)
                    End If

                Next
                DeleteTemporaryFiles(delfiles)
                Exit Sub
            End If
        End If

        CheckCommandLineArgsForImages(args)
    End Sub
    ''' <summary>
    ''' ClearAllFiles deletes temporary files from the old list before the new arguments are added.
    ''' </summary>
    Public Sub StartNewList(ByVal args As System.Collections.ObjectModel.ReadOnlyCollection(Of String))
        ClearAllFiles()
        CheckCommandLineArgsForImages(args)
    End Sub
#End Region
#Region "File List Support"
    Private Sub Main_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Brings the form forward before the prompt, since a drop can happen while another
            ' window is active.
            Me.Activate()
            If FileList.Items.Count > 0 Then
                Dim result As New MyMessageBox("Do you want to add these files to the current list of images?", "Picture Padder", MsgBoxStyle.YesNo)
                result.ShowDialog()

                ' Declining keeps the current list unchanged. Unlike AddCommandLineArgsToList, the
                ' dropped files are not passed to DeleteTemporaryFiles.
                If result.DialogResult <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' Dropped paths are trimmed and de-duplicated, but they are not checked with
            ' FileExists as command-line paths are.
            For i As Integer = 0 To files.Length - 1
                Dim filepath As String = files(i).Trim()
                If FileList.Items.Contains(filepath) = False Then
                    FileList.Items.Add(filepath)
                End If
            Next
            UpdateButtons()
            FileList.SelectedItems.Clear()
        End If

    End Sub
    Private Sub Main_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Only file drops get a drop effect, so other data dragged over the form shows the
            ' no-drop cursor and never reaches Main_DragDrop.
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub AddFiles()
        If OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

            For Each filename As String In OpenFileDialog.FileNames
                If FileList.Items.Contains(filename) = False Then
                    FileList.Items.Add(filename)
                End If
            Next
            UpdateButtons()
            FileList.SelectedItems.Clear()
        End If
    End Sub
    Private Sub RemoveSelectedFiles()
        Dim removedfiles As New List(Of String)
        ' The selection is copied before anything is removed, because removing an item changes
        ' SelectedItems (Mono's ListBox clears it) and would break a loop over it.
        For Each filename As String In FileList.SelectedItems
            removedfiles.Add(filename)
        Next
        For Each filename As String In removedfiles
            FileList.Items.Remove(filename)
        Next
        If removedfiles.Count > 0 Then DeleteTemporaryFiles(removedfiles)
        UpdateButtons()

    End Sub
    Private Sub ClearAllFiles()
        Dim removedfiles As New List(Of String)
        ' The paths are copied out before Items.Clear so they can still be passed to
        ' DeleteTemporaryFiles afterwards.
        For Each filename As String In FileList.Items
            removedfiles.Add(filename)
        Next
        FileList.Items.Clear()
        If removedfiles.Count > 0 Then DeleteTemporaryFiles(removedfiles)
        UpdateButtons()
    End Sub
    Private Sub FileList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileList.SelectedIndexChanged
        UpdateButtons()
    End Sub
    ''' <summary>
    ''' Process and Clear need at least one item; Remove also needs a selection. The menu
    ''' equivalents are set separately when their menus open.
    ''' </summary>
    Private Sub UpdateButtons()
        If FileList.Items.Count = 0 Then
            ProcessButton.Enabled = False
            RemoveButton.Enabled = False
            ClearButton.Enabled = False
            Exit Sub
        Else
            ProcessButton.Enabled = True
            ClearButton.Enabled = True
            If FileList.SelectedItems.Count > 0 Then
                RemoveButton.Enabled = True
            Else
                RemoveButton.Enabled = False
            End If
        End If

    End Sub
    Private Sub DeleteTemporaryFiles(ByVal filelist As List(Of String))
        If deletetempfiles Then
            ' The trailing separator makes the prefix match whole folder names, so a sibling
            ' folder whose name merely begins the same way does not match.
            Dim temploc As String = IO.Path.Combine(Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Temp", "Picasa3") & IO.Path.DirectorySeparatorChar
            Dim containstemp As Boolean = False
            ' A first pass only finds whether any path contains the temp folder; the second pass
            ' deletes only paths that start with it.
            For Each filepath As String In filelist
                If filepath.IndexOf(temploc) >= 0 Then
                    containstemp = True
                    Exit For
                End If
            Next
            If containstemp Then
                For Each filepath As String In filelist
                    If filepath.IndexOf(temploc) = 0 Then
                        Dim fileinfo As New System.IO.FileInfo(filepath)
                        ' The FileInfo was built before the delete, so its Directory still names
                        ' the parent folder afterwards.
                        System.IO.File.Delete(filepath)
                        ' The parent folder is removed only when it has no subfolders and no files
                        ' left. Only that single level is removed, never its parents.
                        If fileinfo.Directory.GetDirectories.Length = 0 Then
                            If fileinfo.Directory.GetFiles.Length = 0 Then
                                System.IO.Directory.Delete(fileinfo.DirectoryName)
                            End If
                        End If
                    End If
                Next
            End If
        End If
    End Sub
#End Region
#Region "Crop Size Support"
    ''' <summary>
    ''' Enables or disables the custom-size label and text box together.
    ''' </summary>
    Private Sub EnableSize(ByVal enabled As Boolean)
        SizeLabel.Enabled = enabled
        SizeText.Enabled = enabled
    End Sub
    Private Sub Size2x2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size2x2.CheckedChanged
        ' CheckedChanged fires for the button losing its check as well as the one gaining it.
        ' Testing Checked lets only the newly chosen size write the fields.
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 2
            picturewidth = 2
            EnableSize(False)
        End If
    End Sub
    Private Sub SizeWallet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeWallet.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 2.5
            picturewidth = 3.25
            EnableSize(False)
        End If
    End Sub
    Private Sub Size3x4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size3x4.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 3
            picturewidth = 4
            EnableSize(False)
        End If
    End Sub
    Private Sub Size35x5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size35x5.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 3.5
            picturewidth = 5
            EnableSize(False)
        End If
    End Sub
    Private Sub Size4x5333_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size4x5333.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 4
            ' 16 / 3 is about 5.333, giving a 3:4 shape at 4 inches high. SetSizeText shows it as
            ' "4 X 5.333".
            picturewidth = 16 / 3
            EnableSize(False)
        End If
    End Sub
    Private Sub Size4x6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size4x6.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 4
            picturewidth = 6
            EnableSize(False)
        End If
    End Sub
    Private Sub Size5x7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size5x7.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 5
            picturewidth = 7
            EnableSize(False)
        End If
    End Sub
    Private Sub Size8x10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size8x10.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 8
            picturewidth = 10
            EnableSize(False)
        End If
    End Sub
    Private Sub Size85x11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Size85x11.CheckedChanged
        If CType(sender, RadioButton).Checked = True Then
            pictureheight = 8.5
            picturewidth = 11
            EnableSize(False)
        End If
    End Sub
    Private Sub SizeOther_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeOther.CheckedChanged
        If SizeOther.Checked Then
            EnableSize(True)
            ' The box starts with the current size. The fields keep the previous preset until the
            ' text is committed by Enter or by leaving the box.
            SetSizeText()
            SizeText.Focus()
        Else
            EnableSize(False)
        End If
    End Sub
    Private Sub SizeText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SizeText.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            SetOtherSize(SizeText.Text)
            ' Marking the key handled stops the TextBox from processing the Enter character any
            ' further once the size is committed.
            e.Handled = True
        End If
    End Sub
    Private Sub SizeText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SizeText.LostFocus
        SetOtherSize(SizeText.Text)
    End Sub
    Private Sub SetSizeText()
        ' The "#.###" format drops trailing zeros and keeps at most three decimals, so 4 shows as
        ' "4" and 16/3 as "5.333".
        SizeText.Text = pictureheight.ToString("#.###") & " X " & picturewidth.ToString("#.###")
    End Sub
    ''' <summary>
    ''' Parses "a x b" in either order and stores the smaller number as height. For example, "7x5"
    ''' gives a height of 5 and a width of 7.
    ''' </summary>
    Private Sub SetOtherSize(ByVal inputsize As String)
        Dim dimensions() As String = Split(inputsize.ToLower, "x")
        ' Anything other than exactly two parts, such as "5x7x9" or "57", falls back to 1 by 1,
        ' and so does a non-positive side. The text box is always rewritten to show the value that
        ' was stored.
        If dimensions.Length = 2 Then
            Dim length As Double = Numbers.Measurement.StringToDouble(dimensions(0))
            Dim width As Double = Numbers.Measurement.StringToDouble(dimensions(1))
            If length <= 0 Or width <= 0 Then
                pictureheight = 1
                picturewidth = 1
            Else
                pictureheight = If(length < width, length, width)
                picturewidth = If(length > width, length, width)
            End If
            SetSizeText()
        Else
            pictureheight = 1
            picturewidth = 1
            SetSizeText()
        End If
    End Sub
#End Region
#Region "Menu"
#Region "File"
    Private Sub AddFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFilesToolStripMenuItem.Click
        AddFiles()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub ProcessToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessToolStripMenuItem.Click
        ProcessFileList()
    End Sub
#End Region
#Region "Edit"
    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        RemoveSelectedFiles()
    End Sub
    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        ' Adds every item to the selection one at a time.
        For i As Integer = 0 To FileList.Items.Count - 1
            FileList.SelectedItems.Add(FileList.Items(i))
        Next

    End Sub
    Private Sub UnselectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnselectAllToolStripMenuItem.Click
        FileList.SelectedItems.Clear()
    End Sub
    Private Sub ClearAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click
        ClearAllFiles()
    End Sub
#End Region
#Region "Options"
    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Dim options As New SettingsDialog
        options.ShowDialog()
    End Sub
    Private Sub PrintCropPatternToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCropPatternToolStripMenuItem.Click
        MakePrintCropPattern()
    End Sub
    Private Sub StripXMPDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StripXMPDataToolStripMenuItem.Click
        ' Runs over every listed file, not just the selected ones.
        For Each filepath As String In FileList.Items
            XmpBlock.RemoveXmpBlocks(filepath)
        Next

    End Sub
    Private Sub InstallPicasaButtonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallPicasaButtonToolStripMenuItem.Click
        Dim installer As New PicasaButtonInstaller
        installer.ShowDialog()

    End Sub
    Private Sub PicasaSpecificSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicasaSpecificSettingsToolStripMenuItem.Click
        Dim options As New PicasaOptionsDialog
        options.ShowDialog()
    End Sub
#End Region
#Region "Help"
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelpIndex(Me, HelpProvider1.HelpNamespace)
    End Sub

    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Help.ShowHelp(Me, HelpProvider1.HelpNamespace, HelpNavigator.Find, "")
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox.Show()
    End Sub
#End Region
    ''' <summary>
    ''' The menu item is set only as the menu opens, because UpdateButtons updates the buttons and
    ''' not the menu.
    ''' </summary>
    Private Sub FileToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.DropDownOpening
        If FileList.Items.Count > 0 Then
            ProcessToolStripMenuItem.Enabled = True
        Else
            ProcessToolStripMenuItem.Enabled = False
        End If
    End Sub
    Private Sub EditToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.DropDownOpening
        If FileList.Items.Count > 0 Then
            ClearAllToolStripMenuItem.Enabled = True
            SelectAllToolStripMenuItem.Enabled = True
            UnselectAllToolStripMenuItem.Enabled = True
        Else
            ClearAllToolStripMenuItem.Enabled = False
            SelectAllToolStripMenuItem.Enabled = False
            UnselectAllToolStripMenuItem.Enabled = False
        End If
        ' Remove depends on the selection, and the other Edit items depend only on the list having
        ' items.
        If FileList.SelectedItems.Count > 0 Then
            RemoveToolStripMenuItem.Enabled = True
        Else
            RemoveToolStripMenuItem.Enabled = False
        End If
    End Sub
#End Region
#Region "Button"
    Private Sub AddFilesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddFilesButton.Click
        AddFiles()
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        RemoveSelectedFiles()
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ClearAllFiles()
    End Sub

    Private Sub ProcessButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProcessButton.Click
        ProcessFileList()
    End Sub
#End Region
#Region "Processing"
    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        ' The browser opens at the current folder only when it exists; otherwise the dialog keeps
        ' its previous path.
        If My.Computer.FileSystem.DirectoryExists(OutFolder.Text) Then
            FolderBrowser.SelectedPath = OutFolder.Text
        End If
        If FolderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
            OutFolder.Text = FolderBrowser.SelectedPath
        End If
    End Sub
    Private Sub ProcessFileList()
        ' The button is disabled for the length of the modal PadderDialog and enabled again
        ' afterwards, whether or not the output folder could be used.
        ProcessButton.Enabled = False
        Dim outputfolder As String = OutFolder.Text.Trim()
        If My.Computer.FileSystem.DirectoryExists(outputfolder) = False Then
            My.Computer.FileSystem.CreateDirectory(outputfolder)
        End If
        ' Existence is checked again after the attempt to create the folder, so PadderDialog is
        ' shown only when the folder is really there.
        If My.Computer.FileSystem.DirectoryExists(outputfolder) Then
            ' The list items are copied into a plain array, sized one below the count as VB array
            ' bounds require.
            Dim files(FileList.Items.Count - 1) As String
            Dim count As Integer = 0
            For Each filename As String In FileList.Items
                files(count) = filename
                count += 1
            Next
            Dim padder As New PadderDialog(files, outputfolder)
            padder.PictureWidth = picturewidth
            padder.PictureHeight = pictureheight
            padder.ShowDialog()
        End If
        ProcessButton.Enabled = True
    End Sub
#End Region
#Region "Print Crop Pattern"
    ''' <summary>
    ''' Returns the first installed encoder whose MIME type matches exactly, or Nothing if none
    ''' does.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim j As Integer
        Dim encoders() As ImageCodecInfo
        encoders = ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then Return encoders(j)
        Next j
        Return Nothing
    End Function
    Private Sub MakePrintCropPattern()
        Dim dpi As Integer = 300
        ' Caps each side at 10000 pixels. Width is checked first, then height against the possibly
        ' lowered dpi. For 40 by 50 inches, 300 dpi would give 15000 pixels, so dpi becomes
        ' Fix(10000/50) = 200, and the 40-inch side then needs 8000 pixels.
        If dpi * picturewidth > 10000 Then dpi = CInt(Fix(10000 / picturewidth))
        If dpi * pictureheight > 10000 Then dpi = CInt(Fix(10000 / pictureheight))
        Dim width As Integer = CInt(picturewidth * dpi)
        Dim height As Integer = CInt(pictureheight * dpi)
        Dim mainimage As New Bitmap(width, height, PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(mainimage)
        Dim backbrush As New SolidBrush(MyPicturePadderSettings.BackgroundColor)
        g.FillRectangle(backbrush, 0, 0, width, height)
        Dim pen As New Pen(MyPicturePadderSettings.TextColor, 3)
        Dim bigpen As New Pen(MyPicturePadderSettings.TextColor, 5)

        Dim xcenter As Single = CSng(width / 2)
        Dim ycenter As Single = CSng(height / 2)
        ' The centre cross and both diagonals give alignment guides through the middle of the
        ' print area.
        g.DrawLine(pen, xcenter, 0, xcenter, height - 1)
        g.DrawLine(pen, 0, ycenter, width - 1, ycenter)
        g.DrawLine(pen, 0, 0, width - 1, height - 1)
        g.DrawLine(pen, 0, height - 1, width - 1, 0)
        Dim i As Single = 0.5
        ' Draws centred squares growing by 1 inch a side (i is the half-side). Each is drawn while
        ' it fits either dimension. For 4 by 6, i runs 0.5 to 3, giving squares of 1 to 6 inches.
        Do While i * 2 <= picturewidth Or i * 2 <= pictureheight
            Dim size As Single = i * dpi
            g.DrawRectangle(bigpen, xcenter - size, ycenter - size, size * 2, size * 2)
            i = CSng(i + 0.5)
        Loop
        Dim dimension As Integer
        i = 0.25
        ' The tick half-length is 5 pixels short of a quarter inch. At 300 dpi that is 70 pixels,
        ' so the quarter-inch ticks stay inside the grid.
        dimension = CInt(0.25 * dpi - 5)
        ' Draws ticks every quarter inch out from the centre on both axes. The eighth and
        ' sixteenth loops below repeat the same pattern with shorter ticks.
        Do While i * 2 <= picturewidth Or i * 2 <= pictureheight
            Dim size As Single = i * dpi
            g.DrawLine(pen, xcenter - dimension, ycenter - size, xcenter + dimension, ycenter - size)
            g.DrawLine(pen, xcenter - dimension, ycenter + size, xcenter + dimension, ycenter + size)
            g.DrawLine(pen, xcenter - size, ycenter - dimension, xcenter - size, ycenter + dimension)
            g.DrawLine(pen, xcenter + size, ycenter - dimension, xcenter + size, ycenter + dimension)
            i = CSng(i + 0.25)
        Loop

        i = 0.125
        ' 0.125 * 300 - 5 = 32.5, which CInt rounds to the even 32. The sixteenth-inch value
        ' below, 13.75, becomes 14.
        dimension = CInt(0.125 * dpi - 5)
        Do While i * 2 <= picturewidth Or i * 2 <= pictureheight
            Dim size As Single = i * dpi
            g.DrawLine(pen, xcenter - dimension, ycenter - size, xcenter + dimension, ycenter - size)
            g.DrawLine(pen, xcenter - dimension, ycenter + size, xcenter + dimension, ycenter + size)
            g.DrawLine(pen, xcenter - size, ycenter - dimension, xcenter - size, ycenter + dimension)
            g.DrawLine(pen, xcenter + size, ycenter - dimension, xcenter + size, ycenter + dimension)
            i = CSng(i + 0.125)
        Loop
        i = 0.0625
        dimension = CInt(0.0625 * dpi - 5)
        Do While i * 2 <= picturewidth Or i * 2 <= pictureheight
            Dim size As Single = i * dpi
            g.DrawLine(pen, xcenter - dimension, ycenter - size, xcenter + dimension, ycenter - size)
            g.DrawLine(pen, xcenter - dimension, ycenter + size, xcenter + dimension, ycenter + size)
            g.DrawLine(pen, xcenter - size, ycenter - dimension, xcenter - size, ycenter + dimension)
            g.DrawLine(pen, xcenter + size, ycenter - dimension, xcenter + size, ycenter + dimension)
            i = CSng(i + 0.0625)
        Loop
        Dim fontsize As Single = MyPicturePadderSettings.TextFont.Size
        ' Converts the font's point size to pixels at this dpi. A 12-point font at 300 dpi is 50
        ' pixels high, so the label prints at its nominal size.
        Dim dimfontsize As Single = (fontsize / 72) * dpi
        Dim axisdimention As String = pictureheight.ToString("#.###") & " X " & picturewidth.ToString("#.###")
        Dim dimfont As New Font(MyPicturePadderSettings.TextFont.Name, dimfontsize, MyPicturePadderSettings.TextFont.Style, GraphicsUnit.Pixel)
        Dim textbrush As New SolidBrush(MyPicturePadderSettings.TextColor)
        ' Centre minus one inch plus 5 pixels puts the label just inside the top-left corner of
        ' the 2-inch square.
        Dim point As New PointF(CSng(mainimage.Width / 2 - (2 * dpi) / 2 + 5), CSng(mainimage.Height / 2 - (2 * dpi) / 2 + 5))
        g.DrawString(axisdimention, dimfont, textbrush, point)
        ' Drawing objects are disposed before saving. The bitmap is kept until after the save
        ' dialog.
        g.Dispose()
        backbrush.Dispose()
        pen.Dispose()
        bigpen.Dispose()
        dimfont.Dispose()
        textbrush.Dispose()
        Dim myImageCodecInfo As ImageCodecInfo = GetEncoderInfo("image/jpeg")
        ' Create an Encoder object based on the GUID
        Dim myEncoder As Encoder = Encoder.Quality
        Dim myEncoderParameters As New EncoderParameters(1)
        ' Quality 90 is passed as a Long (90L), the parameter type the quality encoder expects.
        Dim myEncoderParameter As New EncoderParameter(myEncoder, 90L)
        myEncoderParameters.Param(0) = myEncoderParameter

        Dim patternfolder As String = OutFolder.Text.Trim()
        ' Trailing backslashes are trimmed before the existence check. The folder is created even
        ' if the save dialog is then cancelled.
        patternfolder = patternfolder.TrimEnd(New Char() {"\"c})
        If My.Computer.FileSystem.DirectoryExists(patternfolder) = False Then My.Computer.FileSystem.CreateDirectory(patternfolder)
        ' For a height of 4 and a width of 6, the suggested name is "testpattern4x6.jpg".
        Dim patternfilename As String = "testpattern" & pictureheight.ToString("#.###") & "x" & picturewidth.ToString("#.###") & ".jpg"
        Dim savedialog As New SaveFileDialog
        savedialog.FileName = patternfilename
        savedialog.InitialDirectory = patternfolder
        savedialog.Filter = "Jpeg Image Files(*.jpg)|*.jpg"
        savedialog.AddExtension = True
        If savedialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The image is written only when the user confirms a file name; cancelling discards
            ' the drawn pattern.
            mainimage.Save(savedialog.FileName, myImageCodecInfo, myEncoderParameters)
        End If
        savedialog.Dispose()
        mainimage.Dispose()
    End Sub
#End Region

End Class
