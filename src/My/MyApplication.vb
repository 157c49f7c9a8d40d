' Application events that record in the per-user registry the folder the program runs from, and
' pass a later launch's arguments to the running instance.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ' Nothing comes back when the key or value is absent, which marks a first run.
            Dim exePath As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\ElvaVik\" + My.Application.Info.ProductName, "exe_path", Nothing))
            If exePath Is Nothing Then
                My.Computer.Registry.CurrentUser.CreateSubKey("Software\ElvaVik\" + My.Application.Info.ProductName).Close()
                SetExePath()
            ElseIf exePath <> My.Application.Info.DirectoryPath Then
                SetExePath()
            End If
        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            ' A later launch without arguments is ignored.
            If e.CommandLine.Count > 0 Then
                MainForm.Activate()
                My.Forms.PicturePadderForm.AddCommandLineArgsToList(e.CommandLine)
            End If
        End Sub

        Private Sub SetExePath()
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\ElvaVik\" + My.Application.Info.ProductName, "exe_path", My.Application.Info.DirectoryPath)
        End Sub

    End Class

End Namespace
