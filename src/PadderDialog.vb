Imports System.ComponentModel
Imports System.Drawing.Imaging


''' <summary>
''' Pads each file in FileNames to the PictureWidth x PictureHeight shape on a background worker and
''' saves it as a JPEG in OutputPath. The dialog closes itself when the work ends.
''' </summary>
Public Class PadderDialog

    'Pass parameters in
    Public FileNames As String()
    Public OutputPath As String
    ''' <summary>
    ''' Set these before the form is shown, because Load starts the worker at once. Both must be
    ''' nonzero because they are divisors.
    ''' </summary>
    Public PictureHeight As Double = 6
    Public PictureWidth As Double = 4

    'For handling duplicate filenames
    Private outlist As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    'For storing contacts
    Private mycontacts As New ContactsList


    'Constructor
    Public Sub New(ByVal fnames() As String, ByVal path As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.FileNames = fnames
        Me.OutputPath = path
    End Sub


    Private Sub PadderDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting here means the work begins as soon as the dialog opens.
        Me.MyBackgroundWorker.RunWorkerAsync()
    End Sub

    'Cluge to keep form open until it is finished processing - Hice it so X does not hide it when it is not done working
    Dim taskwascanceled As Boolean = False
    Dim finished As Boolean = False
    Private Sub PadderDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Until the worker has completed, closing only requests cancellation and stays open.
        ' RunWorkerCompleted sets finished and closes the form again.
        If Not finished Then
            Me.MyBackgroundWorker.CancelAsync()
            e.Cancel = True
            taskwascanceled = True
        End If
    End Sub


    Private Sub MyBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles MyBackgroundWorker.DoWork
        ' The loop polls this flag, not CancellationPending. Both the Cancel button and the close
        ' box set it.
        taskwascanceled = False

        Dim i As Integer = 0
        While i < FileNames.Length
            MakeSize(PictureWidth, PictureHeight, FileNames(i), OutputPath)
            i += 1
            ' Percent done after the i-th file, e.g. 3 of 8 files gives 37.5, which CInt rounds to
            ' 38. It stays within the bar's default 0 to 100 range.
            Me.MyBackgroundWorker.ReportProgress(CInt(((i * 100) / (FileNames.Length))))

            'If the user has clicked cancel, exit the loop.
            If taskwascanceled = True Then
                ' Cancellation is checked only between files, so the current file is always
                ' finished and saved first.
                Exit While
            End If
        End While

        ' Reported even after a cancel, so the bar always ends full.
        Me.MyBackgroundWorker.ReportProgress(100)
    End Sub

    Private Sub MyBackgroundWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles MyBackgroundWorker.ProgressChanged
        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub MyBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles MyBackgroundWorker.RunWorkerCompleted
        ' This must be set before Close, or FormClosing would cancel the close again.
        finished = True
        If e.Error IsNot Nothing Then MsgBox("Could not pad the pictures: " + e.Error.Message, MsgBoxStyle.Exclamation)
        Me.Close()
    End Sub

    Private Sub MyCancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyCancelButton.Click
        Me.MyBackgroundWorker.CancelAsync()
        taskwascanceled = True
    End Sub

    Private Sub MakeSize(ByVal width As Double, ByVal height As Double, ByRef fname As String, ByRef outpath As String)
        Dim xoffset As Integer = 0
        Dim yoffset As Integer = 0


        'Are we a landscape shot or a portrait shot?
        Dim shotislandscape As Boolean = width >= height

        'What are the people's names
        Dim PeopleList As String = ""
        If MyPicturePadderSettings.ShowPeopleNames Then
            Try
                ' Contacts are loaded once per dialog. Any failure here is swallowed and leaves
                ' PeopleList empty.
                If mycontacts.Contacts.Count = 0 Then
                    mycontacts.LoadContactsList(MyPicasaSettings.PathToContacts)
                End If

                PeopleList = GetNames(fname)
            Catch
            End Try
        End If

        'Set the strings that we are going to write on the photo
        Dim caption As String = ""
        Dim DateTaken As String
        Dim FileNamestr As String


        'Get the image: 
        Dim img As Image
        Try
            img = Image.FromFile(fname)
        Catch ex As Exception
            ' Unreadable files are skipped silently, with no output and no entry in outlist.
            Return
        End Try

        'Rotate image based on exif tags
        Dim rotation As Integer = GetExifRotation(img)
        ' EXIF orientation 8, 6 and 3 are turned upright. Mirrored orientations are left as they
        ' are.
        If rotation = 8 Then
            img.RotateFlip(RotateFlipType.Rotate270FlipNone)
        ElseIf rotation = 6 Then
            img.RotateFlip(RotateFlipType.Rotate90FlipNone)
        ElseIf rotation = 3 Then
            img.RotateFlip(RotateFlipType.Rotate180FlipNone)
        End If

        'If it is a square don't mess with it 
        'Else If both are landscape don't mess with it 
        'Else If both are portrait don't mess with it 
        'Else          Flip it
        If (width <> height And (img.Height > img.Width And shotislandscape Or img.Height < img.Width And Not shotislandscape)) Then
            ' Turns the photo to match the target shape. Square targets never turn the photo.
            img.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End If


        'figure our what makes the most sense
        Dim fullwidth As Integer
        Dim fullheight As Integer
        ' The side that is already too long for the ratio is kept, and the other side is padded,
        ' so the canvas is never smaller than the photo. E.g. a 2000x2400 photo on a 4x6 target:
        ' 2400/6=400 and 2000/4=500, so width stays 2000 and height becomes 2000*6/4=3000.
        If (img.Height / height > img.Width / width) Then
            'our height is already there, so use that as the final height, and figure out the width
            fullheight = img.Height
            fullwidth = fullheight * width / height

        Else
            'our width is already there, so use that as the final width, and figure out the height
            fullwidth = img.Width
            fullheight = fullwidth * height / width
        End If

        'Figure out the best centering based on if the image is centered or not
        If MyPicturePadderSettings.CenterImage Then
            ' When centering is off, the offsets stay 0, so the photo sits top-left and all
            ' padding is on the right or bottom.
            xoffset = (fullwidth - img.Width) \ 2
            yoffset = (fullheight - img.Height) \ 2
        End If


        'Create our output image
        Dim dimg As New Bitmap(fullwidth, fullheight, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(dimg)

        'Fill with the background color
        Dim bkBrush As New SolidBrush(MyPicturePadderSettings.BackgroundColor)
        g.FillRectangle(bkBrush, 0, 0, fullwidth, fullheight)


        'Draw the picture where it needs to be
        'If we are a WMF then use different loading code because of thumbnail bug in GDI+
        Dim finfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(fname)
        ' This comparison is case-sensitive, so ".WMF" takes the normal branch.
        If finfo.Extension = ".wmf" Then
            Dim mtf As New System.Drawing.Imaging.Metafile(fname)
            g.DrawImage(mtf, New Rectangle(xoffset, yoffset, img.Width, img.Height))
            mtf.Dispose()
        Else
            g.DrawImage(img, New Rectangle(xoffset, yoffset, img.Width, img.Height))
        End If

        'Font stuff
        Dim origfontsize As Single
        origfontsize = MyPicturePadderSettings.TextFont.Size
        ' Points to pixels, treating height as inches at 72 points per inch. E.g. 12 pt on an 1800
        ' px tall 6 inch print gives 12/72*1800/6 = 50 px.
        Dim fontsize As Single = origfontsize / 72 * dimg.Height / height ' converting to pixels to match the scale of the pic


        'Figure the filename - we will write the date take with this too
        FileNamestr = ""
        If MyPicturePadderSettings.ShowFileName Then
            If MyPicturePadderSettings.ShowFileExtension Then
                FileNamestr = finfo.Name
            Else
                FileNamestr = Microsoft.VisualBasic.Left(finfo.Name, finfo.Name.Length - finfo.Extension.Length)
            End If
        End If

        'Make sure there are no double periods
        FileNamestr = FileNamestr.Replace("..", ".")


        'Figure out the date taken - we will write this with the file name too
        DateTaken = ""
        If MyPicturePadderSettings.ShowDateTaken Then
            DateTaken = GetDateTaken(img)
        End If


        'Set the dash between them being on the same line
        Dim dashText As String = ""
        If (FileNamestr <> "") And (DateTaken <> "") Then
            ' The separator is three spaces, not a dash.
            dashText = "   "
        End If

        'Set the spacer between the filename/datetaken and people
        Dim spacer As String = ""
        If ((FileNamestr <> "") Or (DateTaken <> "")) And (PeopleList <> "") Then
            spacer = vbCrLf
        End If


        'Display the captions
        If (FileNamestr <> "") Or (DateTaken <> "") Or (PeopleList <> "") Then

            'Get the font that we want
            Dim TextFont As New System.Drawing.Font(MyPicturePadderSettings.TextFont.Name, fontsize, MyPicturePadderSettings.TextFont.Style, Drawing.GraphicsUnit.Pixel)
            Dim TextBrush As New System.Drawing.SolidBrush(MyPicturePadderSettings.TextColor)

            'We either have room on the right or on the bottom
            If dimg.Height - img.Height > dimg.Width - img.Width Then

                'We have room on the bottom - center the text
                Dim pointF As New PointF(0, img.Height + yoffset)
                ' The margin is converted from print units to pixels, and the cap keeps it to a
                ' quarter of the width.
                Dim MarginSize As Double = MyPicturePadderSettings.TextMargin * dimg.Width / width
                If MarginSize > dimg.Width / 4 Then
                    MarginSize = dimg.Width / 4
                End If

                'Draw the text
                g.DrawString(FileNamestr + dashText + DateTaken + spacer + caption + PeopleList, _
                                 TextFont, _
                                 TextBrush, _
                                 New RectangleF(MarginSize, img.Height + yoffset, img.Width - 2 * MarginSize, dimg.Height - (img.Height + yoffset)))


            Else
                'We have room on the side - rotate the text
                Dim MarginSize As Single = MyPicturePadderSettings.TextMargin * dimg.Height / height
                If MarginSize > dimg.Height / 4 Then
                    MarginSize = dimg.Height / 4
                End If

                'Do text rotation
                g.TranslateTransform(img.Width + xoffset, img.Height)
                g.RotateTransform(-90)

                'Draw the text
                g.DrawString(FileNamestr + dashText + DateTaken + spacer + caption + PeopleList, TextFont, _
                             TextBrush, _
                             New RectangleF(MarginSize, 0, img.Height - 2 * MarginSize, dimg.Width - img.Width))
                g.ResetTransform()

            End If

        End If

        ' Disposing the image releases the file that FromFile holds open.
        img.Dispose()
        g.Dispose()

        'Figure out the output filename
        Dim outfn As String
        Dim infn As String
        infn = Microsoft.VisualBasic.Left(finfo.Name, finfo.Name.Length - finfo.Extension.Length)
        ' Dots are removed from the base name, so the only dot in an output name is the one in
        ' ".jpg".
        infn = infn.Replace(".", "")
        ' Duplicates are tracked only within this run, and the comparison ignores case, as Windows'
        ' file names do. E.g. "IMG", "img" and "IMG" inputs give "IMG", "img (1)" and "IMG (2)".
        If outlist.Contains(infn) Then
            Dim fcount As Integer = 1
            While outlist.Contains(infn + " (" + CStr(fcount) + ")")
                fcount += 1
            End While
            infn = infn + " (" + CStr(fcount) + ")"
        End If
        outlist.Add(infn)
        outfn = IO.Path.Combine(outpath, infn + ".jpg")

        Dim myImageCodecInfo As ImageCodecInfo
        Dim myEncoder As System.Drawing.Imaging.Encoder
        Dim myEncoderParameter As EncoderParameter
        Dim myEncoderParameters As EncoderParameters

        ' Get an ImageCodecInfo object that represents the JPEG codec.
        myImageCodecInfo = GetEncoderInfo("image/jpeg")

        ' Create an Encoder object based on the GUID
        ' for the Quality parameter category
        myEncoder = System.Drawing.Imaging.Encoder.Quality

        ' Create an EncoderParameters object
        ' An EncoderParameters object has an array of EncoderParameter
        ' objects. In this case there is only one
        ' EncoderParameter object in the array
        myEncoderParameters = New EncoderParameters(1)

        ' Save the image as a JPEG file with quality level 90.
        myEncoderParameter = New EncoderParameter(myEncoder, 90L)
        myEncoderParameters.Param(0) = myEncoderParameter
        ' Saved as JPEG at quality 90.
        dimg.Save(outfn, myImageCodecInfo, myEncoderParameters)
        dimg.Dispose()

    End Sub

    Private Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim encoders As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders
        Dim i As Integer = 0
        While i < encoders.Length
            If encoders(i).MimeType = mimeType Then
                Return encoders(i)
            End If
            i += 1
        End While
        ' Returned when no installed encoder has this MIME type.
        Return Nothing

    End Function

    Private Function GetDateTaken(ByVal img As Image) As String
        Dim retval As String = ""
        If Not img Is Nothing Then
            Try
                ' EXIF tag 36867 is DateTimeOriginal. A missing tag throws and leaves the result
                ' empty.
                Dim propItem As System.Drawing.Imaging.PropertyItem = img.GetPropertyItem(36867)
                ' Drops the trailing NUL terminator of the EXIF ASCII value.
                retval = System.Text.Encoding.ASCII.GetString(propItem.Value, 0, propItem.Value.Length - 1)
                Dim dateconv As Date
                Dim ok As Boolean
                ok = Date.TryParseExact(retval, "yyyy:MM:dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.AllowInnerWhite, dateconv)
                ' A date that does not parse, such as a blank one, leaves the result empty too.
                retval = If(ok, dateconv.ToString(MyPicturePadderSettings.DateFormatString), "")
            Catch ex As Exception
            End Try
        End If
        Return retval
    End Function

    Private Function GetCaption(ByVal fname As String) As String
        Dim retval As String = ""
        Dim xmpb As XmpBlock = XmpBlock.GetXmpDataBlock(fname)
        If Not xmpb Is Nothing Then
            retval = xmpb.ProcessDataBlockForCaption()
        End If
        Return retval
    End Function

    Public Function GetExifRotation(ByVal img As Image) As Integer
        Dim retval As Integer = 0
        If Not img Is Nothing Then
            Try
                ' EXIF tag 274 is Orientation. A missing tag leaves 0, so no rotation is applied.
                Dim propItem As System.Drawing.Imaging.PropertyItem = img.GetPropertyItem(274)
                retval = CType(propItem.Value(0) + (propItem.Value(1) << 0), Byte)
            Catch ex As Exception
            End Try
        End If
        Return retval
    End Function


    'Gets the contacts from the file that they are in
    Private Function GetNames(ByVal filename As String) As String
        Dim POCListStr As String = ""

        'First try the built in MP windows library
        Dim FaceBoundingBoxes As New FaceList(filename, True)

        'If it doesn't work, then check and see if there are somehow faces in the XMP data
        If FaceBoundingBoxes.Faces.Count = 0 Then
            CheckXmpForFaces(FaceBoundingBoxes, filename)

            'If we get something, adjust what we got
            If FaceBoundingBoxes.Faces.Count > 0 Then
                FaceBoundingBoxes.AdjustFacesForCrop(filename)
                FaceBoundingBoxes.AdjustForRotation(filename)
            End If
        End If


        If FaceBoundingBoxes.Faces.Count > 0 Then
            'Put names in a list sorted by x position of face
            Dim POCListSortable As New SortedList()
            For Each face As Face In FaceBoundingBoxes.Faces
                Dim mycontact As Contact
                mycontact = Nothing
                ' Faces whose owner is not in the contact lookup are dropped from the caption.
                If mycontacts.Lookup.Contains(face.Owner) Then
                    mycontact = mycontacts.Lookup(face.Owner)
                End If

                If Not mycontact Is Nothing Then
                    Dim index As Double = face.Left
                    ' Faces with the same left edge are nudged apart by a tiny step, so no name is
                    ' lost to a duplicate key.
                    While POCListSortable.ContainsKey(index)
                        index = index + 0.00000001
                    End While
                    POCListSortable.Add(index, mycontact.Name)
                End If
            Next


            If POCListSortable.Count > 0 Then
                'Convert sortedlist to comma delimited string of names
                Dim pocbuilder As New System.Text.StringBuilder
                ' The LeftToRightText prefix is added only when there are two or more names.
                If POCListSortable.Count > 1 Then
                    pocbuilder.Append(MyPicturePadderSettings.LeftToRightText + " ")
                End If

                Dim comma As String = ""
                For Each key As String In POCListSortable.Values
                    pocbuilder.Append(comma + key)
                    comma = ", "
                Next
                POCListStr = pocbuilder.ToString()
            End If
        End If
        Return POCListStr
    End Function

    Private Sub CheckXmpForFaces(ByVal faces As FaceList, ByVal img As String)
        'Get the Xmp Data Block
        Dim xmpb As XmpBlock = XmpBlock.GetXmpDataBlock(img)

        'If we have an xmp data block, then we may need to do some face processing with it
        If Not xmpb Is Nothing Then
            ' New contacts take the smallest unused numeric id, counting up from "1".
            Dim count As Integer = 1
            'For each face listed in the xmp data, we want to see if its name is in our contact list.
            'If Not add it to the contact list
            'Then add it to the face list
            For Each face As Face In xmpb.Faces.Faces
                Dim match As Boolean = False
                Dim facename As String = CleanName(face.Owner)
                'Compare clean faces
                For Each con As Contact In mycontacts.Contacts
                    If CleanName(con.Name) = facename Then
                        ' The owner is rewritten from a name to a contact id, so that GetNames can
                        ' find it in Lookup.
                        face.Owner = con.Id
                        faces.Faces.Add(face)
                        match = True
                        Exit For
                    End If
                Next

                'If there was no match, then add it
                If Not match Then
                    While mycontacts.Lookup.ContainsKey(count.ToString)
                        count += 1
                    End While
                    Dim newcon As New Contact
                    newcon.Id = count.ToString
                    newcon.Name = face.Owner
                    ' The new contact goes into both Contacts and Lookup, so later files match it
                    ' by name.
                    mycontacts.Contacts.Add(newcon)
                    mycontacts.Lookup.Add(count.ToString, newcon)
                    'Need to fix up the facelist
                    face.Owner = count.ToString
                    faces.Faces.Add(face)

                    count = count + 1
                End If
            Next
        End If
    End Sub


    Public Function CleanName(ByVal txt As String) As String
        If txt <> "" Then
            txt = txt.Trim.ToLower
        End If

        ' Collapses runs of spaces, e.g. "  Ann   Lee " becomes "ann lee".
        While txt.IndexOf("  ") <> -1
            txt = txt.Replace("  ", " ")
        End While
        Return txt
    End Function
End Class
