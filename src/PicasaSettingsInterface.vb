' Moves Picasa-related settings between the shared MyPicasaSettings store and a positional
' MyNameList. GetPicasaSpecificSettings packs sixteen values in a fixed order, and
' SetPicasaSpecificSettings reads them back by the same indexes, so the two lists of assignments
' must stay in matching order. The class also exposes the contacts path with a fallback to a
' default, and a shared flag that records whether contact information has changed.
Imports System.IO

Public Class PicasaSettingsInterface
    ''' <summary>
    ''' Index 0 holds PathToContacts, index 8 PicasaINIFilename and index 15 INIFaceTagValue;
    ''' SetPicasaSpecificSettings depends on this exact layout.
    ''' </summary>
    Public Shared Function GetPicasaSpecificSettings() As MyNameList
        Dim L As New MyNameList

        L.Add(MyPicasaSettings.PathToContacts)
        L.Add(MyPicasaSettings.DbasePath)

        L.Add(MyPicasaSettings.NameTag)
        L.Add(MyPicasaSettings.NickNameTag)
        L.Add(MyPicasaSettings.IdTag)
        L.Add(MyPicasaSettings.ModifiedTag)
        L.Add(MyPicasaSettings.SyncTag)
        L.Add(MyPicasaSettings.LocalTag)

        L.Add(MyPicasaSettings.PicasaINIFilename)

        L.Add(MyPicasaSettings.INIFaceTagName)
        L.Add(MyPicasaSettings.INICropTagName)
        L.Add(MyPicasaSettings.INIStarTagName)
        L.Add(MyPicasaSettings.INIRotateTagName)
        L.Add(MyPicasaSettings.INIBackupHashTagName)
        L.Add(MyPicasaSettings.INIStarTrueValue)
        L.Add(MyPicasaSettings.INIFaceTagValue)

        Return L
    End Function
    ''' <summary>
    ''' Each entry is trimmed before it is stored. Any exception partway through, such as from a
    ''' missing entry, is caught silently, so settings assigned before the failing index stay
    ''' changed and the rest keep their old values.
    ''' </summary>
    Public Shared Sub SetPicasaSpecificSettings(ByVal settings As MyNameList)
        Try
            MyPicasaSettings.PathToContacts = settings(0).Trim
            MyPicasaSettings.DbasePath = settings(1).Trim

            MyPicasaSettings.NameTag = settings(2).Trim
            MyPicasaSettings.NickNameTag = settings(3).Trim
            MyPicasaSettings.IdTag = settings(4).Trim
            MyPicasaSettings.ModifiedTag = settings(5).Trim
            MyPicasaSettings.SyncTag = settings(6).Trim
            MyPicasaSettings.LocalTag = settings(7).Trim

            MyPicasaSettings.PicasaINIFilename = settings(8).Trim
            MyPicasaSettings.INIFaceTagName = settings(9).Trim
            MyPicasaSettings.INICropTagName = settings(10).Trim
            MyPicasaSettings.INIStarTagName = settings(11).Trim
            MyPicasaSettings.INIRotateTagName = settings(12).Trim
            MyPicasaSettings.INIBackupHashTagName = settings(13).Trim
            MyPicasaSettings.INIStarTrueValue = settings(14).Trim
            MyPicasaSettings.INIFaceTagValue = settings(15).Trim
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Property PathToContacts() As String
        Get
            Dim P As String = MyPicasaSettings.PathToContacts

            ' A stored path that names no existing file makes the getter return the default path
            ' instead, while the stored value is left unchanged.
            If Not File.Exists(P) Then
                P = MyPicasaSettings.DefaultPathToContacts
            End If

            Return P
        End Get
        Set(ByVal value As String)
            MyPicasaSettings.PathToContacts = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' A shared backing field that starts as False and keeps its value for the whole process until
    ''' it is set through ContactsInfoHasChanged.
    ''' </summary>
    Private Shared ContactsChanged As Boolean
    Public Shared Property ContactsInfoHasChanged() As Boolean
        Get
            Return ContactsChanged
        End Get
        Set(ByVal value As Boolean)
            ContactsChanged = value
        End Set
    End Property
End Class ' PicasaSettingsInterface
