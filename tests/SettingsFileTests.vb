''' <summary>
''' The two settings classes without their files, and the order in which PicasaSettingsInterface
''' hands the Picasa settings over.
''' </summary>
Public Class SettingsFileTests

    Private ReadOnly data As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

    <Fact>
    Sub WithoutAFileTheDefaultsApply()
        ' With both settings files deleted, ReadAppSettings has nothing to read.
        File.Delete(Path.Combine(data, "ElvaVik", "Picture Padder.settings"))
        File.Delete(Path.Combine(data, "MyImageTools", "MyPicasaSettings.settings"))
        ' Non-default values are set first, so the asserts show that reading resets them rather
        ' than keeping them.
        MyPicturePadderSettings.LeftToRightText = "x"
        MyPicturePadderSettings.ShowFileName = True
        MyPicasaSettings.IdTag = "x"
        MyPicasaSettings.PathToContacts = "x"
        MyPicturePadderSettings.ReadAppSettings()
        MyPicasaSettings.ReadAppSettings()
        Assert.Equal("Left To Right :", MyPicturePadderSettings.LeftToRightText)
        Assert.False(MyPicturePadderSettings.ShowFileName)
        Assert.Equal(12.0F, MyPicturePadderSettings.TextFont.Size)
        Assert.Equal("id", MyPicasaSettings.IdTag)
        Assert.Equal(MyPicasaSettings.DefaultPathToContacts, MyPicasaSettings.PathToContacts)
    End Sub

    <Fact>
    Sub PicasaSettingsGoOutAndComeBackInTheSameOrder()
        MyPicasaSettings.ResetDefaultValues()
        Dim settings As MyNameList = PicasaSettingsInterface.GetPicasaSpecificSettings()
        ' The list holds 16 entries; the first two are not checked here.
        Assert.Equal({"name", "display", "id", "modified_time", "sync_enabled", "local_contact", ".picasa.ini", "faces", "crop", "star", "rotate", "backuphash", "yes", "rect64("}, settings.Skip(2))
        For i As Integer = 0 To settings.Count - 1
            ' Each value is padded with spaces, and the round trip must return it trimmed.
            settings(i) = " s" & i & " "
        Next
        PicasaSettingsInterface.SetPicasaSpecificSettings(settings)
        Assert.Equal(settings.Select(Function(s) s.Trim()), PicasaSettingsInterface.GetPicasaSpecificSettings())

        MyPicasaSettings.ResetDefaultValues()
        ' Only three entries remain; Set then replaces only indexes 0 to 2, and index 3 keeps its
        ' default "display".
        settings.RemoveRange(3, settings.Count - 3)
        PicasaSettingsInterface.SetPicasaSpecificSettings(settings)
        Assert.Equal({"s0", "s1", "s2", "display"}, PicasaSettingsInterface.GetPicasaSpecificSettings().Take(4))
    End Sub

End Class
