''' <summary>
''' Process, from the main window's button through the padding dialog to the saved JPEGs, and the
''' crop pattern.
''' </summary>
Public Class ProcessTests
    Inherits MainWindowFixture

    Private ReadOnly folder As String = NewFolder("Process")
    Private ReadOnly destination As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "New folder")
    ''' <summary>
    ''' Holds every padded file that Pad returns and the crop pattern, so Dispose can delete them
    ''' from the shared desktop output folder after each test.
    ''' </summary>
    Private ReadOnly made As New List(Of String)

    Public Overrides Sub Dispose()
        ' The base fixture is disposed before the files are deleted.
        MyBase.Dispose()
        For Each file As String In made
            IO.File.Delete(file)
        Next
    End Sub

    ''' <summary>
    ''' Lists the pictures, presses Process and returns the padded files, which the dialog has
    ''' written by the time it closes.
    ''' </summary>
    Private Function Pad(ByVal ParamArray pictures() As String) As String()
        ' Clearing first ensures that only the given pictures are processed, not ones listed by an
        ' earlier call.
        form.ClearButton.PerformClick()
        form.CheckCommandLineArgsForImages(New ObjectModel.ReadOnlyCollection(Of String)(pictures))
        Dim before As New List(Of String)
        ' Files already in the output folder are recorded so that only those written by this
        ' Process count as padded; a folder that does not exist yet leaves the list empty.
        If Directory.Exists(form.OutFolder.Text) Then before.AddRange(Directory.GetFiles(form.OutFolder.Text))
        form.ProcessButton.PerformClick()
        ' Sorting gives tests a fixed index per file, for example "IMG (1).jpg" at 0 and "IMG.jpg"
        ' at 1 in the Browse test.
        Dim padded() As String = Directory.GetFiles(form.OutFolder.Text).Except(before).OrderBy(Function(f) f).ToArray()
        made.AddRange(padded)
        Return padded
    End Function

    Private Function Red(ByVal picture As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim c As Color = picture.GetPixel(x, y)
        ' The tests treat red as the picture's pixels and white as padding; the loose thresholds
        ' leave room for colour drift from JPEG compression.
        Return c.R > 200 And c.G < 80 And c.B < 80
    End Function

    Private Function White(ByVal picture As Bitmap, ByVal x As Integer, ByVal y As Integer) As Boolean
        Dim c As Color = picture.GetPixel(x, y)
        Return c.R > 230 And c.G > 230 And c.B > 230
    End Function

    <Fact>
    Sub PadsToThePrintShapeAtTopLeftOrCentredInTheDefaultFolder()
        Dim square As String = MakeJpeg(Path.Combine(folder, "padder square.jpg"), 400, 400)
        Dim padded() As String = Pad(square)
        Assert.Equal({Path.Combine(destination, "padder square.jpg")}, padded)
        Using picture As New Bitmap(padded(0))
            ' A 400 by 400 square padded to the 3:2 shape becomes 600 by 400; placed at top left,
            ' it covers x 0 to 399, so (10,10) is red and (550,200) is padding.
            Assert.Equal(New Size(600, 400), picture.Size)
            Assert.True(Red(picture, 10, 10))
            Assert.True(White(picture, 550, 200))
        End Using
        ' Deleted so the second Pad writes the same name again rather than a numbered copy.
        IO.File.Delete(padded(0))

        ' Centred, the 200 pixels of padding split 100 per side: x 50 is padding and x 110 is
        ' picture.
        MyPicturePadderSettings.CenterImage = True
        Using picture As New Bitmap(Pad(square)(0))
            Assert.True(White(picture, 50, 10))
            Assert.True(Red(picture, 110, 10))
        End Using
    End Sub

    <Fact>
    Sub TurnsPhotosUprightAndToTheTargetShapeIntoAFolderChosenWithBrowse()
        Dim chosen As String = NewFolder("Chosen")
        Answering(Sub() form.BrowseButton.PerformClick(),
                  Sub(dialog)
                      ' The path is set before the dialog is accepted, so Browse takes this folder
                      ' as the destination.
                      form.FolderBrowser.SelectedPath = chosen
                      Accept()(dialog)
                  End Sub)
        ' EXIF orientation 3 marks a photo stored upside down.
        Dim upsideDown As String = MakeJpeg(Path.Combine(NewFolder("Process1"), "IMG.jpg"), 300, 200, orientation:=3)
        Dim portrait As String = MakeJpeg(Path.Combine(NewFolder("Process2"), "IMG.jpg"), 200, 300)
        Dim padded() As String = Pad(upsideDown, portrait)
        ' Both sources are named IMG.jpg, so the second output gets "IMG (1).jpg" instead of
        ' overwriting the first.
        Assert.Equal({Path.Combine(chosen, "IMG (1).jpg"), Path.Combine(chosen, "IMG.jpg")}, padded)
        Using turned As New Bitmap(padded(1))
            Assert.Equal(New Size(300, 200), turned.Size)
            ' After turning, IMG.jpg must have its red at the bottom right corner and padding at
            ' the top left.
            Assert.True(Red(turned, 290, 190))
            Assert.True(White(turned, 10, 10))
        End Using
        Using turned As New Bitmap(padded(0))
            Assert.Equal(New Size(300, 200), turned.Size)
            Assert.True(Red(turned, 10, 190))
            Assert.True(White(turned, 10, 10))
        End Using
    End Sub

    ''' <summary>
    ''' Whether the padded picture equals the same picture padded with only its file name shown,
    ''' when that name is the caption expected: the caption's text is then exactly that.
    ''' </summary>
    Private Function CaptionIs(ByVal padded As String, ByVal caption As String) As Boolean
        ' A name holding the expected caption is padded with only the file name shown; equal bytes
        ' mean the two captions match exactly.
        Dim named As String = Path.Combine(NewFolder("Caption"), caption & ".jpg")
        MakeJpeg(named, 600, 300)
        ' These settings are changed for the comparison, so callers pad the picture under test
        ' before calling.
        MyPicturePadderSettings.ShowFileName = True
        MyPicturePadderSettings.ShowFileExtension = False
        MyPicturePadderSettings.ShowDateTaken = False
        MyPicturePadderSettings.ShowPeopleNames = False
        Return File.ReadAllBytes(Pad(named)(0)).SequenceEqual(File.ReadAllBytes(padded))
    End Function

    <Fact>
    Sub CaptionsTheDateTakenInTheChosenFormat()
        ' The date is written in EXIF form, year:month:day hours:minutes:seconds.
        Dim padded As String = Pad(MakeJpeg(Path.Combine(folder, "dated.jpg"), 600, 300, taken:="2020:05:17 13:45:10"))(0)
        ' A blank date, as cameras write when the clock is unset, is left out like a missing one.
        Dim blank() As String = Pad(MakeJpeg(Path.Combine(NewFolder("Blank"), "IMG.jpg"), 600, 300, taken:="    :  :     :  :  "), MakeJpeg(Path.Combine(NewFolder("Undated"), "IMG.jpg"), 600, 300))
        ' The blank date and the missing one must give byte-identical output.
        Assert.Equal(File.ReadAllBytes(blank(1)), File.ReadAllBytes(blank(0)))
        Assert.True(CaptionIs(padded, New Date(2020, 5, 17, 13, 45, 10).ToString(MyPicturePadderSettings.DateFormatString)))
    End Sub

    <Fact>
    Sub CaptionsThePicasaFacesNamesLeftToRight()
        Dim contacts As String = Path.Combine(folder, "contacts.xml")
        ' Bob's double space must become a single space in the caption; the third face's id has no
        ' contact and is left out.
        File.WriteAllText(contacts, "<contacts>" & vbLf &
                          " <contact id=""8a2b3c4d5e6f7081"" name=""Bob  Ray"" modified_time=""2010-01-02T03:04:05+00:00"" local_contact=""1""/>" & vbLf &
                          " <contact id=""1a2b3c4d5e6f7081"" name=""Ann Lee"" modified_time=""2010-01-02T03:04:05+00:00"" local_contact=""1""/>" & vbLf &
                          "</contacts>")
        ' In each rect64 the first four hex digits are the left edge as a fraction of 0xFFFF:
        ' 0x9999 is 0.6 for Bob and 0x1999 is about 0.1 for Ann, so Ann is named first.
        File.WriteAllText(Path.Combine(folder, ".picasa.ini"), "[faces.jpg]" & vbCrLf &
                          "faces=rect64(99992000b3336000),8a2b3c4d5e6f7081;rect64(1999200033336000),1a2b3c4d5e6f7081;rect64(4000200050006000),ffffffffffffffff" & vbCrLf &
                          "crop=rect64(00000000e000ffff)" & vbCrLf)
        Answering(Sub() form.PicasaSpecificSettingsToolStripMenuItem.PerformClick(),
                  Sub(dialog)
                      ' Points the program at this contacts file through the options dialog.
                      CType(dialog, PicasaOptionsDialog).ContactsTextBox.Text = contacts
                      Accept()(dialog)
                  End Sub)
        Dim padded As String = Pad(MakeJpeg(Path.Combine(folder, "faces.jpg"), 600, 300))(0)
        Assert.True(CaptionIs(padded, "Left To Right : Ann Lee, Bob Ray"))
    End Sub

    <Fact>
    Sub CaptionsTheXmpRegionsNamesWhenPicasaKeepsNoFaces()
        ' Each region gives centre x, centre y, width and height as fractions; Cy's centre at 0.2
        ' lies left of Ann's at 0.7, so Cy is named first.
        Dim tagged As String = MakeJpeg(Path.Combine(folder, "tagged.jpg"), 600, 300, xmp:=Packet(PicasaRegions(600, 300, {"Ann Lee", "0.7", "0.4", "0.1", "0.2"}, {"Cy Poe", "0.2", "0.4", "0.1", "0.2"})))
        Dim padded As String = Pad(tagged)(0)
        ' Picasa's contacts file before any contact is in it.
        Dim contacts As String = Path.Combine(folder, "contacts.xml")
        ' With a contacts file holding no contacts, the names can come only from the XMP regions.
        File.WriteAllText(contacts, "<contacts>" & vbLf & "</contacts>")
        MyPicasaSettings.PathToContacts = contacts
        ' A copy under a new name gets its own output file, and padding it must give the same
        ' bytes as before.
        File.Copy(tagged, Path.Combine(folder, "tagged again.jpg"))
        Assert.Equal(File.ReadAllBytes(padded), File.ReadAllBytes(Pad(Path.Combine(folder, "tagged again.jpg"))(0)))
        Assert.True(CaptionIs(padded, "Left To Right : Cy Poe, Ann Lee"))
    End Sub

    <Fact>
    Sub SaysSoWhenAPaddedPictureCannotBeSaved()
        Dim clash As String = Path.Combine(destination, "clash.jpg")
        ' A directory where the output file belongs makes the save of clash.jpg fail; the Accept
        ' answer closes the message the test expects.
        Directory.CreateDirectory(clash)
        Try
            Answering(Sub() Pad(MakeJpeg(Path.Combine(folder, "clash.jpg"), 400, 400)), Accept())
        Finally
            ' Removed in Finally so the blocking directory cannot break later tests.
            Directory.Delete(clash)
        End Try
    End Sub

    <Fact>
    Sub PrintCropPatternSavesThePatternInTheDestination()
        form.SizeOther.Checked = True
        form.SizeText.Text = "6 x 4"
        ' Enter commits the typed size.
        PressKey(form.SizeText, ControlChars.Cr)
        Dim pattern As String = Path.Combine(destination, "testpattern4x6.jpg")
        File.Delete(pattern)
        made.Add(pattern)
        Answering(Sub() form.PrintCropPatternToolStripMenuItem.PerformClick(), Accept())
        Using picture As New Bitmap(pattern)
            ' For 6 x 4 the pattern is 1800 by 1200, 300 pixels per unit of the size.
            Assert.Equal(New Size(1800, 1200), picture.Size)
            ' The horizontal middle at x 900 must be marked, while x 880 next to it is white.
            Assert.False(White(picture, 900, 10))
            Assert.True(White(picture, 880, 10))
        End Using
        ' The main window must still be showing once the dialog is accepted.
        Assert.True(form.Visible)
    End Sub

End Class
