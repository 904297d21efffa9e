' Installs or removes the desktop and tool-folder shortcuts for the application in the
' executable's own folder, then opens a manual. Main builds every path from that directory. With a
' command-line argument it deletes the shortcuts and the tool folder and stops. Otherwise it
' writes shortcuts through CreateShortcut and launches the manual if it is present. CreateShortcut
' drives the Shell link COM object through the interface declarations below, and Main swallows
' every exception, so a failing step silently skips all later steps.
Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms

Module Module1

    ''' <summary>
    ''' The Shell link COM object is created on this thread, so the thread runs as a single-threaded
    ''' apartment.
    ''' </summary>
    <STAThread()>
    Sub Main()
        Try
            Dim d = System.Reflection.Assembly.GetExecutingAssembly().Location
            Dim appDir As String = Path.GetDirectoryName(d)

            ' If no directory can be derived, nothing is installed or removed, and Exit Try jumps
            ' straight to the shutdown calls.
            If String.IsNullOrEmpty(appDir) Then Exit Try
            ' Path.Combine gives the same paths with or without the trailing separator, so this
            ' only changes the working-directory strings passed to the shortcuts.
            If Not appDir.EndsWith("\") Then appDir &= "\"

            '===== ショートカット作成 =====
            ' パスの定義
            Dim publicDesktop As String = "C:\Users\Public\Desktop"
            Dim userDesktop As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            Dim shortcutNPub As String = Path.Combine(publicDesktop, "ゆうパックプリントR.lnk")
            Dim shortcutNUser As String = Path.Combine(userDesktop, "ゆうパックプリントR.lnk")
            Dim cascapYupackTool As String = Path.Combine(appDir, "420107K01P01V01.exe")
            Dim imageDir As String = Path.Combine(appDir, "image")
            Dim iconPath As String = Path.Combine(imageDir, "YupackPrintR.ico")

            Dim shortcutToolDir As String = Path.Combine(appDir, "【ゆうプリR　ツールファイル一式】")
            Dim shortcutFileDAOTool As String = Path.Combine(shortcutToolDir, "DAO360ツール.lnk")
            Dim shortcutFileRecover As String = Path.Combine(shortcutToolDir, "ゆうプリRリカバリーツール.lnk")
            Dim shortcutFileForceTool As String = Path.Combine(shortcutToolDir, "最適化ツール.lnk")
            Dim shortcutFileDeleteTool As String = Path.Combine(shortcutToolDir, "発送データ削除ツール.lnk")
            Dim daoToolDir As String = Path.Combine(appDir, "dao360")
            Dim RecoverTool_32bit As String = Path.Combine(appDir, "ゆうプリRリカバリーツール_32bit.exe")
            Dim RecoverTool_64bit As String = Path.Combine(appDir, "ゆうプリRリカバリーツール_64bit.exe")
            Dim ForceTool As String = Path.Combine(appDir, "最適化処理.vbs")
            Dim DeleteTool_32bit As String = Path.Combine(appDir, "DeleteTool.exe")
            Dim DeleteTool_64bit As String = Path.Combine(appDir, "DeleteTool_x64.exe")

            ' コマンドライン引数の取得
            Dim cmdArgs As String() = Environment.GetCommandLineArgs()
            Dim args As String = ""
            ' Only the presence of a first argument matters, and its lowered text is never
            ' compared.
            If cmdArgs.Length >= 2 Then
                args = cmdArgs(1).ToLower()
            End If
            ' Any non-empty first argument, such as "x", selects removal; an empty argument or no
            ' argument selects installation.
            If args.Length > 0 Then
                ' ショートカットの削除を行う
                If File.Exists(shortcutNPub) Then
                    File.Delete(shortcutNPub)
                End If
                If File.Exists(shortcutNUser) Then
                    File.Delete(shortcutNUser)
                End If
                If File.Exists(shortcutFileDAOTool) Then
                    File.Delete(shortcutFileDAOTool)
                End If
                If File.Exists(shortcutFileRecover) Then
                    File.Delete(shortcutFileRecover)
                End If
                If File.Exists(shortcutFileForceTool) Then
                    File.Delete(shortcutFileForceTool)
                End If
                If File.Exists(shortcutFileDeleteTool) Then
                    File.Delete(shortcutFileDeleteTool)
                End If
                ' The recursive delete also removes any other files left in the tool folder, not
                ' only the four links above.
                If Directory.Exists(shortcutToolDir) Then
                    Directory.Delete(shortcutToolDir, True)
                End If
                Exit Try
            End If

            ' ゆうプリRツール
            If File.Exists(cascapYupackTool) Then
                ' A failure to write to the all-users desktop, for example without rights to it,
                ' is ignored here. The existence check below then falls back to the current user's
                ' desktop.
                Try
                    CreateShortcut(shortcutNPub, cascapYupackTool, appDir, iconPath)
                Catch
                End Try
                If Not File.Exists(shortcutNPub) Then
                    CreateShortcut(shortcutNUser, cascapYupackTool, appDir, iconPath)
                End If
            End If

            ' パッケージツール
            Directory.CreateDirectory(shortcutToolDir)

            ' DAO360ツール
            CreateShortcut(shortcutFileDAOTool, daoToolDir, daoToolDir, "")

            ' リカバリーツール
            If File.Exists(RecoverTool_32bit) Then
                ' Both variants save to the same link path. When both executables exist, the
                ' 64-bit target is written second and is the one that remains.
                CreateShortcut(shortcutFileRecover, RecoverTool_32bit, appDir, "")
            End If
            If File.Exists(RecoverTool_64bit) Then
                CreateShortcut(shortcutFileRecover, RecoverTool_64bit, appDir, "")
            End If

            ' 最適化ツール
            CreateShortcut(shortcutFileForceTool, ForceTool, appDir, "")

            ' 発送データ削除ツール
            If File.Exists(DeleteTool_32bit) Then
                ' As with the recovery tool, a present 64-bit executable replaces the 32-bit link.
                CreateShortcut(shortcutFileDeleteTool, DeleteTool_32bit, appDir, "")
            End If
            If File.Exists(DeleteTool_64bit) Then
                CreateShortcut(shortcutFileDeleteTool, DeleteTool_64bit, appDir, "")
            End If

            ' マニュアルを開く
            Dim manualPath As String = Path.Combine(appDir, "420107Z02P04V02.exe")

            If File.Exists(manualPath) Then
                Dim psi As New ProcessStartInfo()
                ' The manual executable is handed to Explorer to open rather than started
                ' directly.
                psi.FileName = "explorer.exe"
                ' The quotes keep a path containing spaces together as a single argument.
                psi.Arguments = """" & manualPath & """"
                psi.UseShellExecute = True
                Process.Start(psi)
            End If

        Catch
        End Try

        ' Execution reaches this point in every case: after removal, after installation, or after
        ' a swallowed exception.
        Application.Exit()
        Application.DoEvents()

    End Sub

    ' ショートカット作成処理
    Private Sub CreateShortcut(linkPath As String, targetExe As String, workDir As String, iconPath As String)
        ' New on the ComImport class creates the Shell link COM object, and the cast queries that
        ' object for IShellLinkW.
        Dim link = DirectCast(New ShellLink(), IShellLinkW)

        link.SetPath(targetExe)
        ' The icon is set only when the given file exists, so a missing icon file still yields a
        ' working link.
        link.SetWorkingDirectory(workDir)

        ' アイコンを設定
        If File.Exists(iconPath) Then link.SetIconLocation(iconPath, 0)

        ' The same COM object is queried for IPersistFile to write the .lnk file. Exceptions here
        ' are not caught locally, so they reach the caller.
        Dim persistFile = DirectCast(link, IPersistFile)
        ' Passing True for fRemember makes linkPath the object's current file as it writes the
        ' link there.
        persistFile.Save(linkPath, True)
    End Sub

    ' シェルリンク (CLSID_ShellLink)
    <ComImport(),
     Guid("00021401-0000-0000-C000-000000000046")>
    Private Class ShellLink
    End Class

    ''' <summary>
    ''' With InterfaceIsIUnknown, methods map to vtable slots in declaration order. Members must not
    ''' be reordered, removed or inserted, even unused ones, or calls such as SetPath land in the
    ''' wrong slot.
    ''' </summary>
    <ComImport(),
     Guid("000214F9-0000-0000-C000-000000000046"),
     InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIUnknown)>
    Private Interface IShellLinkW
        Sub GetPath(<Out(), MarshalAs(UnmanagedType.LPWStr)>
          pszFile As StringBuilder, cch As Integer, pfd As IntPtr, fFlags As Integer)

        Sub GetIDList(pidl As IntPtr)
        Sub SetIDList(pidl As IntPtr)

        Sub GetDescription(<Out(), MarshalAs(UnmanagedType.LPWStr)>
          pszName As StringBuilder, cch As Integer)

        Sub SetDescription(<MarshalAs(UnmanagedType.LPWStr)>
          pszName As String)

        Sub GetWorkingDirectory(<Out(), MarshalAs(UnmanagedType.LPWStr)>
          pszDir As StringBuilder, cch As Integer)

        Sub SetWorkingDirectory(<MarshalAs(UnmanagedType.LPWStr)>
          pszDir As String)

        Sub GetArguments(<Out(), MarshalAs(UnmanagedType.LPWStr)>
          pszArgs As StringBuilder, cch As Integer)

        Sub SetArguments(<MarshalAs(UnmanagedType.LPWStr)>
          pszArgs As String)

        Sub GetHotkey(pwHotkey As Short)
        Sub SetHotkey(wHotkey As Short)
        Sub GetShowCmd(piShowCmd As Integer)
        Sub SetShowCmd(iShowCmd As Integer)

        Sub GetIconLocation(<Out(), MarshalAs(UnmanagedType.LPWStr)>
          pszIconPath As StringBuilder, cch As Integer, piIcon As Integer)

        Sub SetIconLocation(<MarshalAs(UnmanagedType.LPWStr)>
          pszIconPath As String, iIcon As Integer)

        Sub SetRelativePath(<MarshalAs(UnmanagedType.LPWStr)>
          pszPathRel As String, dwReserved As Integer)

        Sub Resolve(hwnd As IntPtr, fFlags As Integer)

        Sub SetPath(<MarshalAs(UnmanagedType.LPWStr)>
          pszFile As String)
    End Interface

    ''' <summary>
    ''' Only Save is called, but the earlier members must stay in this order so that Save occupies
    ''' its native slot.
    ''' </summary>
    <ComImport,
     Guid("0000010B-0000-0000-C000-000000000046"),
     InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIUnknown)>
    Private Interface IPersistFile
        Sub GetClassID(pClassID As IntPtr)
        Sub IsDirty()

        Sub Load(<MarshalAs(UnmanagedType.LPWStr)>
          pszFileName As String, dwMode As Integer)

        Sub Save(<MarshalAs(UnmanagedType.LPWStr)>
          pszFileName As String, fRemember As Boolean)

        Sub SaveCompleted(<MarshalAs(UnmanagedType.LPWStr)>
          pszFileName As String)

        Sub GetCurFile(<MarshalAs(UnmanagedType.LPWStr)>
          ppszFileName As String)
    End Interface

End Module
