' Holds the program's text and layout preferences in shared fields and saves them as a binary file
' under the user's local application data folder. ReadAppSettings and WriteAppSettings must handle
' the fields in the same order and types. Fonts and colors are stored as invariant strings through
' their type converters, the margin as a double, flags as booleans, and then two strings. When no
' file exists, reading restores the values from ResetDefaultValues. A failed read or write shows a
' message box instead of throwing. Creating an instance also resets every shared field to its
' default.
Imports System.IO

Public Class MyPicturePadderSettings

    Public Shared TextFont As Font
    Public Shared TextColor As Color
    Public Shared TextMargin As Double
    Public Shared BackgroundColor As Color
    Public Shared CenterImage As Boolean
    Public Shared ShowFileName As Boolean
    Public Shared ShowFileExtension As Boolean
    Public Shared ShowDateTaken As Boolean
    Public Shared ShowPeopleNames As Boolean
    Public Shared DateFormatString As String
    Public Shared LeftToRightText As String

    ''' <summary>
    ''' The path is built once from the local application data folder, a fixed subfolder and the
    ''' product name, so a different product name reads and writes a different file.
    ''' </summary>
    Private Shared filename As String = System.Environment.GetFolderPath( _
        System.Environment.SpecialFolder.LocalApplicationData _
        ) + "\ElvaVik\" + My.Application.Info.ProductName + ".settings"

    Public Sub New()
        ResetDefaultValues()
    End Sub

    'Read all settings from the application's settings file
    Public Shared Sub ReadAppSettings()
        Dim fi As New FileInfo(filename)
        If (fi.Exists = True) Then
            Dim SettingsFile As Stream = Nothing
            Try
                'Open settings file
                SettingsFile = File.Open(filename, FileMode.Open)

                Dim b As New BinaryReader(SettingsFile)
                'Read settings from the file
                TextFont = CType(New FontConverter().ConvertFromInvariantString(b.ReadString()), Font)
                TextColor = CType(New ColorConverter().ConvertFromInvariantString(b.ReadString()), Color)
                TextMargin = b.ReadDouble()
                BackgroundColor = CType(New ColorConverter().ConvertFromInvariantString(b.ReadString()), Color)
                CenterImage = b.ReadBoolean()
                ShowFileName = b.ReadBoolean()
                ShowFileExtension = b.ReadBoolean()
                ShowDateTaken = b.ReadBoolean()
                ShowPeopleNames = b.ReadBoolean()
                DateFormatString = b.ReadString()
                LeftToRightText = b.ReadString()

                'Close the settings file
                SettingsFile.Close()
            Catch ex As Exception
                'Did not succeed in reading the settings file
                MsgBox("Could not read the file " + filename, MsgBoxStyle.Exclamation)
                ' A failure part way through leaves earlier fields holding file values and later
                ' fields holding whatever they held before the call.
                If SettingsFile IsNot Nothing Then
                    SettingsFile.Close()
                End If
            End Try
        Else
            ' A missing file, as on first run, falls back to defaults, so the fields are usable
            ' without a saved file.
            ResetDefaultValues()
        End If
    End Sub

    'Write all settings to the application's settings file
    Public Shared Sub WriteAppSettings()
        Dim SettingsFile As Stream = Nothing
        Try
            'Create directory if it doesn't exist
            Dim fi As New FileInfo(filename)
            ' File.Open cannot create missing folders, so the directory is created before the
            ' file.
            If Not fi.Directory.Exists() Then
                System.IO.Directory.CreateDirectory(fi.DirectoryName)
            End If

            'Create the settings file
            SettingsFile = File.Open(filename, FileMode.Create)

            Dim b As New BinaryWriter(SettingsFile)
            'Write settings to the file
            b.Write(New FontConverter().ConvertToInvariantString(TextFont))
            b.Write(New ColorConverter().ConvertToInvariantString(TextColor))
            ' The margin is written as an 8-byte double to match ReadDouble.
            b.Write(TextMargin)
            b.Write(New ColorConverter().ConvertToInvariantString(BackgroundColor))
            b.Write(CenterImage)
            b.Write(ShowFileName)
            b.Write(ShowFileExtension)
            b.Write(ShowDateTaken)
            b.Write(ShowPeopleNames)
            ' BinaryWriter cannot write a Nothing string, so Nothing is stored as an empty string,
            ' and reading it back gives "" rather than Nothing.
            b.Write(If(DateFormatString, ""))
            b.Write(If(LeftToRightText, ""))
            b.Flush()

            'Close the settings file
            SettingsFile.Close()
        Catch ex As Exception
            'Did not succeed in writing the settings file
            MsgBox("Could not write the file " + filename, MsgBoxStyle.Exclamation)
            If SettingsFile IsNot Nothing Then
                SettingsFile.Close()
            End If
        End Try
    End Sub

    Public Shared Sub ResetDefaultValues()
        TextFont = New Font("Calibri", 12)
        TextColor = Color.Black
        ' Floating division gives 0.0625.
        TextMargin = 1 / 16
        BackgroundColor = Color.White
        CenterImage = False

        ShowFileName = False
        ShowFileExtension = True
        ShowDateTaken = True
        ShowPeopleNames = True
        ' Custom format: full month name, day without a leading zero, four-digit year, and a
        ' 12-hour clock with an AM/PM designator.
        DateFormatString = "MMMM d, yyyy h:mm:ss tt"
        LeftToRightText = "Left To Right :"

    End Sub

End Class
