''' <summary>
''' IniReader over a folder's .picasa.ini, through the kernel32 profile functions (on Linux the
''' stand-in in stubs/kernel32).
''' </summary>
Public Class IniReaderTests

    Private ReadOnly folder As String = NewFolder("Ini")
    Private ReadOnly ini As String = Path.Combine(folder, ".picasa.ini")
    Private ReadOnly picture As String = Path.Combine(folder, "a.jpg")

    Public Sub New()
        MyPicasaSettings.ResetDefaultValues()
    End Sub

    <Fact>
    Sub ReadsValuesSectionsAndDefaultsIgnoringCaseAndBlanks()
        ' Section names and keys match whatever their case, and spaces around keys and values are
        ' dropped.
        File.WriteAllText(ini, "[A.JPG]" & vbCrLf & " Faces = rect64(1),2 " & vbCrLf & "rotate=rotate(3)" & vbCrLf & vbCrLf & "[b.jpg]" & vbCrLf & "STAR=Yes" & vbCrLf)
        Assert.Equal("rect64(1),2", IniReader.GetFaces(picture))
        Assert.Equal(3, IniReader.GetImageRotation(picture))
        Assert.Equal("", IniReader.GetCrop(picture))
        ' A missing section gives -1 for the rotation, while a missing key elsewhere gives the
        ' empty string.
        Assert.Equal(-1, IniReader.GetImageRotation(Path.Combine(folder, "c.jpg")))
        Assert.True(IniReader.GetStarStatus(Path.Combine(folder, "b.jpg")))
        ' The section comes back as key=value pairs, each ended by a null character, with keys in
        ' the case they were written.
        Assert.Equal("Faces=rect64(1),2" & vbNullChar & "rotate=rotate(3)" & vbNullChar, IniReader.GetIniSection(ini, "a.jpg"))
        Assert.False(IniReader.SectionIsEmpty(ini, "b.jpg"))
        Assert.True(IniReader.SectionIsEmpty(ini, "c.jpg"))
        ' A missing ini file gives an empty string rather than an error.
        Assert.Equal("", IniReader.GetIniSetting(Path.Combine(folder, "missing.ini"), "faces", "a.jpg"))
    End Sub

    <Fact>
    Sub SettersAddChangeAndDeleteKeysAndEmptySections()
        IniReader.SetFaces(picture, "rect64(1),2")
        IniReader.SetStarStatus(picture, True)
        IniReader.SetImageRotation(picture, 1)
        IniReader.SetImageRotation(picture, 2)
        ' Setting a key again replaces its value in place, and keys keep the order they were first
        ' written in.
        Assert.Equal("[a.jpg]" & vbCrLf & "faces=rect64(1),2" & vbCrLf & "star=yes" & vbCrLf & "rotate=rotate(2)" & vbCrLf, File.ReadAllText(ini))

        IniReader.SetStarStatus(picture, False)
        Assert.Equal("[a.jpg]" & vbCrLf & "faces=rect64(1),2" & vbCrLf & "rotate=rotate(2)" & vbCrLf, File.ReadAllText(ini))
        IniReader.SetFaces(picture, "")
        IniReader.SetImageRotation(picture, 0)
        ' Clearing the last keys also removes the emptied section, leaving an empty file.
        Assert.Equal("", File.ReadAllText(ini))

        ' With LF line endings, removing the contacts list drops the whole Contacts2 section, and
        ' RemoveBackupHash drops only its one key.
        File.WriteAllText(ini, "[Contacts2]" & vbLf & "1=Ann" & vbLf & "[a.jpg]" & vbLf & "backuphash=123" & vbLf & "star=yes" & vbLf)
        IniReader.RemoveContactsList(picture)
        IniReader.RemoveBackupHash(picture)
        Assert.Equal("[a.jpg]" & vbLf & "star=yes" & vbLf, File.ReadAllText(ini))
    End Sub

End Class
