Public Class UninstallTests

    ' Runs the built uninstaller from a stand-in install folder, as a user starts it, with a home
    ' of its own; its closing message waits for OK, so the process is ended after the check.
    <Fact>
    Public Sub RemovesTheInstallFolderAndTheDesktopShortcut()
        Dim installFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(installFolder, "data"))
        IO.File.WriteAllText(IO.Path.Combine(installFolder, "data", "settings.txt"), "x")
        IO.Directory.CreateDirectory(IO.Path.Combine(home, "Desktop"))
        Dim shortcut As String = IO.Path.Combine(home, "Desktop", "業務資料傳輸系統.lnk")
        IO.File.WriteAllText(shortcut, "")
        Dim exe As String = IO.Path.Combine(installFolder, "NPunInstall.exe")
        IO.File.Copy(GetType(Global.NPunInstall.NPuninstall).Assembly.Location, exe)

        Dim start As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
        start.EnvironmentVariables("HOME") = home
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Using uninstall As Process = Process.Start(start)
            Try
                Dim deadline As Date = Date.Now.AddSeconds(60)
                Do While (IO.Directory.Exists(installFolder) OrElse IO.File.Exists(shortcut)) AndAlso Date.Now < deadline
                    Threading.Thread.Sleep(200)
                Loop
                Assert.False(IO.Directory.Exists(installFolder))
                Assert.False(IO.File.Exists(shortcut))
            Finally
                If Not uninstall.HasExited Then uninstall.Kill()
                IO.Directory.Delete(home, True)
            End Try
        End Using
    End Sub

End Class
