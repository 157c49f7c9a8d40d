''' <summary>
''' Reads and writes Windows INI files through the ANSI kernel32 profile functions, and on top of
''' them keeps per-image entries in a settings file that sits in each image's own folder. Every
''' image helper builds the INI path from the image's directory plus
''' MyPicasaSettings.PicasaINIFilename, uses the bare file name as the section, and then calls
''' GetIniSetting or WriteIniSetting. Every section name gets the same bracket swap before it
''' reaches the API, so readers and writers address the same section. Setters read the current value
''' first and write only on change. Clearing a value deletes its key and then, if nothing is left,
''' the whole section.
''' </summary>
Public Class IniReader
    ''' <summary>
    ''' Size in characters of the space-filled buffer each read passes to the API. A longer reply is
    ''' cut to fit, and for a section read the API then reports the buffer size minus two.
    ''' </summary>
    Private Const buffersize As Integer = 65536
    Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias _
    "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer
    ' Key and value go in as plain strings that are not copied back, so either may be Nothing.
    Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias _
    "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, _
    ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Fills the buffer with the section's key=value lines, each ended by a null character, and
    ''' returns the count of characters copied without the final null.
    ''' </summary>
    Declare Function GetPrivateProfileSection Lib "kernel32.dll" Alias _
    "GetPrivateProfileSectionA" (ByVal lpApplicationName As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Replaces all keys of a section with the given text. The first parameter receives the section
    ''' name and the second the section text, as WriteIniSection passes them.
    ''' </summary>
    Declare Function WritePrivateProfileSection Lib "kernel32.dll" Alias _
    "WritePrivateProfileSectionA" (ByVal lpString As String, _
    ByVal lpReturnedString As String, _
    ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Reports True when the section has no key lines or does not exist, and the setters use this
    ''' to decide whether to delete the section header. If the call throws it reports False, so
    ''' callers leave the section in place.
    ''' </summary>
    Public Shared Function SectionIsEmpty(ByVal filename As String, ByVal sectionname As String) As Boolean
        Dim ret As Integer
        Dim temp As String = Space(buffersize)
        ' Example: section "img[1].jpg" is looked up as "img(1).jpg", the same name the writers
        ' use.
        sectionname = sectionname.Replace("[", "(")
        sectionname = sectionname.Replace("]", ")")
        Try
            ret = GetPrivateProfileSection(sectionname, temp, buffersize, filename)
            If ret > 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the value of one key, or "" when the key, section or file is missing or the call
    ''' throws. The section defaults to "settings". The argument order differs from WriteIniSetting,
    ''' which takes the section first and the file last.
    ''' </summary>
    Public Shared Function GetIniSetting(ByVal filename As String, ByVal keyname As String, Optional ByVal sectionname As String = "settings") As String
        Dim ret As Integer
        Dim temp As String = Space(buffersize)
        ' Change "[" and "]" in sectionname to "(" and ")", or the ini file INotepad will not like it.
        sectionname = sectionname.Replace("[", "(")
        sectionname = sectionname.Replace("]", ")")
        Try
            ret = GetPrivateProfileString(sectionname, keyname, "", temp, buffersize, filename)
            If ret > 0 Then
                ' ret is the number of characters the API copied, so Left drops the trailing
                ' spaces and null left over from the pre-filled buffer.
                temp = Left(temp, ret)
            Else
                temp = ""
            End If
        Catch ex As Exception
            temp = ""
        End Try
        Return temp
    End Function

    ''' <summary>
    ''' Returns the raw section text: key=value lines separated by null characters, or "" when the
    ''' section is empty or the call fails.
    ''' </summary>
    Public Shared Function GetIniSection(ByVal filename As String, ByVal sectionname As String) As String
        Dim ret As Integer
        Dim temp As String = Space(buffersize)
        ' Change "[" and "]" in sectionname to "(" and ")", or the ini file INotepad will not like it.
        sectionname = sectionname.Replace("[", "(")
        sectionname = sectionname.Replace("]", ")")
        Try
            ret = GetPrivateProfileSection(sectionname, temp, buffersize, filename)
            If ret > 0 Then
                temp = Left(temp, ret)
            Else
                temp = ""
            End If
        Catch ex As Exception
            temp = ""
        End Try
        Return temp
    End Function

    ''' <summary>
    ''' Overwrites the whole section with sectiontext, which the API expects as null-separated
    ''' key=value lines. Returns the API result, nonzero on success. Unlike the readers, it does not
    ''' catch exceptions.
    ''' </summary>
    Public Shared Function WriteIniSection(ByVal filename As String, ByVal sectionname As String, ByVal sectiontext As String) As Integer
        Dim ret As Integer
        sectionname = sectionname.Replace("[", "(")
        sectionname = sectionname.Replace("]", ")")
        ret = WritePrivateProfileSection(sectionname, sectiontext, filename)
        Return ret
    End Function

    ''' <summary>
    ''' Sets one key. A Nothing value deletes the key, and a Nothing keyname deletes the whole
    ''' section, which is how the helpers below clear entries. Returns nonzero on success.
    ''' </summary>
    Public Shared Function WriteIniSetting(ByVal sectionname As String, ByVal keyname As String, ByVal value As String, ByVal filename As String) As Integer
        Dim ret As Integer
        ' Change "[" and "]" in sectionname to "(" and ")", or the ini file INotepad will not like it.
        sectionname = sectionname.Replace("[", "(")
        sectionname = sectionname.Replace("]", ")")
        ret = WritePrivateProfileString(sectionname, keyname, value, filename)
        Return ret
    End Function

    Public Shared Function GetStarStatus(ByVal filename As String) As Boolean
        Dim fi As New System.IO.FileInfo(filename)
        ' Example: for C:\pics\a.jpg the INI file is C:\pics\ followed by PicasaINIFilename, and
        ' the section is a.jpg.
        Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
        Dim starflag As String = GetIniSetting(inifilename, MyPicasaSettings.INIStarTagName, fi.Name)
        ' The comparison ignores case, so a stored value that differs from INIStarTrueValue only
        ' in case still counts as starred; a missing key gives "" and so False.
        If starflag.ToLower = MyPicasaSettings.INIStarTrueValue.ToLower Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes only when the wanted state differs from the stored one. Setting the star writes
    ''' INIStarTrueValue. Clearing it deletes the key and, if the section is then empty, the section
    ''' too, so no bare header is left behind.
    ''' </summary>
    Public Shared Sub SetStarStatus(ByVal filename As String, ByVal hasstar As Boolean)
        Dim oldstatus As Boolean = GetStarStatus(filename)
        If hasstar <> oldstatus Then
            Dim fi As New System.IO.FileInfo(filename)
            Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
            If hasstar Then
                WriteIniSetting(fi.Name, MyPicasaSettings.INIStarTagName, MyPicasaSettings.INIStarTrueValue, inifilename)
            Else
                WriteIniSetting(fi.Name, MyPicasaSettings.INIStarTagName, Nothing, inifilename)
                If SectionIsEmpty(inifilename, fi.Name) Then
                    WriteIniSetting(fi.Name, Nothing, Nothing, inifilename)
                End If
            End If
        End If
    End Sub

    Public Shared Function GetImageRotation(ByVal filename As String) As Integer
        ' Return rotation degrees if it exist, else return -1
        Dim fi As New System.IO.FileInfo(filename)
        Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
        Dim str As String = GetIniSetting(inifilename, MyPicasaSettings.INIRotateTagName, fi.Name)
        If str <> "" Then
            ' Worked example: "rotate(3)" has "(" at index 6 and length 9, so Right keeps 9-6-1=2
            ' characters, "3)". Left then keeps everything before ")" at index 1, giving "3".
            str = Right(str, str.Length - str.IndexOf("(") - 1)
            str = Left(str, str.IndexOf(")"))
            ' Text between the brackets that is not numeric falls through to -1.
            If IsNumeric(str) Then
                Return CInt(str)
            End If
        End If
        Return -1
    End Function

    Public Shared Sub SetImageRotation(ByVal filename As String, ByVal rotation As Integer)
        Dim oldrotation As Integer = GetImageRotation(filename)
        ' With no stored rotation the old value is -1, so passing 0 still takes the removal path.
        ' That deletes nothing but may drop an already empty section.
        If rotation <> oldrotation Then
            Dim fi As New System.IO.FileInfo(filename)
            Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
            ' Only positive values are stored; 0 and negative values clear the entry.
            If rotation > 0 Then
                WriteIniSetting(fi.Name, MyPicasaSettings.INIRotateTagName, "rotate(" & rotation & ")", inifilename)
            Else
                WriteIniSetting(fi.Name, MyPicasaSettings.INIRotateTagName, Nothing, inifilename)
                If SectionIsEmpty(inifilename, fi.Name) Then
                    WriteIniSetting(fi.Name, Nothing, Nothing, inifilename)
                End If
            End If
        End If
    End Sub

    Public Shared Sub RemoveBackupHash(ByVal filename As String)
        ' This will NOT delete the backup file
        Dim backupexist As String
        Dim fi As New System.IO.FileInfo(filename)
        Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
        backupexist = GetIniSetting(inifilename, MyPicasaSettings.INIBackupHashTagName, fi.Name)
        ' Acts only when a hash is stored, so an image with no entry leaves the file untouched.
        If backupexist <> "" Then
            WriteIniSetting(fi.Name, MyPicasaSettings.INIBackupHashTagName, Nothing, inifilename)
            If SectionIsEmpty(inifilename, fi.Name) Then
                WriteIniSetting(fi.Name, Nothing, Nothing, inifilename)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the stored face list text unparsed, or "" when there is none.
    ''' </summary>
    Public Shared Function GetFaces(ByVal filename As String) As String
        Dim fi As New System.IO.FileInfo(filename)
        Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
        Return GetIniSetting(inifilename, MyPicasaSettings.INIFaceTagName, fi.Name)
    End Function

    Public Shared Sub SetFaces(ByVal filename As String, ByVal facelist As String)
        Dim oldfacelist As String = GetFaces(filename)         ' old face list
        If facelist <> oldfacelist Then
            Dim fi As New System.IO.FileInfo(filename)
            Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
            ' An empty list removes the entry rather than being stored as an empty value.
            If facelist <> "" Then
                WriteIniSetting(fi.Name, MyPicasaSettings.INIFaceTagName, facelist, inifilename)
            Else
                WriteIniSetting(fi.Name, MyPicasaSettings.INIFaceTagName, Nothing, inifilename)
                If SectionIsEmpty(inifilename, fi.Name) Then
                    WriteIniSetting(fi.Name, Nothing, Nothing, inifilename)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the stored crop text unparsed, or "" when absent.
    ''' </summary>
    Public Shared Function GetCrop(ByVal filename As String) As String
        Dim fi As New System.IO.FileInfo(filename)
        Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
        Return GetIniSetting(inifilename, MyPicasaSettings.INICropTagName, fi.Name)
    End Function

    Public Shared Sub RemoveContactsList(ByVal filename As String)
        Dim fi As New System.IO.FileInfo(filename)
        Dim inifilename As String = fi.DirectoryName & "\" & MyPicasaSettings.PicasaINIFilename
        ' The image name only locates the folder. The whole Contacts2 section of that folder's INI
        ' file is deleted, whichever images it concerns.
        WriteIniSetting("Contacts2", Nothing, Nothing, inifilename)
    End Sub

End Class
