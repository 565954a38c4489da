''' <summary>
''' On load, the form runs the uninstall without being shown: it waits until no NPsetup process is
''' running, then deletes the install folder named by the saved InstallPath setting, the desktop
''' shortcut, and the program and uninstall shortcuts in the company Start-menu folder. It then
''' reports full or partial removal and ends the application.
''' </summary>
Public Class NPuninstall

    Const company As String = "\範例公司"
    Const systemTitle As String = "業務資料傳輸系統"
    Const UnInstallLink As String = "\解除安裝-業務資料傳輸系統"
    Const NPsetup As String = "NPsetup"

    Private Sub NPuninstall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim installPath As String, timeSleep As Integer = 0
        Dim setupProcesses() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName(NPsetup)
        ' The deletions below start only after GetProcessesByName finds no NPsetup process, and
        ' the list is refreshed once per second.
        Do While setupProcesses.Length > 0
            System.Threading.Thread.Sleep(1000)
            setupProcesses = System.Diagnostics.Process.GetProcessesByName(NPsetup)
            timeSleep += 1
            ' After 11 one-second waits with a process still listed, the first one is killed and
            ' the count restarts; if the refreshed list is empty, the index error is swallowed.
            If timeSleep > 10 Then
                Try
                    setupProcesses(0).Kill()
                Catch ex As Exception
                End Try
                timeSleep = 0
            End If
        Loop
        ' Falls back to the running program's own folder when the setting is absent.
        installPath = GetSetting("PRSB", "main", "InstallPath", Application.StartupPath)
        Try
            If System.IO.Directory.Exists(installPath) Then
                System.IO.Directory.Delete(installPath, True)
            End If
        Catch ex As Exception
        End Try
        Try
            ' A second pass removes the folder if the recursive delete left no files in it; if the
            ' folder is already gone, GetFiles throws and the error is ignored.
            If System.IO.Directory.GetFiles(installPath, "*").Length = 0 Then
                System.IO.Directory.Delete(installPath)
            End If
        Catch ex As Exception

        End Try
        Dim linkPath As String, startMenuPath As String
        linkPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop) & "\業務資料傳輸系統.lnk"
        Try
            If System.IO.File.Exists(linkPath) Then
                System.IO.File.Delete(linkPath)
            End If
        Catch ex As Exception
        End Try
        startMenuPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.StartMenu) & company
        Try
            If System.IO.Directory.Exists(startMenuPath) Then
                linkPath = startMenuPath & "\業務資料傳輸系統.lnk"
                If System.IO.File.Exists(linkPath) Then
                    System.IO.File.Delete(linkPath)
                End If
                linkPath = startMenuPath & UnInstallLink & ".lnk"
                Try
                    If System.IO.File.Exists(linkPath) Then
                        System.IO.File.Delete(linkPath)
                    End If
                Catch ex As Exception
                End Try
                Try
                    ' The company folder is removed only when no files remain in it.
                    If System.IO.Directory.GetFiles(startMenuPath, "*").Length = 0 Then
                        System.IO.Directory.Delete(startMenuPath, True)
                    End If
                Catch ex As Exception
                End Try
            End If
            ' Throwing sends control to the partial-removal message whenever the install folder
            ' still exists.
            If System.IO.Directory.Exists(installPath) Then Throw New System.IO.IOException(installPath)
            MsgBox("系統已解除安裝！", MsgBoxStyle.Information, systemTitle)
        Catch ex As Exception
            ' Shown when the install folder remains, or when the Start-menu lookup itself throws.
            ' Errors from the inner deletes are swallowed.
            MsgBox("系統已解除安裝，但無法完全移除程式或資料！", MsgBoxStyle.Information, systemTitle)
        End Try

        ' End stops the process right after the message, so the form never appears.
        Me.Dispose()
        End
    End Sub
End Class
