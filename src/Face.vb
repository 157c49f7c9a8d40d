''' <summary>
''' Holds one rectangle on an image in two forms: fractions of the image width and height, and pixel
''' coordinates. The fraction setters update the pixel value once the image size is known, and the
''' pixel setters clamp to the image and update the fraction, so the two forms stay in step. A
''' packed 64-bit value carries four 16-bit fields (left, top, right, bottom from high to low), each
''' divided by 65536. Rotation counts the clockwise quarter turns applied, so that UnRotatedFace can
''' undo them. The image size has to be set before pixel coordinates mean anything.
''' </summary>
Public Class Face

  Private leftfrac As Single
  Private topfrac As Single
  Private rightfrac As Single
  Private bottomfrac As Single
  Private who As String
  Private lCoord As Integer
  Private tCoord As Integer
  Private rCoord As Integer
  Private bCoord As Integer
  Private imgwidth As Integer
  Private imgheight As Integer
  ''' <summary>
  ''' Number of clockwise quarter turns applied, kept in 0..3 by Rotate.
  ''' </summary>
  Public Rotation As Integer = 0

  Public Sub New()

  End Sub

  ''' <summary>
  ''' The size is stored before the rectangle so that the property setters in SetFaceRectangle can
  ''' derive pixel coordinates.
  ''' </summary>
  Public Sub New(ByVal width As Integer, ByVal height As Integer, ByVal facerect As ULong)
    imgwidth = width
    imgheight = height
    SetFaceRectangle(facerect)
  End Sub

  ''' <summary>
  ''' For example, &amp;H40004000C000C000 gives Bottom and Right 0.75 and Top and Left 0.25; the
  ''' largest field, &amp;HFFFF, gives just under 1.
  ''' </summary>
  Public Sub SetFaceRectangle(ByVal facerect As ULong)
    Bottom = (facerect And &HFFFFUL) / 65536.0
    facerect >>= 16
    Right = (facerect And &HFFFFUL) / 65536.0
    facerect >>= 16
    Top = (facerect And &HFFFFUL) / 65536.0
    facerect >>= 16
    Left = (facerect And &HFFFFUL) / 65536.0
  End Sub

  Public Property Left As Single
    Get
      Return leftfrac
    End Get
    Set(ByVal value As Single)
      leftfrac = value
      ' Fix truncates toward zero, so 0.3 on a 101-pixel width gives 30; while the width is zero
      ' the old pixel value is kept.
      If (imgwidth > 0) Then lCoord = Fix(value * imgwidth)
    End Set
  End Property

  Public Property Top As Single
    Get
      Return topfrac
    End Get
    Set(ByVal value As Single)
      topfrac = value
      If (imgheight > 0) Then tCoord = Fix(value * imgheight)
    End Set
  End Property

  Public Property Right As Single
    Get
      Return rightfrac
    End Get
    Set(ByVal value As Single)
      rightfrac = value
      If (imgwidth > 0) Then rCoord = Fix(value * imgwidth)
    End Set
  End Property

  Public Property Bottom As Single
    Get
      Return bottomfrac
    End Get
    Set(ByVal value As Single)
      bottomfrac = value
      If (imgheight > 0) Then bCoord = Fix(value * imgheight)
    End Set
  End Property

  Public Property Owner As String
    Get
      Return who
    End Get
    Set(ByVal value As String)
      who = value
    End Set
  End Property

  ''' <summary>
  ''' The getter parses Owner as hex; the setter writes lowercase hex without leading zeros, so 255
  ''' becomes "ff".
  ''' </summary>
  Public Property OwnerULong As ULong
    Get
      Return Convert.ToUInt64(who, 16)
    End Get
    Set(ByVal value As ULong)
      who = value.ToString("x")
    End Set
  End Property

  Public Property LeftCoord As Integer
    Get
      Return lCoord
    End Get
    Set(ByVal value As Integer)
      ' With a known width the value is clamped to 0..width-1 and the fraction is recomputed;
      ' width 640 and value 700 give 639 and about 0.998. With no width only the lower clamp
      ' applies.
      If value < 0 Then
        value = 0
      End If
      If imgwidth > 0 Then
        If value >= imgwidth Then value = imgwidth - 1
        leftfrac = CSng(value / imgwidth)
      End If
      lCoord = value
    End Set
  End Property

  Public Property TopCoord As Integer
    Get
      Return tCoord
    End Get
    Set(ByVal value As Integer)
      If value < 0 Then
        value = 0
      End If
      If imgheight > 0 Then
        If value >= imgheight Then value = imgheight - 1
        topfrac = CSng(value / imgheight)
      End If
      tCoord = value
    End Set
  End Property

  Public Property RightCoord As Integer
    Get
      Return rCoord
    End Get
    Set(ByVal value As Integer)
      If value < 0 Then
        value = 0
      End If
      If imgwidth > 0 Then
        If value >= imgwidth Then value = imgwidth - 1
        rightfrac = CSng(value / imgwidth)
      End If
      rCoord = value
    End Set
  End Property

  Public Property BottomCoord As Integer
    Get
      Return bCoord
    End Get
    Set(ByVal value As Integer)
      If value < 0 Then
        value = 0
      End If
      If imgheight > 0 Then
        If value >= imgheight Then value = imgheight - 1
        bottomfrac = CSng(value / imgheight)
      End If
      bCoord = value
    End Set
  End Property

  Public Property ImageWidth As Integer
    Get
      Return (imgwidth)
    End Get
    Set(ByVal value As Integer)
      ' A positive fraction counts as set and re-derives the pixel value; a zero fraction is
      ' derived from the pixel value instead, so leftfrac 0 with lCoord 50 and width 200 gives
      ' 0.25.
      imgwidth = value
      If value > 0 Then
        If leftfrac > 0 Then
          lCoord = Fix(value * leftfrac)
        Else
          leftfrac = CSng(lCoord / value)
        End If
        If rightfrac > 0 Then
          rCoord = Fix(value * rightfrac)
        Else
          rightfrac = CSng(rCoord / value)
        End If
      End If
    End Set
  End Property

  Public Property ImageHeight As Integer
    Get
      Return (imgheight)
    End Get
    Set(ByVal value As Integer)
      imgheight = value
      If value > 0 Then
        If topfrac > 0 Then
          tCoord = Fix(value * topfrac)
        Else
          topfrac = CSng(tCoord / value)
        End If
        If bottomfrac > 0 Then
          bCoord = Fix(value * bottomfrac)
        Else
          bottomfrac = CSng(bCoord / value)
        End If
      End If
    End Set
  End Property

  Public ReadOnly Property FaceBox As System.Drawing.Rectangle
    Get
      ' Width and height are the differences of the edges, so they are negative if the edges are
      ' reversed.
      Dim result As New System.Drawing.Rectangle(lCoord, tCoord, rCoord - lCoord, bCoord - tCoord)
      Return result
    End Get
  End Property

  Public Sub Flip(ByVal flipstring As String)
    ' Keeps the text between the first "(" and the next ")", so "x(3)" gives 3; text that is not
    ' numeric is ignored.
    If flipstring <> "" Then
      If flipstring.IndexOf("(") >= 0 Then
        flipstring = Strings.Right(flipstring, flipstring.Length - flipstring.IndexOf("(") - 1)
      End If
      If flipstring.IndexOf(")") >= 0 Then
        flipstring = Strings.Left(flipstring, flipstring.IndexOf(")"))
      End If
      If (IsNumeric(flipstring)) Then
        Flip(CInt(flipstring))
      End If
    End If
  End Sub

  Public Sub Flip(ByVal f As Integer)
    ' Bit 2 mirrors vertically and bit 1 horizontally, as pixel = size-1 - pixel with the edges
    ' swapped: height 100, top 10 and bottom 30 give top 69 and bottom 89. b is taken before
    ' TopCoord changes tCoord, and the setters also refresh the fractions.
    If f And 2 Then    'flip vertically
      Dim b As Integer
      Dim a As Integer
      a = imgheight - 1
      b = a - tCoord
      Me.TopCoord = a - bCoord
      Me.BottomCoord = b
    End If
    If f And 1 Then    'flip horizontally
      Dim b As Integer
      Dim a As Integer
      a = imgwidth - 1
      b = a - lCoord
      Me.LeftCoord = a - rCoord
      Me.RightCoord = b
    End If
  End Sub

  Public Sub Crop(ByVal c As ULong)
    ' c uses the same packing as a face rectangle and is turned into pixels on the current image;
    ' zero means no crop. The size is shrunk before the setters run, so they clamp to the cropped
    ' image: width 1000, crop left &H4000 gives leftC 250, and a face at 300 moves to 50.
    If c > 0 Then
      Dim bottomC As Integer = Fix((c And &HFFFFUL) / 65536.0F * imgheight)
      c >>= 16
      Dim rightC As Integer = Fix((c And &HFFFFUL) / 65536.0F * imgwidth)
      c >>= 16
      Dim topC As Integer = Fix((c And &HFFFFUL) / 65536.0F * imgheight)
      c >>= 16
      Dim leftC As Integer = Fix((c And &HFFFFUL) / 65536.0F * imgwidth)
      imgwidth = rightC - leftC
      imgheight = bottomC - topC
      Me.LeftCoord = If(lCoord - leftC < 0, 0, lCoord - leftC)
      Me.TopCoord = If(tCoord - topC < 0, 0, tCoord - topC)
      Me.RightCoord = If(rCoord - leftC > imgwidth - 1, imgwidth - 1, rCoord - leftC)
      Me.BottomCoord = If(bCoord - topC > imgheight - 1, imgheight - 1, bCoord - topC)
    End If
  End Sub

  Public Sub Rotate(ByVal rotatestring As String)
    ' Parses the argument the same way as Flip does.
    If rotatestring <> "" Then
      If rotatestring.IndexOf("(") >= 0 Then
        rotatestring = Strings.Right(rotatestring, rotatestring.Length - rotatestring.IndexOf("(") - 1)
      End If
      If rotatestring.IndexOf(")") >= 0 Then
        rotatestring = Strings.Left(rotatestring, rotatestring.IndexOf(")"))
      End If
      If (IsNumeric(rotatestring)) Then
        Rotate(CInt(rotatestring))
      End If
    End If
  End Sub

  Public Sub Rotate(ByVal r As Integer)
    Dim tf As Single
    Dim tc As Integer
    ' A clockwise turn maps pixel (x, y) to (height-1-y, x), then swaps width and height. On a
    ' 100x200 image, edges l10 t20 r30 b40 become l159 t10 r179 b30. Case 3 is the inverse and
    ' case 2 mirrors both axes. Fractions and pixels are swapped directly, with no setters and no
    ' clamping.
    r = r Mod 4
    Rotation = (Rotation + r) Mod 4
    Select Case r
      Case 1   '90 degrees, 270 counter clockwise
        tf = leftfrac
        leftfrac = 1.0 - bottomfrac
        bottomfrac = rightfrac
        rightfrac = 1.0 - topfrac
        topfrac = tf
        tc = lCoord
        Dim b As Integer = imgheight - 1
        lCoord = b - bCoord
        bCoord = rCoord
        rCoord = b - tCoord
        tCoord = tc
        tc = Me.imgheight
        Me.imgheight = Me.imgwidth
        Me.imgwidth = tc

      Case 2    '180 degrees
        tf = leftfrac
        leftfrac = 1.0 - rightfrac
        rightfrac = 1.0 - tf
        tf = topfrac
        topfrac = 1.0 - bottomfrac
        bottomfrac = 1.0 - tf
        tc = lCoord
        Dim b As Integer = imgheight - 1
        Dim c As Integer = imgwidth - 1
        lCoord = c - rCoord
        rCoord = c - tc
        tc = tCoord
        tCoord = b - bCoord
        bCoord = b - tc

      Case 3   '270 degrees, 90 degrees counter clockwise
        tf = leftfrac
        leftfrac = topfrac
        topfrac = 1.0 - rightfrac
        rightfrac = bottomfrac
        bottomfrac = 1.0 - tf
        tc = lCoord
        Dim b As Integer = imgwidth - 1
        lCoord = tCoord
        tCoord = b - rCoord
        rCoord = bCoord
        bCoord = b - tc
        tc = Me.imgheight
        Me.imgheight = Me.imgwidth
        Me.imgwidth = tc
    End Select
  End Sub

  Public Sub RotateClockwise()
    Rotate(1)
  End Sub

  Public Sub RotateCounterClockwise()
    Rotate(3)
  End Sub

  ''' <summary>
  ''' Fields are copied directly, so nothing is clamped again; the copy then turns by 4 - Rotation,
  ''' so Rotation 1 leads to Rotate(3) and the copy ends at Rotation 0.
  ''' </summary>
  Public Function UnRotatedFace() As Face
    Dim result As New Face
    result.leftfrac = Me.leftfrac
    result.topfrac = Me.topfrac
    result.rightfrac = Me.rightfrac
    result.bottomfrac = Me.bottomfrac
    result.who = Me.who
    result.lCoord = Me.lCoord
    result.tCoord = Me.tCoord
    result.rCoord = Me.rCoord
    result.bCoord = Me.bCoord
    result.imgwidth = Me.imgwidth
    result.imgheight = Me.imgheight
    result.Rotation = Me.Rotation
    result.Rotate(4 - Me.Rotation)
    Return result
  End Function
  
  ''' <summary>
  ''' fraction = pixel / size; nothing changes while either size is zero.
  ''' </summary>
  Public Sub RecalculateFractions()
    If imgheight > 0 And imgwidth > 0 Then
      leftfrac = CSng(lCoord / imgwidth)
      topfrac = CSng(tCoord / imgheight)
      rightfrac = CSng(rCoord / imgwidth)
      bottomfrac = CSng(bCoord / imgheight)
    End If
  End Sub

  ''' <summary>
  ''' CInt rounds half to even, unlike the Fix used in the setters, so 2.5 becomes 2. Right and
  ''' bottom are clamped to size-1 and left and top to 0.
  ''' </summary>
  Public Sub SetCoordinates(ByVal newimagewidth As Integer, ByVal newimageheight As Integer)
    imgwidth = newimagewidth
    imgheight = newimageheight
    lCoord = CInt(imgwidth * leftfrac)
    If lCoord < 0 Then lCoord = 0
    rCoord = CInt(imgwidth * rightfrac)
    If rCoord >= imgwidth Then rCoord = imgwidth - 1
    tCoord = CInt(imgheight * topfrac)
    If tCoord < 0 Then tCoord = 0
    bCoord = CInt(imgheight * bottomfrac)
    If bCoord >= imgheight Then bCoord = imgheight - 1
  End Sub

  Public Sub SetCoordinatesWithPicasaXmpData(ByVal centerx As Double, ByVal centery As Double, ByVal facewidth As Double, ByVal faceheight As Double)
    Dim tempC As Double
    Dim tempF As Double
    ' The input is a centre and a size as fractions. For width 1000, centre 0.5 and size 0.2 give
    ' tempC 500 and tempF 100, so left is 400 and right 600, clamped to 0..width-1.
    tempC = centerx * imgwidth
    tempF = facewidth * imgwidth / 2
    lCoord = CInt(If(tempC - tempF < 0, 0, tempC - tempF))
    rCoord = CInt(If(tempC + tempF >= imgwidth, imgwidth - 1, tempC + tempF))
    tempC = centery * imgheight
    tempF = faceheight * imgheight / 2
    tCoord = CInt(If(tempC - tempF < 0, 0, tempC - tempF))
    bCoord = CInt(If(tempC + tempF >= imgheight, imgheight - 1, tempC + tempF))
    RecalculateFractions()
  End Sub

  Public Sub SetCoordinatesWithMicrosoftXmpData(ByVal width As Integer, ByVal height As Integer)
    Dim tempf As Double
    Dim templ As Double

    imgwidth = width
    imgheight = height
    ' Here rightfrac and bottomfrac are read as width and height fractions: leftfrac 0.1 and
    ' rightfrac 0.2 on width 1000 give l100 and r300. Edges clamp to the size itself, and
    ' RecalculateFractions then turns them back into edge fractions.
    templ = rightfrac * imgwidth
    lCoord = CInt(leftfrac * imgwidth)
    rCoord = CInt(If(lCoord + templ >= imgwidth, imgwidth, lCoord + templ))
    tempf = bottomfrac * imgheight
    tCoord = CInt(topfrac * imgheight)
    bCoord = CInt(If(tCoord + tempf >= imgheight, imgheight, tCoord + tempf))
    RecalculateFractions()
  End Sub

End Class
