Imports System.IO
Imports Xunit

''' <summary>Jobs I1 and I2: the install helper run as its users run it, in a folder of its own.</summary>
Public Class InstallHelperTests

    ''' <summary>
    ''' The helper's tool folder, looked for directly inside the test's application folder.
    ''' </summary>
    Private Const ToolFolder As String = "【ゆうプリR　ツールファイル一式】"

    ''' <summary>
    ''' Each test gets its own new temp folder that holds only a copy of the helper, so a run never
    ''' sees a tool folder or shortcuts left by another test.
    ''' </summary>
    Private Shared Function NewAppFolder() As String
        Dim appDir = Path.Combine(Path.GetTempPath(), "inst_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(appDir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "InstallYprWrapper.exe"), Path.Combine(appDir, "InstallYprWrapper.exe"))
        Return appDir
    End Function

    Private Shared Sub Start(appDir As String, arg As String)
        ' The helper path is quoted because it is a temp path that may contain spaces; arg is
        ' appended as is, and an empty arg means a plain install run.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(appDir, "InstallYprWrapper.exe") & """ " & arg)
        psi.UseShellExecute = False
        ' HOME is the same folder, so anything the helper puts under the home directory, such as
        ' the Desktop folder under mono, also stays inside the test folder.
        psi.EnvironmentVariables("HOME") = appDir
        Using p = Process.Start(psi)
            ' The test fails if the helper is still running after 60 seconds; its exit code is not
            ' checked.
            Assert.True(p.WaitForExit(60000))
        End Using
    End Sub

    <Fact>
    Public Sub InstallCreatesToolFolder()
        Dim appDir = NewAppFolder()
        Start(appDir, "")
        Assert.True(Directory.Exists(Path.Combine(appDir, ToolFolder)))
    End Sub

    <Fact>
    Public Sub RemoveDeletesShortcutsAndToolFolder()
        Dim appDir = NewAppFolder()
        Dim toolDir = Path.Combine(appDir, ToolFolder)
        ' Seeds both shortcuts so the uninstall run has a tool folder and a desktop shortcut to
        ' remove.
        Directory.CreateDirectory(toolDir)
        File.WriteAllText(Path.Combine(toolDir, "最適化ツール.lnk"), "")
        Dim desktop = Path.Combine(appDir, "Desktop")
        Directory.CreateDirectory(desktop)
        File.WriteAllText(Path.Combine(desktop, "ゆうパックプリントR.lnk"), "")
        Start(appDir, "/uninstall")
        Assert.False(Directory.Exists(toolDir))
        Assert.False(File.Exists(Path.Combine(desktop, "ゆうパックプリントR.lnk")))
    End Sub

End Class
