''' <summary>
''' Checks FaceList on Picasa face strings and on a picture's .picasa.ini entry, where each face is
''' first moved into the crop and then turned by the rotation.
''' </summary>
Public Class FaceListTests

    Public Sub New()
        MyPicasaSettings.ResetDefaultValues()
    End Sub

    <Fact>
    Sub ReadsRect64EntriesAndSkipsTheUnknownOwnerAndMalformedOnes()
        Dim list As New FaceList
        ' Only the first entry survives: the second has the FFFFFFFFFFFFFFFF owner, and the last
        ' two are malformed.
        list.ReadFaceList("rect64(4000200050006000),abc;rect64(1000100020002000),FFFFFFFFFFFFFFFF;rect64(1),x,y;box(1234),z")
        Dim face As Face = Assert.Single(list.Faces)
        Assert.Equal("abc", face.Owner)
        ' Each 16-bit hex group is a fraction of 65536: 4000 gives 0.25, 2000 gives 0.125, 5000
        ' gives 0.3125 and 6000 gives 0.375.
        Assert.Equal({0.25F, 0.125F, 0.3125F, 0.375F}, {face.Left, face.Top, face.Right, face.Bottom})
    End Sub

    <Fact>
    Sub AdjustsFacesForThePicturesCropThenItsRotation()
        Dim folder As String = NewFolder("Faces")
        Dim picture As String = MakeJpeg(Path.Combine(folder, "a.jpg"), 1000, 500)
        File.WriteAllText(Path.Combine(folder, ".picasa.ini"), "[a.jpg]" & vbCrLf & "faces=rect64(6000200080004000),abc" & vbCrLf & "crop=rect64(40000000c000ffff)" & vbCrLf)
        Dim plain As New FaceList(picture, True)
        Dim face As Face = Assert.Single(plain.Faces)
        Assert.Equal(0, plain.Rotation)
        ' The crop spans x 250 to 750 of 1000 and a height taken as 499; face x 375 to 500 becomes
        ' 0.25 to 0.5, and y 62 (truncated from 62.5) to 125 is divided by 499.
        Assert.Equal({0.25F, CSng(62 / 499), 0.5F, CSng(125 / 499)}, {face.Left, face.Top, face.Right, face.Bottom})

        File.AppendAllText(Path.Combine(folder, ".picasa.ini"), "rotate=rotate(1)" & vbCrLf)
        Dim turned As FaceList = New FaceList(picture, True)
        face = Assert.Single(turned.Faces)
        Assert.Equal(1, turned.Rotation)
        ' A quarter turn: new left is 1 minus old bottom, new top is old left.
        Assert.Equal({1 - CSng(125 / 499), 0.25F, 1 - CSng(62 / 499), 0.5F}, {face.Left, face.Top, face.Right, face.Bottom})
        Assert.Equal({374, 250, 437, 500}, {face.LeftCoord, face.TopCoord, face.RightCoord, face.BottomCoord})
    End Sub

End Class
