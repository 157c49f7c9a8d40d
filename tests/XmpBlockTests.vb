''' <summary>
''' Tests that XmpBlock reads face regions and the caption from a JPEG's XMP packet in the Picasa
''' and Microsoft forms, and that RemoveXmpBlocks removes the packet while keeping the picture and
''' its EXIF date. Each test writes a JPEG with a built packet into the shared Xmp folder, then
''' reads it back through XmpBlock's shared methods.
''' </summary>
Public Class XmpBlockTests

    Private ReadOnly folder As String = NewFolder("Xmp")

    ''' <summary>
    ''' Orders a face's edges as left, top, right, bottom to compare with expected arrays.
    ''' </summary>
    Private Function Coords(ByVal face As Face) As Integer()
        Return {face.LeftCoord, face.TopCoord, face.RightCoord, face.BottomCoord}
    End Function

    <Fact>
    Sub ReadsPicasaRegionsAndTheCaption()
        Dim picture As String = MakeJpeg(Path.Combine(folder, "picasa.jpg"), 600, 300, xmp:=Packet(Caption(" A day out "), PicasaRegions(600, 300, {"Ann Lee", "0.7", "0.4", "0.1", "0.2"})))
        Dim block As XmpBlock = XmpBlock.GetXmpDataBlock(picture)
        Assert.Equal(XmpBlock.XmpBlockType.Picasa, block.blockType)
        Dim face As Face = Assert.Single(block.Faces.Faces)
        Assert.Equal("Ann Lee", face.Owner)
        ' Centre 0.7 × 600 = 420 with width 60 gives 390 to 450; centre 0.4 × 300 = 120 with
        ' height 60 gives 90 to 150.
        Assert.Equal({390, 90, 450, 150}, Coords(face))
        ' Spaces around the caption are trimmed.
        Assert.Equal("A day out", XmpBlock.GetXMpCaption(picture))
        ' A picture that another program holds open for reading only is read all the same.
        Using viewer As New FileStream(picture, FileMode.Open, FileAccess.Read, FileShare.Read)
            Assert.Equal("Ann Lee", Assert.Single(XmpBlock.GetXmpDataBlock(picture).Faces.Faces).Owner)
        End Using
    End Sub

    <Fact>
    Sub ReadsMicrosoftRegionsInBothFormsAndPrefersPicasas()
        For Each attributes As Boolean In {True, False}
            ' Both forms are tried; "No Box", with an empty rectangle, must be left out.
            Dim picture As String = MakeJpeg(Path.Combine(folder, "microsoft.jpg"), 600, 300, xmp:=Packet(MicrosoftRegions(attributes, {"Bob Ray", "0.1, 0.2, 0.3, 0.4"}, {"No Box", ""})))
            Dim block As XmpBlock = XmpBlock.GetXmpDataBlock(picture)
            Assert.Equal(XmpBlock.XmpBlockType.Microsoft, block.blockType)
            Dim face As Face = Assert.Single(block.Faces.Faces)
            Assert.Equal("Bob Ray", face.Owner)
            ' The Microsoft form gives left, top, width and height: 0.1 × 600 = 60, 0.2 × 300 =
            ' 60, right (0.1 + 0.3) × 600 = 240, bottom (0.2 + 0.4) × 300 = 180.
            Assert.Equal({60, 60, 240, 180}, Coords(face))
        Next
        Dim both As String = MakeJpeg(Path.Combine(folder, "both.jpg"), 600, 300, xmp:=Packet(MicrosoftRegions(True, {"Bob Ray", "0.1, 0.2, 0.3, 0.4"}), PicasaRegions(600, 300, {"Ann Lee", "0.7", "0.4", "0.1", "0.2"})))
        ' With both forms present, only the Picasa face is read.
        Assert.Equal("Ann Lee", Assert.Single(XmpBlock.GetXmpDataBlock(both).Faces.Faces).Owner)
    End Sub

    <Fact>
    Sub RemoveXmpBlocksLeavesAValidJpegWithItsOtherSegments()
        Dim picture As String = MakeJpeg(Path.Combine(folder, "strip.jpg"), 600, 300, taken:="2020:05:17 13:45:10", xmp:=Packet(PicasaRegions(600, 300, {"Ann Lee", "0.7", "0.4", "0.1", "0.2"})))
        Dim size As Long = New FileInfo(picture).Length
        XmpBlock.RemoveXmpBlocks(picture)
        Assert.Null(XmpBlock.GetXmpDataBlock(picture))
        Assert.True(New FileInfo(picture).Length < size)
        Using stripped As New Bitmap(picture)
            Assert.Equal(New Size(600, 300), stripped.Size)
            ' Tag 36867 is EXIF DateTimeOriginal; its ASCII value ends in a NUL, which is trimmed.
            Assert.Equal("2020:05:17 13:45:10", Text.Encoding.ASCII.GetString(stripped.GetPropertyItem(36867).Value).TrimEnd(ChrW(0)))
        End Using
    End Sub

End Class
