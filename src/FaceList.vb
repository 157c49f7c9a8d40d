''' <summary>
''' Reads the faces of an image from the text IniReader returns, parses each entry's packed
''' rectangle and owner, and can map them onto the image's crop and rotation before use. One
''' constructor sets pixel coordinates for a given size; the other optionally applies crop and then
''' rotation from the image file. Rotation counts the quarter turns applied to every face, and
''' SaveFaces turns each face back before encoding it, so the stored values stay unrotated.
''' </summary>
Public Class FaceList

  Public Faces As New List(Of Face)
  ''' <summary>
  ''' Quarter turns applied to the whole list, kept mod 4; each face also tracks its own.
  ''' </summary>
  Public Rotation As Integer = 0

  Public Sub New()

  End Sub

  Public Sub New(ByVal filename As String, ByVal imagewidth As Integer, ByVal imageheight As Integer)
    Dim truefile As String = TrueFileName(filename)
    GetFaces(truefile)
    For Each face In Faces
      face.SetCoordinates(imagewidth, imageheight)
    Next
  End Sub

  Public Sub New(ByVal filename As String, Optional ByVal adjustforcrop As Boolean = False)
    Dim truefile As String = TrueFileName(filename)
    GetFaces(truefile)

    ' Both adjustments run only when faces were found. Rotation runs after crop because
    ' AdjustForRotation sets pixel coordinates from the image file.
    If (adjustforcrop And Faces.Count > 0) Then
      AdjustFacesForCrop(truefile)
      AdjustForRotation(truefile)
    End If
  End Sub

  ''' <summary>
  ''' For a missing path, it looks in the same folder for a file whose name, with spaces turned into
  ''' underscores, matches case-insensitively, so "my_photo.jpg" finds "My Photo.jpg". Otherwise the
  ''' full path is returned unchanged.
  ''' </summary>
  Private Function TrueFileName(ByVal filename As String) As String
    Dim f As New IO.FileInfo(filename)
    If (Not f.Exists()) Then
      If My.Computer.FileSystem.DirectoryExists(f.DirectoryName) Then
        Dim fl = My.Computer.FileSystem.GetFiles(f.DirectoryName)
        For Each filen In fl
          Dim finfo As New IO.FileInfo(filen)
          Dim fn = finfo.Name.Replace(" ", "_")
          If (fn.ToLower = f.Name.ToLower) Then
            Return (finfo.FullName)
          End If
        Next
      End If

    End If
    Return f.FullName
  End Function

  Private Sub GetFaces(ByVal filename As String)
    Dim flist As String = IniReader.GetFaces(filename)
    ReadFaceList(flist)
  End Sub

  Public Sub ReadFaceList(ByVal facelist As String)

    Dim rl As String = MyPicasaSettings.INIFaceTagValue

    ' Entries are separated by ";" and split at "," into tag and owner. Mid skips the prefix and
    ' drops the last character, the ")" that SaveFaces writes, leaving the hex digits. Owner
    ' "ffffffffffffffff" is excluded.
    Dim flist() As String = facelist.Split(New [Char]() {";"c})
    For Each faceLine In flist
      Dim line() As String = faceLine.Split(New [Char]() {","c})
      If (line.Length() = 2) Then
        If (line(0).Trim().IndexOf(rl) = 0) Then
          Dim f As New Face
          f.Owner = line(1).Trim()
          Dim rs As String = Mid(line(0).Trim(), rl.Length() + 1, line(0).Length - rl.Length - 1)
          Dim args As ULong = Convert.ToUInt64(rs, 16)

          f.Bottom = (args And &HFFFFUL) / 65536.0
          args >>= 16
          f.Right = (args And &HFFFFUL) / 65536.0
          args >>= 16
          f.Top = (args And &HFFFFUL) / 65536.0
          args >>= 16
          f.Left = args / 65536.0

          If (f.Owner.ToLower <> "ffffffffffffffff") Then
            Me.Faces.Add(f)
          End If
        End If
      End If

    Next
  End Sub

  Public Sub AdjustFacesForCrop(ByVal filename As String)
    Dim crop As String = IniReader.GetCrop(filename)
    If (crop <> "") Then
      Dim clist As New FaceList()
      ' The trailing "," lets the crop string parse as an entry with an empty owner, so the first
      ' face holds the crop fractions.
      clist.ReadFaceList(crop + ",")

      If (clist.Faces.Count() > 0) Then
        Dim cropFace As Face = clist.Faces(0)
        Dim cropbox As System.Drawing.Bitmap = System.Drawing.Image.FromFile(filename)
        Dim cropbottom As Integer
        Dim cropimgheight As Integer
        Dim cropimgwidth As Integer
        Dim cropleft As Integer
        Dim cropright As Integer
        Dim croptop As Integer
        Dim cropw As Integer
        Dim croph As Integer

        cropimgwidth = cropbox.Width
        cropimgheight = cropbox.Height
        ' The image is opened only for its size and disposed at once, because Image.FromFile keeps
        ' the file locked until disposal.
        cropbox.Dispose()

        cropleft = Fix(cropFace.Left * cropimgwidth)
        croptop = Fix(cropFace.Top * cropimgheight)
        cropright = Fix(cropFace.Right * cropimgwidth)
        cropbottom = Fix(cropFace.Bottom * cropimgheight)

        cropw = cropright - cropleft
        croph = cropbottom - croptop

        ' Each edge becomes a pixel in the full image minus the crop offset, over the crop size:
        ' width 1000, crop 0.2..0.7 gives cropleft 200 and cropw 500, so a left of 0.3 becomes
        ' 100/500 = 0.2.
        For i As Integer = 0 To Faces.Count - 1
          Dim face As Face = Faces(i)
          Dim nlc As Integer

          nlc = CInt(face.Left * cropimgwidth - cropleft)
          If (nlc < 0) Then nlc = 0
          face.Left = CSng(nlc / cropw)

          nlc = CInt(face.Top * cropimgheight - croptop)
          If (nlc < 0) Then nlc = 0
          face.Top = CSng(nlc / croph)

          nlc = CInt(face.Right * cropimgwidth - cropleft)
          If (nlc >= cropw) Then nlc = cropw - 1
          face.Right = CSng(nlc / cropw)

          nlc = CInt(face.Bottom * cropimgheight - croptop)
          If (nlc >= croph) Then nlc = croph - 1
          face.Bottom = CSng(nlc / croph)

        Next
      End If
    End If
  End Sub

  Public Sub AdjustForRotation(ByVal filename As String)
    Dim rotation As Integer = IniReader.GetImageRotation(filename)

    ' Pixel coordinates come from the real image size before turning, because Face.Rotate mirrors
    ' pixels using that size.
    If (rotation > 0) Then
      If IO.File.Exists(filename) Then
        Dim imageobj As System.Drawing.Image = System.Drawing.Image.FromFile(filename)
        For Each face As Face In Me.Faces
          face.SetCoordinates(imageobj.Width, imageobj.Height)
        Next
        imageobj.Dispose()
        Me.Rotate(rotation)
      End If
    End If
  End Sub

  Public ReadOnly Property HasFaces As Boolean
    Get
      If (Me.Faces.Count() > 0) Then
        Return (True)
      Else
        Return (False)

      End If
    End Get
  End Property

  Public Sub SaveFaces(ByVal fname As String, Optional ByVal recalculate As Boolean = False)
    Dim newStr As String
    newStr = ""
    Dim ft As String = ""

    ' Faces with no owner are skipped. Each unrotated copy is written as four 4-digit hex fields,
    ' where 0.25 * &H10000 = 16384 gives "4000", and entries are joined by ";" with none at the
    ' end.
    For Each face As Face In Faces
      If face.Owner <> "" Then
        Dim f As Face = face.UnRotatedFace()
        ' With recalculate, fractions are derived again from pixel coordinates before encoding.
        If recalculate Then f.RecalculateFractions()
        newStr += ft
        newStr += MyPicasaSettings.INIFaceTagValue
        newStr += CInt(f.Left * &H10000).ToString("x4")
        newStr += CInt(f.Top * &H10000).ToString("x4")
        newStr += CInt(f.Right * &H10000).ToString("x4")
        newStr += CInt(f.Bottom * &H10000).ToString("x4")
        newStr += "),"
        newStr += f.Owner
        ft = ";"
      End If
    Next
    IniReader.SetFaces(fname, newStr)
  End Sub

  Private Sub RecalculateFractions()
    For Each Face As Face In Me.Faces
      Face.RecalculateFractions()
    Next
  End Sub

  Public Sub Rotate(ByVal r As Integer)
    Rotation = (Rotation + r) Mod 4
    For Each face As Face In Me.Faces
      face.Rotate(r)
    Next
  End Sub

  Public Sub RotateClockwise()
    Rotation = (Rotation + 1) Mod 4
    For Each face In Me.Faces
      face.Rotate(1)
    Next
  End Sub

  Public Sub RotateCounterClockwise()
    Rotation = (Rotation + 3) Mod 4
    For Each face In Me.Faces
      face.Rotate(3)
    Next
  End Sub

End Class
