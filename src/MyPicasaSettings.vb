Public Class MyPicasaSettings
    ''' <summary>
    ''' The folder under local application data may not exist yet; WriteAppSettings creates it
    ''' before the first write.
    ''' </summary>
    Private Shared filename As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "\MyImageTools\MyPicasaSettings.settings")
    Private Shared DefaultContactsLocation As String = "Google\Picasa2\contacts\contacts.xml"
    ''' <summary>
    ''' Ends with a separator because it names a folder, while the contacts default names a file.
    ''' </summary>
    Private Shared DefaultDbaseLocation As String = "Google\Picasa2\db3\"
    Public Shared PathToContacts As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "\", DefaultContactsLocation)
    Public Shared DbasePath As String = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "\", DefaultDbaseLocation)

    ' Contact xml File
    Public Shared IdTag As String = "id"
    Public Shared NameTag As String = "name"
    Public Shared NickNameTag As String = "display"
    Public Shared ModifiedTag As String = "modified_time"
    Public Shared SyncTag As String = "sync_enabled"
    Public Shared LocalTag As String = "local_contact"
    Public Shared FaceTag As String = "rect64("

    ' Picasa INI File
    Public Shared PicasaINIFilename As String = ".picasa.ini"
    Public Shared INIFaceTagName As String = "faces"
    Public Shared INICropTagName As String = "crop"
    Public Shared INIRotateTagName As String = "rotate"
    Public Shared INIFaceTagValue As String = "rect64("
    Public Shared INIStarTagName As String = "star"
    Public Shared INIStarTrueValue As String = "yes"
    Public Shared INIBackupHashTagName As String = "backuphash"

    ''' <summary>
    ''' Constructing an instance resets the shared values, discarding anything ReadAppSettings has
    ''' loaded.
    ''' </summary>
    Public Sub New()
        ResetDefaultValues()
    End Sub

    ' Only plain strings are stored in the settings file; refuse any other type
    Private Class StringOnlyBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Throws for every type the formatter asks it to resolve; the exception reaches the Catch
        ''' in ReadAppSettings, which restores the defaults.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

    ' Read the app settings file and set the properties that were read in
    Public Shared Sub ReadAppSettings()
        Dim myIniFile As New System.IO.FileInfo(filename)
        If myIniFile.Exists() Then
            Dim myStream As System.IO.Stream = Nothing
            Try
                ' Open the file
                myStream = System.IO.File.Open(filename, System.IO.FileMode.Open)
                Dim myBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                myBinaryFormatter.Binder = New StringOnlyBinder()
                ' Values are read in exactly the order WriteAppSettings writes them, with no count
                ' or names stored. Adding, removing or reordering a field must be done in both
                ' places and in ResetDefaultValues. A shorter file with fewer values fails at the
                ' end of the stream and resets every field. Deserialize returns Object, so each
                ' assignment relies on implicit conversion to String.
                PathToContacts = myBinaryFormatter.Deserialize(myStream)
                DbasePath = myBinaryFormatter.Deserialize(myStream)
                IdTag = myBinaryFormatter.Deserialize(myStream)
                NameTag = myBinaryFormatter.Deserialize(myStream)
                NickNameTag = myBinaryFormatter.Deserialize(myStream)
                ModifiedTag = myBinaryFormatter.Deserialize(myStream)
                SyncTag = myBinaryFormatter.Deserialize(myStream)
                LocalTag = myBinaryFormatter.Deserialize(myStream)
                FaceTag = myBinaryFormatter.Deserialize(myStream)
                PicasaINIFilename = myBinaryFormatter.Deserialize(myStream)
                INIFaceTagName = myBinaryFormatter.Deserialize(myStream)
                INICropTagName = myBinaryFormatter.Deserialize(myStream)
                INIRotateTagName = myBinaryFormatter.Deserialize(myStream)
                INIFaceTagValue = myBinaryFormatter.Deserialize(myStream)
                INIStarTagName = myBinaryFormatter.Deserialize(myStream)
                INIStarTrueValue = myBinaryFormatter.Deserialize(myStream)
                INIBackupHashTagName = myBinaryFormatter.Deserialize(myStream)

                ' Done reading the data, close the file
                myStream.Close()
            Catch ex As exception
                ' Notify the user that the settings file could not be read
                Dim myMsgBox As New MyMessageBox("Could not read the file " & filename, My.Application.Info.ProductName, MsgBoxStyle.Exclamation)
                ' At least one open form is needed to own the dialog.
                myMsgBox.ShowDialog(My.Application.OpenForms(0))
                ' Make sure the stream is closed
                If myStream IsNot Nothing Then
                    ' Close before resetting so the file is not left open after a failed read.
                    myStream.Close()
                End If
                ' In case of error, reset the data to defaults
                ResetDefaultValues()
            End Try
        Else
            ' If the file doesn't exist, set the data to defaults
            ResetDefaultValues()
        End If

    End Sub

    ' Write the app settings to a file
    Public Shared Sub WriteAppSettings()
        ' keep the new stream with the right scope
        Dim myStream As System.IO.Stream = Nothing
        Try
            ' Be sure to account for non-existent folders
            Dim myDirectory As System.IO.FileInfo = New System.IO.FileInfo(filename)
            ' File.Open does not create missing folders, so the folder is created first.
            If (Not myDirectory.Directory.Exists) Then
                System.IO.Directory.CreateDirectory(myDirectory.DirectoryName)
            End If

            ' Open the file
            myStream = System.IO.File.Open(filename, System.IO.FileMode.Create)
            ' Create a binary formatter that we will use
            Dim myBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            ' FileMode.Create has already emptied the file. If a later write fails, the error is
            ' shown and the partial file fails on the next read, which falls back to defaults.
            myBinaryFormatter.Serialize(myStream, PathToContacts)
            myBinaryFormatter.Serialize(myStream, DbasePath)
            myBinaryFormatter.Serialize(myStream, IdTag)
            myBinaryFormatter.Serialize(myStream, NameTag)
            myBinaryFormatter.Serialize(myStream, NickNameTag)
            myBinaryFormatter.Serialize(myStream, ModifiedTag)
            myBinaryFormatter.Serialize(myStream, SyncTag)
            myBinaryFormatter.Serialize(myStream, LocalTag)
            myBinaryFormatter.Serialize(myStream, FaceTag)
            myBinaryFormatter.Serialize(myStream, PicasaINIFilename)
            myBinaryFormatter.Serialize(myStream, INIFaceTagName)
            myBinaryFormatter.Serialize(myStream, INICropTagName)
            myBinaryFormatter.Serialize(myStream, INIRotateTagName)
            myBinaryFormatter.Serialize(myStream, INIFaceTagValue)
            myBinaryFormatter.Serialize(myStream, INIStarTagName)
            myBinaryFormatter.Serialize(myStream, INIStarTrueValue)
            myBinaryFormatter.Serialize(myStream, INIBackupHashTagName)

            ' Done writing the data, close the file
            myStream.Close()
        Catch ex As exception
            MsgBox("Could not write the file " & filename, MsgBoxStyle.Exclamation)
            ' Make sure the stream is closed
            If myStream IsNot Nothing Then
                ' The values in memory stay as they are.
                myStream.Close()
            End If
        End Try
    End Sub

    ' If we can't find the settings or any are corrupted, set them to defaults
    Public Shared Sub ResetDefaultValues()
        ' Must assign every field that is read and written above, with the same values as the
        ' field initializers, so a reset matches a fresh start.
        PathToContacts = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & DefaultContactsLocation
        DbasePath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & DefaultDbaseLocation
        IdTag = "id"
        NameTag = "name"
        NickNameTag = "display"
        ModifiedTag = "modified_time"
        SyncTag = "sync_enabled"
        LocalTag = "local_contact"
        FaceTag = "rect64("

        ' Picasa INI File
        PicasaINIFilename = ".picasa.ini"
        INIFaceTagName = "faces"
        INICropTagName = "crop"
        INIRotateTagName = "rotate"
        INIFaceTagValue = "rect64("
        INIStarTagName = "star"
        INIStarTrueValue = "yes"
        INIBackupHashTagName = "backuphash"
    End Sub

    Public Shared Sub ResetPathToContacts()
        PathToContacts = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & DefaultContactsLocation
    End Sub

    ''' <summary>
    ''' Always recomputed from the default location, so it is unaffected by changes to
    ''' PathToContacts.
    ''' </summary>
    Public Shared ReadOnly Property DefaultPathToContacts() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & DefaultContactsLocation
        End Get
    End Property

    Public Shared Sub ResetDbasePath()
        DbasePath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & DefaultDbaseLocation
    End Sub

    Public Shared ReadOnly Property DefaultDbasePath() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\" & DefaultDbaseLocation
        End Get
    End Property

End Class
